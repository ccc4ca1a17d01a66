/*
 * First-in, first-out list of tasks for TaskDispatcher, which can also remove any task so a queued
 * one can be cancelled.
 */
using System.Collections.Generic;
using Infragistics;

namespace Infragistics.ReportPlus.DataLayer.Providers.RestApi.RateLimit
{
	public class TaskQueue
	{
		private CPList _list;

		public TaskQueue()
		{
			this._list = new CPList();
		}

		public int Count
		{
			get
			{
				return this._list.Count;
			}
		}

		public void Enqueue(Task t)
		{
			this._list.Add(t);
		}

		/// <summary>
		/// Returns null instead of throwing when the queue is empty.
		/// </summary>
		public Task Dequeue()
		{
			if (this._list.Count > 0)
			{
				Task t = (Task)this._list[0];
				this._list.RemoveAt(0);
				return t;
			}

			return null;
		}

		public void Remove(Task t)
		{
			this._list.Remove(t);
		}
	}
}
