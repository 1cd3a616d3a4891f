' The program's windows share My.Forms and one UI thread: test classes run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
