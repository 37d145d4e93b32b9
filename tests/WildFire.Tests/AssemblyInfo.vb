' The parts share module state (the system, the window, the settings files), so tests run one by one.
<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>
