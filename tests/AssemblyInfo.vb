' Windows Forms and the shared settings store are not thread-safe: tests run one at a time.
<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>
