/*
 * Serializes work per key and memoizes its result in ExcelParser.cache. GetOrCreate takes a lock
 * dedicated to the key, looks the key up in the cache, and runs the producer and stores its result
 * only on a miss. Calls with different keys run in parallel, while calls with the same key wait
 * for each other. A second caller can therefore find the first caller's stored result instead of
 * producing it again.
 */
using Infragistics.ReportPlus.DataLayer;
using System;
using System.Collections.Concurrent;
using System.Collections.Generic;

namespace Infragistics.ReportPlus.DataLayer.Providers.Excel
{
    internal static class InMemoryCache
    {
        class ProcessQueueManager
        {
            /// <summary>
            /// Static, so every ProcessQueueManager instance hands out the same lock object for a
            /// given key.
            /// </summary>
            static readonly IDictionary<string, object> Requests = new ConcurrentDictionary<string, object>();

            public T EnqueueAndRun<T>(string key, Func<T> func)
            {
                object requestLock;

                // Lock-free lookup first; the lock on Requests and the second lookup ensure only
                // one lock object is created for a key when two threads miss at once.
                if (!Requests.TryGetValue(key, out requestLock))
                {
                    lock (Requests)
                    {
                        if (!Requests.TryGetValue(key, out requestLock)) Requests[key] = requestLock = new object();
                    }
                }

                lock (requestLock)
                {
                    return func();
                }
            }
        }

        static ProcessQueueManager _processManager;

        static ProcessQueueManager ProcessManager
        {
            get { return _processManager ?? (_processManager = new ProcessQueueManager()); }
        }

        public static T GetOrCreate<T>(string key, DateTime? createdAfter, Func<T> produce)
        {
            return ProcessManager.EnqueueAndRun<T>(key, () =>
            {
                // data is read right after GetCachedObject returns, so a result only counts if the
                // success callback has run by then. A lookup error is logged and treated as a
                // miss.
                T data = default(T);

                // check the cache for the item
                ExcelParser.cache.GetCachedObject(key, createdAfter,
                    res => data = (T)res,
                    e =>  Infragistics.LoggerFactory.Instance.GetLogger().Error("Failed to get cached object in excel parser: {}", e));

                // A stored null also looks like a miss and triggers production. Storage errors are
                // only logged, and the produced data is still returned.
                if (data == null)
                {
                    // if not found, produce the data
                    data = produce();

                    // cache it
                    ExcelParser.cache.StoreObject(key, data,
                        () => { },
                        e => Infragistics.LoggerFactory.Instance.GetLogger().Error("Failed to save cached object in excel parser: {}", e));
                }

                return data;
            });
        }
    }
}
