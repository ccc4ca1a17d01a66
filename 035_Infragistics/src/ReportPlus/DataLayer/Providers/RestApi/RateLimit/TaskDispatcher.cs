/*
 * Limits how many tasks run at once. Dispatched tasks wait in a first-in, first-out queue and move
 * into a running set while fewer than the maximum are running. Each task gets success and error
 * callbacks that drop it from the bookkeeping, start waiting tasks and, on error, may retry it
 * through RetryStrategy. A one-shot timer per running task cancels it and pushes an error when it
 * fires. One lock guards the queue and the three dictionaries, while Execute and the timer
 * callbacks run outside it.
 */
using System;
using System.Collections.Generic;
using Infragistics;
using Infragistics.CloudAccess;

namespace Infragistics.ReportPlus.DataLayer.Providers.RestApi.RateLimit
{
	public class TaskDispatcher
	{
		private static readonly ILogger _logger = LoggerFactory.Instance.GetLogger("RestApi.RateLimit.TaskDispatcher");

		private int _maxConcurrentTasks;
		private RetryStrategy _retryStrategy;
		private readonly object _lock = new object();

		private TaskQueue _tasksQueue;
		private CPDictionary _runningTasks;
		private CPDictionary _runningTasksTimeoutTimers;
		private CPDictionary _queuedTasks;
		/// <summary>
		/// Passed unchanged as the duration of every running task's one-shot timer.
		/// </summary>
		private static readonly int ExecutionTimeoutInSeconds = 3000;

		public TaskDispatcher(int maxConcurrentTasks, RetryStrategy retryStrategy)
		{
			this._maxConcurrentTasks = maxConcurrentTasks;
			this._retryStrategy = retryStrategy;
			this._tasksQueue = new TaskQueue();
			this._runningTasks = new CPDictionary();
			this._runningTasksTimeoutTimers = new CPDictionary();
			this._queuedTasks = new CPDictionary();
		}

		public void DispatchTask(Task task)
		{
			if (task.Identifier == null)
			{
				string uid = NativeStringUtility.GenerateUID();
				task.Identifier = uid;
			}
			string taskIdentifier = task.Identifier;

			// The identifier is captured so the callbacks find the task by key whether it is still
			// queued or already running.
			task.NotifyTaskSuccessHandler = delegate ()
			{
				this.NotifyTaskSuccess(taskIdentifier);
			};
			task.NotifyTaskErrorHandler = delegate (object e)
			{
				return this.NotifyTaskError(taskIdentifier, (e as CloudError));
			};

			lock (_lock)
			{
				this._tasksQueue.Enqueue(task);
				this._queuedTasks[taskIdentifier] = task;
			}

			// Starts the new task straight away if a slot is free; otherwise it waits for a
			// completion to call RunLoop.
			this.RunLoop();
		}

		/// <summary>
		/// Works on both queued and running tasks. Only a running task gets Cancel, because
		/// CleanupTask returns null for a task that was still queued. This method does not call
		/// RunLoop, so the freed slot is filled on the next dispatch or notification.
		/// </summary>
		public void CancelTask(string key)
		{
			Task task = this.CleanupTask(key);
			if (task != null)
			{
				task.Cancel();
			}
		}

		void NotifyTaskSuccess(string key)
		{
			CleanupTask(key);
			this.RunLoop();
		}

		bool NotifyTaskError(string key, CloudError error)
		{
			Task task = this.CleanupTask(key);
			// Waiting tasks are started before the retry decision. A true result means no retry
			// was started.
			this.RunLoop();

			if (task != null && this._retryStrategy.CanRetry(task, error))
			{
				this._retryStrategy.Retry(task);
				return false;
			}

			return true;
		}

		/// <summary>
		/// Keeps starting tasks until ExecuteNextTask finds no free slot or an empty queue.
		/// </summary>
		void RunLoop()
		{
			bool hasMoreTasks = false;
			do
			{
				hasMoreTasks = this.ExecuteNextTask();
			}
			while (hasMoreTasks);
		}

		bool ExecuteNextTask()
		{
			Task task = null;
			lock (_lock)
			{
				if (_runningTasks.Count < _maxConcurrentTasks)
				{
					task = this._tasksQueue.Dequeue();
					if (task != null)
					{
						NativeDictionaryUtility.RemoveValue(this._queuedTasks, task.Identifier);
						this._runningTasks[task.Identifier] = task;
						// The timer is created on the main thread, so it may be stored in the
						// timer dictionary only after this lock is released.
						this.SetExecutionTimeout(task);
					}
				}
			}

			if (task != null)
			{
				// Runs outside the lock so the task's own callbacks, which take the lock, and
				// other dispatcher calls are not held up.
				task.Execute();
				return true;
			}

			return false;
		}

		void SetExecutionTimeout(Task task)
		{
			NativeThreadUtility.ExecuteOnMainThread(delegate ()
			{
				CPTimer timer = new CPTimer(null);
				this._runningTasksTimeoutTimers[task.Identifier] = timer;
				timer.StartAndFireOnce(ExecutionTimeoutInSeconds, delegate ()
				{
					// Cancelling first removes the task and stops tracking it before the error is
					// pushed.
					this.CancelTask(task.Identifier);
					_logger.Error("Task execution timed out. Task: {}", task.GetLogInfo());
					task.PushError(new CloudError("Execution timed out", null));

				});
			});
		}

		/// <summary>
		/// Returns the task only if it was running, after stopping and dropping its timer. A queued
		/// task is taken out of the queue and null is returned. An unknown key changes nothing.
		/// </summary>
		Task CleanupTask(string key)
		{
			Task task = null;
			lock (_lock)
			{
				task = (Task)this._runningTasks.Get(key);
				if (task != null)
				{
					NativeDictionaryUtility.RemoveValue(this._runningTasks, key);

					CPTimer timer = (CPTimer)this._runningTasksTimeoutTimers.Get(key);
					if (timer != null)
					{
						timer.Stop();
					}
					NativeDictionaryUtility.RemoveValue(this._runningTasksTimeoutTimers, key);
				}
				else
				{
					Task queued = (Task)this._queuedTasks.Get(key);
					if (queued != null)
					{
						NativeDictionaryUtility.RemoveValue(this._queuedTasks, key);
						this._tasksQueue.Remove(queued);
					}
				}
			}

			return task;
		}
	}
}
