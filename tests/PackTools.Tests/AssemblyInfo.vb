' The tests share the installer's settings beside the test host, its shared pack state and the registry key: run them one at a time.
<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>
