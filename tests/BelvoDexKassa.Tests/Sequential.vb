' The till's tests share MainForm's Shared state (Globals, the open company, the registry): one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
