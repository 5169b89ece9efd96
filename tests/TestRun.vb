' Mono's WinForms does not take windows driven from two threads at once, and several tests open
' windows: the test classes run one after another.
<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>
