Imports Xunit

' The screens share the program's globals, one display and Mono's drawing state: one test at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
