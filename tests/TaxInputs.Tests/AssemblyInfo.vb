Imports Xunit

' The screens share the program's globals and one display: one test at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
