' The program keeps its state in shared modules (settings, scanned data), so tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
