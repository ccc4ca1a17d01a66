/*
 * Tracks an initialization as not started, in progress, finished or failed.
 */
namespace Infragistics
{
    public enum InitializationState
    {
        Uninitialized,
        Initializing,
        Initialized,
        Errored
    }
}
