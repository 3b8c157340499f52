' The program keeps its state in module globals, so the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
