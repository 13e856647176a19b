Imports Xunit

' The test classes share the program's settings singleton, modUtil's globals, environment variables
' and Windows Forms' message loop: they run one at a time, not in parallel collections.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
