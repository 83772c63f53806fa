' WinForms and GDI+ under Mono are not safe to drive from several threads at once, so the test
' classes run one after another.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
' A modal window left open ends, and its test fails, instead of waiting without end.
<Assembly: Global.LoopCAD.Tests.LoopCAD.EndStuckModalWindows>
