/*
 * Per-key state that ExecuteUniqueTask uses to run one task at a time.
 */
namespace Infragistics.ReportPlus.DataLayer.Engine {
    internal class TaskLockEntry {
        internal int waitingCount;
        internal bool running;
        internal object executionLock = new object();
    }
}
