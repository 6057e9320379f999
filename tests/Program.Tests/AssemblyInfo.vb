' The scenarios share the run folder and the program's shared state: one at a time.
<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>
