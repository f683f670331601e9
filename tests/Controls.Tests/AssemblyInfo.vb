Imports Xunit

' The controls share one display and Mono's drawing state: one test at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
