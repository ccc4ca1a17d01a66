/*
 * Runs data layer work on the thread pool and serializes work that shares a key. ExecuteAsync runs
 * a block either at once or after a delay, and sends a thrown exception to the error handler.
 * ExecuteUniqueTask keeps a TaskLockEntry per key in a shared dictionary. A caller blocks its own
 * thread until no other task for that key is running, then starts its block, and the block frees
 * the key by calling the end block it receives. The entry is removed when a task ends with nobody
 * waiting.
 */
using System;
using System.Collections.Generic;
using System.Threading;
using System.Threading.Tasks;
using Infragistics.ReportPlus.DataLayer.Api;

namespace Infragistics.ReportPlus.DataLayer.Engine {
    public class TaskExecutionService : ITaskExecutionService {
        private readonly Dictionary<string, TaskLockEntry> locks = new Dictionary<string, TaskLockEntry>();

        /// <summary>
        /// Exceptions from the block are logged and passed to errorHandler; with no handler they
        /// are only logged.
        /// </summary>
        public void ExecuteAsync(DataLayerAsyncBlock block, DataLayerErrorBlock errorHandler) {
            Task.Run(() => {
                try {
                    block();
                } catch (Exception e) {
                    _logger.Error("Catched exception in ExecuteAsync. We are recovering by invoking one error handler we have at hand, but expect weird things to have happened, as some calls may not be balanced with their matching callback. Exception {}", e);
                    errorHandler?.Invoke(ReportPlusError.CreateError(e));
                }
            });
        }
        
        /// <summary>
        /// Cancelling the returned handle before the delay elapses stops the block from running;
        /// once the block has started, cancelling has no effect.
        /// </summary>
        public TaskHandle ExecuteAsync(int delayMillis, DataLayerAsyncBlock block, DataLayerErrorBlock errorHandler) {
            bool cancelled = false;
            TaskHandle th = new TaskHandle(() => {
                cancelled = true;
            });
            
            Task.Delay(delayMillis).ContinueWith(t => {
                if (cancelled) {
                    return;
                }
                
                try {
                    block();
                } catch (Exception e) {
                    _logger.Error("Catched exception in ExecuteAsync(With delay). We are recovering by invoking one error handler we have at hand, but expect weird things to have happened, as some calls may not be balanced with their matching callback. Exception {}", e);
                    errorHandler?.Invoke(ReportPlusError.CreateError(e));
                }
            });
            
            return th;

        }
        private static readonly ILogger _logger = LoggerFactory.Instance.GetLogger("TaskExecutionService");

        public TaskHandle ExecuteUniqueTask(string category, string cacheKey, DataLayerScheduledAsyncBlock block, DataLayerErrorBlock errorHandler) {
            TaskLockEntry entry;
            // A null category keys by cacheKey alone; otherwise category "data" and cacheKey "x"
            // give "data:x".
            string key = category == null ? cacheKey : category + ":" + cacheKey;
            lock (locks) {
                if (!locks.TryGetValue(key, out entry)) {
                    entry = new TaskLockEntry();
                    locks[key] = entry;
                }    
                // waitingCount is raised while locks is still held. An endBlock for a running task
                // then sees a waiter and keeps the entry this caller is about to wait on.
                lock (entry.executionLock) {
                    entry.waitingCount++;
                }
            }
            
            lock (entry.executionLock) {
                int errorShown = 0;
                // Loops because PulseAll wakes every waiter, and only the first to reacquire the
                // lock finds running false. errorShown counts wake-ups up to 100; after that, each
                // further wake-up logs an error.
                while (entry.running) {
                    entry.waitingCount++;
                    Monitor.Wait(entry.executionLock);
                    entry.waitingCount--;

                    if (errorShown == 100) {
                        _logger.Error("An excessive amount of looping for {}. This will be reported just once", cacheKey);
                    } else {
                        errorShown++;
                    }
                }
                entry.waitingCount--;
                entry.running = true;
            }

            bool ended = false;
            DataLayerBlock endBlock = () => {
                // Takes locks before executionLock, the same order as the entry lookup above, so
                // the two paths cannot deadlock.
                lock (locks) {
                    lock (entry.executionLock) {
                        if (ended) {
                            return;
                        }
                        ended = true;
                        entry.running = false;
                        if (entry.waitingCount == 0) {
                            locks.Remove(key);
                        }

                        Monitor.PulseAll(entry.executionLock);
                    }
                }
            };
            // endBlock may run more than once, from the block, the error paths and the handle;
            // only the first run clears running and wakes waiters.
            ExecuteAsync(() => {
                try {
                    block(endBlock);
                } catch (Exception e) {
                    _logger.Error("Catched exception. We are recovering by invoking one error handler we have at hand, but expect weird things to have happened, as some calls may not be balanced with their matching callback. Exception {}", e);
                    endBlock();
                    errorHandler(ReportPlusError.CreateError(e));
                }
            }, error => {
                endBlock();
                errorHandler(error);
            });

            // Cancelling the handle runs endBlock and frees the key at once, so a waiting task may
            // start while this block is still running.
            TaskHandle taskHandle = new TaskHandle(() => endBlock());
            return taskHandle;
        }

        public TaskHandle Execute(string key, TEUniqueOperationBlock uniqueOperationBlock, ObjectBlock successBlock, ObjectBlock errorBlock) {
            return TaskExecutionUtility.Instance.Execute(this, key,  uniqueOperationBlock, successBlock, errorBlock);
        }
    }
}
