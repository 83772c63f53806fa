' WinForms and GDI+ under Mono are not safe to drive from several threads at once, so the test
' classes run one after another.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
