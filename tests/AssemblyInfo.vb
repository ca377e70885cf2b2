' The program's forms run under Mono's WinForms, which cannot run two of them at once.
<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>
