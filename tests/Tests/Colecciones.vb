Imports Xunit

' The program keeps its connection and company in shared state (mDB): tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
