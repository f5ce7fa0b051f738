' WinForms and libgdiplus under Mono are not thread-safe: tests run one at a time.
<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>
