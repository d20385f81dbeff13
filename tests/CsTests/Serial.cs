// Every test shares one stand-in device, so tests do not run in parallel.
[assembly: Xunit.CollectionBehavior(DisableTestParallelization = true)]
