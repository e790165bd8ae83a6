' Windows Forms under Mono wants its controls made on one thread, one test at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
