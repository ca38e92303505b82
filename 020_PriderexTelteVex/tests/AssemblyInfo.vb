' Windows Forms under Mono is not thread-safe: the window tests run one at a time.
<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>
