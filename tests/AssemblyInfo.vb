' The SQL Server stand-in keeps one record of calls for the process, and the screens share one
' display: tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
