/*
 * Runs delayed actions on the main thread. It tracks each pending timer by id so that Unload can
 * stop them all and block later runs.
 */
using System.Collections.Generic;

namespace Infragistics
{
    public class RVTimerSupport
    {
        private CPDictionary _runningTimers;
        private string _contextId;
        private bool _unloaded;
        public RVTimerSupport(string contextId)
        {
            _contextId = contextId;
            _runningTimers = new CPDictionary();
        }

        public void RunLaterOnMainThread(double interval, ExecutionBlock action)
        {
            
            if (_unloaded)
            {
                return;
            }

            CPTimer timer = new CPTimer(_contextId);
            string timerId = timer.UniqueId;

            // The timer is stored before it starts, so Unload can reach it while its interval is
            // still pending.
            _runningTimers[timerId] = timer;
            timer.StartAndFireOnce(interval, new ExecutionBlock(() =>
            {
                this.ExecuteOnMainThread(action, timerId);
            }));
        }

        private void ExecuteOnMainThread(ExecutionBlock action, string timerId)
        {
            // A timer that fires after Unload posts nothing.
            if(_unloaded)
            {
                return;
            }
            NativeThreadUtility.ExecuteOnMainThread(new ExecutionBlock(() =>
            {
                // The timer leaves the map on the main thread just before the action runs.
                this.RemoveTimer(timerId);
                action();
            }));
        }

        private void RemoveTimer(string timerId)
        {
            NativeDictionaryUtility.RemoveValue(_runningTimers, timerId);
        }

        public void Unload()
        {
            _unloaded = true;
            this.StopAllTimers();
        }

        private void StopAllTimers()
        {
            // Every tracked timer is stopped, then the map is emptied in one step.
            CPList keys = NativeDictionaryUtility.GetKeys(_runningTimers);
            for (int i = 0; i < keys.Count; ++i)
            {

                string key = (string)keys[i];

                ((CPTimer)_runningTimers[key]).Stop();

            }
            ((IDictionary<string, object>)_runningTimers).Clear();
        }
    }
}
