' Windows Forms tests share one UI thread's message loop: run them one at a time.
<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>
