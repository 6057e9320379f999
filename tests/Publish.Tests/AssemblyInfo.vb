Imports Xunit

' The publishes share the licence object, the publisher's settings and the open forms whose
' message boxes are answered, so the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
