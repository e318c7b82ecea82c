' The tests share the stand-in database's book registry and the program's configuration: they run one at a time.
<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>
