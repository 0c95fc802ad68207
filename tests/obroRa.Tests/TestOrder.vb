' The program keeps its state in shared modules (Globals, the controller connection), so the
' test classes run one after another.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
