' The forms are shared default instances, so the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
