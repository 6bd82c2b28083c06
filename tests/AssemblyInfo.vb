' Tests that create forms crash the Mono test host when test classes run in parallel.
<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>
