/*
 * Runs callbacks on a new background thread, on the UI thread, after a delay, or under a lock.
 * ExecuteOnMainThread uses the WPF Application dispatcher when one exists. Without one, it posts
 * to the SynchronizationContext captured by SaveUIThread. If there is neither, it runs the
 * callback inline on the calling thread. SaveUIThread therefore has to be called from the UI
 * thread before main-thread work is queued from elsewhere.
 */
using System;
using System.Threading;
using System.Windows;

namespace Infragistics
{
    public class NativeThreadUtility
    {
        private static SynchronizationContext _synchronizationContext;

        public static void ExecuteOnBackgroundThread(String name, ExecutionBlock block)
        {
            // Every call starts its own dedicated thread. IsBackground is set from inside, so the
            // thread does not keep the process alive. A ThreadAbortException is swallowed; other
            // exceptions are not caught here.
            Thread thread = new Thread(() =>
            {
                try
                {
                    Thread.CurrentThread.IsBackground = true;
                    block();
                }
                catch (System.Threading.ThreadAbortException)
                {
                }
            });
            if (name != null) thread.Name = name;
            thread.Start();
        }

        public static void ExecuteOnMainThread(ExecutionBlock block)
        {
            var application = Application.Current;
            if (application == null)
            {
                if (_synchronizationContext != null)
                {
                    // Post queues the block and returns at once, so the caller does not wait for
                    // it.
                    _synchronizationContext.Post(o =>
                    {
                        block();
                    }, null);
                }
                else
                {
                    // With no application and no saved context, the block runs synchronously on
                    // the caller's thread.
                    block();
                }
            }
            else
            {
                // NOTE: this is done to prevent a deadlock if we end up executing background requests on the
                //      main thread. Temporary workaround to a bad design.
                if (Thread.CurrentThread == application.Dispatcher.Thread)
                {
                    block();
                }
                else
                {
                    // Invoke blocks the calling thread until the UI thread has run the block.
                    application.Dispatcher.Invoke(block);
                }
            }
        }

        public static void RunLaterOnMainThread(double duration, ExecutionBlock block)
        {
            CPTimer t = new CPTimer();
            // The timer fires once and hands the block to the main thread. When
            // ExecuteOnMainThread posts asynchronously, Stop can run before the block has
            // executed.
            t.StartAndFireOnce(duration, () =>
            {
                ExecuteOnMainThread(() =>
                {
                    block();
                });
                t.Stop();
            });
        }

        public static void Sleep(int millisecondsTimeout)
        {
            System.Threading.Thread.Sleep(millisecondsTimeout);
        }

        public static void Lock(object lockObject, ExecutionBlock block)
        {
            lock (lockObject)
            {
                block();
            }
        }

        public static void SaveUIThread()
        {
            // Captures the calling thread's context; called on a thread without one, it stores
            // null, and ExecuteOnMainThread then falls back to inline execution.
            _synchronizationContext = SynchronizationContext.Current;
        }
    }
}
