' Forms under Mono share one UI state: run the tests one after another.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
