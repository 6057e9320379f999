' LogTests writes ExcepSettings.xml, which the Shared ExceptionLogger of the classes the other tests make opens: run them one at a time.
<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>
