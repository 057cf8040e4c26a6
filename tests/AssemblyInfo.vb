' The tests share one X display, its keyboard and its dialogs: they run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
