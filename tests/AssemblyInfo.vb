' The tests create Windows Forms and share the library's module state, so they run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
