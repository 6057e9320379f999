' The tests share the licence singleton, trial.dat and the stand-in's port: run them one at a time.
<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>
