' WinForms and GDI+ under Mono are not safe to drive from several threads at once, so the test
' classes run one after another.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
' A modal window left open ends, and its test fails, instead of waiting without end.
<Assembly: Global.LoopCAD.Tests.LoopCAD.EndStuckModalWindows>
' What the earlier tests left is finalized before each test, not while it draws.
<Assembly: Global.LoopCAD.Tests.LoopCAD.FinalizeBetweenTests>
