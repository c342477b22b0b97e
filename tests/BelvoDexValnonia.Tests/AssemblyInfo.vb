Imports Xunit

' Drawing through libgdiplus from several threads at once crashes Mono, so the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
