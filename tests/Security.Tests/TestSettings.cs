using Xunit;

// Status, the plug-in manager's Plugins/ folder and the database stand-in are process-wide, as in
// the wizard: the test classes run one after another.
[assembly: CollectionBehavior(DisableTestParallelization = true)]
