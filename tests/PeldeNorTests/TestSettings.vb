' All test classes share the registry, the Documents folder and the programs' module state, so they run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
