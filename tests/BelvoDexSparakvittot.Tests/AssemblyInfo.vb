Imports Xunit

' The send tests share the registry settings, so the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
