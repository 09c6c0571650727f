' The tests share the program's AppState module and its forms, so they run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
