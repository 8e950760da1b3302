using Xunit;

// The tests share the static Settings (database name, folders): they run one after another.
[assembly: CollectionBehavior(DisableTestParallelization = true)]
