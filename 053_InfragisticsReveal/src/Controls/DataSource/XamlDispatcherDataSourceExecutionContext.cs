using System;

using System.Windows;
using System.Windows.Threading;
using System.Collections.Generic;
using Infragistics.Reveal.Controls.DataSource;
using System.Diagnostics.CodeAnalysis;

namespace Infragistics.Reveal.Controls.DataSource
{
    /// <summary>
    /// Runs data source callbacks on the thread that owns the given dispatcher.
    /// </summary>
    internal class XamlDispatcherDataSourceExecutionContext : IDataSourceExecutionContext
    {

		#region Members

		private Dispatcher _dispatcher;

		#endregion // Members

		#region Constructor

		public XamlDispatcherDataSourceExecutionContext(Dispatcher dispatcher)
        {
            _dispatcher = dispatcher;
        }

		#endregion // Constructor

		#region Methods

		public void Execute(DataSourceExecutionContextExecuteCallback handler)
        {
#pragma warning disable CS0618 // Type or member is obsolete
            _dispatcher.BeginInvoke(DispatcherPriority.Normal, handler);
#pragma warning restore
        }

		/// <summary>
		/// Posts a callback to the dispatcher synchronization queue using a Background priority and
		/// a configurable delay.
		/// </summary>
		/// <param name="callback">The <see cref="DataSourceExecutionContextExecuteCallback"/> callback to be invoked.</param>
		/// <param name="delayMilliseconds">The delay after which to execute the callback.</param>
		/// <remarks>
		/// This is done using a pooled <see cref="DispatcherTimer"/> with a similar interval; a stopped timer
		/// is reused for the next delayed callback.
		/// </remarks>
		public void ExecuteDelayed(DataSourceExecutionContextExecuteCallback callback, int delayMilliseconds)
		{
			// A timer is taken from the pool under the lock so two callers never claim the same
			// slot; _inUse and _timers stay index-aligned.
			DispatcherTimer toUse = null;
			lock (this._timersLock)
			{
				for (int i = 0; i < this._inUse.Count; i++)
				{
					if (!this._inUse[i])
					{
						this._inUse[i] = true;
						toUse = this._timers[i];
						break;
					}
				}

				// No free timer was found, so the pool grows by one and never shrinks.
				if (toUse == null)
				{
					toUse = new DispatcherTimer(DispatcherPriority.Background, _dispatcher);
					this._inUse.Add(true);
					this._timers.Add(toUse);
				}
			}

			// Interval and handler are set outside the lock; the slot is already marked in use, so
			// no other caller touches this timer.
			toUse.Interval = TimeSpan.FromMilliseconds(delayMilliseconds);
			EventHandler onTick = null;
			// The handler removes itself so a reused timer never fires an earlier callback again.
			onTick = (o, e) =>
			{
				// Stopping first makes the timer fire once, not repeatedly every interval.
				toUse.Stop();
				toUse.Tick -= onTick;
				lock (this._timersLock)
				{
					for (int i = 0; i < this._inUse.Count; i++)
					{
						if (this._timers[i] == toUse)
						{
							// The slot is released before the callback runs, so a callback that
							// schedules another delayed call can reuse this same timer.
							this._inUse[i] = false;
							break;
						}
					}
				}
				callback();
			};
			toUse.Tick += onTick;
			toUse.Start();
		}

		public void EnqueueAction(DataSourceExecutionContextExecuteCallback callback)
		{
#pragma warning disable CS0618 // Type or member is obsolete
			_dispatcher.BeginInvoke(DispatcherPriority.Normal, callback);
#pragma warning restore
		}

		#endregion // Methods
		#region Members

		List<DispatcherTimer> _timers = new List<DispatcherTimer>();
		List<bool> _inUse = new List<bool>();
		object _timersLock = new object();
		#endregion // Members
	}
}
