' The stand-in's board and chips are one state for the whole run, and the forms share one UI thread.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
