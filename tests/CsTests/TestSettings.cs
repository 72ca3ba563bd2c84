// Mono's runtime can crash when several test threads load assemblies at once: the tests run one at a time.
[assembly: Xunit.CollectionBehavior(DisableTestParallelization = true)]
