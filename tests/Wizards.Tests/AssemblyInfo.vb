Imports Xunit

' The wizards are WinForms screens; Mono's WinForms serves one thread at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
