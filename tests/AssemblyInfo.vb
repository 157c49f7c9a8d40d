' The tests share the settings classes' values and open forms, so they run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
