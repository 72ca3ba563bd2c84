' The data layer and the desktop are shared by the whole process, as in the program: the tests run one at a time.
<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>
