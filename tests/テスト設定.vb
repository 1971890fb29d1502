' Windows Forms under Mono wants one UI thread: the test classes run one after another.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
