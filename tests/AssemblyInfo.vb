' The program's forms and shared state are single instances, so the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
