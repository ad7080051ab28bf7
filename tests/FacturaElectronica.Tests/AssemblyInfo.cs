using Xunit;

// The windows share one configuration file and one working folder.
[assembly: CollectionBehavior(DisableTestParallelization = true)]
