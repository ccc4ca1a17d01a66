using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading.Tasks;
using Infragistics.Win.DataVisualization.Core;
using Infragistics.Win.DataVisualization.DataSource.Transactions;
using Infragistics.Portable.Runtime;

namespace Infragistics.Win.DataVisualization.DataSource
{
	/// <summary>
	/// Worker settings and state holder.
	/// </summary>
	[DontHide]
	[DontObfuscate]
	public class AsyncVirtualDataSourceDataProviderWorkerSettings
	{
		/// <summary>
		/// Gets or sets the original requested page size.
		/// </summary>
		public int PageSizeRequested { get; set; }

		/// <summary>
		/// Gets or sets the time awaited for new page requests.
		/// </summary>
		public int TimeoutMilliseconds { get; set; }

		/// <summary>
		/// Notifies when a page of data is ready.
		/// </summary>
		public DataSourcePageLoadedCallback PageLoaded { get; set; }

		/// <summary>
		/// Notifies that all pages of data have been retrieved in response to a schema change operation.
		/// </summary>
		public DataSourceBatchCompletedCallback BatchCompleted { get; set; }

		/// <summary>
		/// Executes actions on the data source repeatedly (used to retry operations).
		/// </summary>
		public IDataSourceExecutionContext ExecutionContext { get; set; }
	}

	/// <summary>
	/// Used in GetTasks to give access to task related data for the Async to have a looking at. Needed for ProcessCompletedTasks()
	/// </summary>
	[DontHide]
	[DontObfuscate]
	public class AsyncVirtualDataSourceProviderTaskDataHolder
	{

	}

	/// <summary>
	/// Worker task holding class, also provides access to exception triggered by a task in a separate thread.
	/// </summary>
	[DontHide]
	[DontObfuscate]
	public class AsyncDataSourcePageTaskHolder
	{
		/// <summary>
		/// Task handling the request.
		/// </summary>
		public Task Task { get; set; }
	}

	/// <summary>
	/// Page request tracking
	/// </summary>
	[DontHide]
	[DontObfuscate]
	public class AsyncDataSourcePageRequest
	{
		int _index;
		int _retryDelay;
		AsyncDataSourcePageTaskHolder _pageTask;
		bool _isDone = false;

		/// <summary>
		/// Create page request tracking object.
		/// </summary>
		/// <param name="index">The index of the page.</param>
		/// <param name="retryDelay">The current retry delay.</param>
		public AsyncDataSourcePageRequest(int index, int retryDelay)
		{
			_index = index;
			_retryDelay = retryDelay;
		}

		/// <summary>
		/// Gets or sets the index of the page.
		/// </summary>
		public int Index
		{
			get { return _index; }
			set { _index = value; }
		}

		/// <summary>
		/// Gets or sets the retry delay.
		/// </summary>
		public int RetryDelay
		{
			get { return _retryDelay; }
			set { _retryDelay = value; }
		}

		/// <summary>
		/// Gets or sets the task handling the page request.
		/// </summary>
		public AsyncDataSourcePageTaskHolder TaskHolder
		{
			get { return _pageTask; }
			set { _pageTask = value; }
		}

		/// <summary>
		/// Gets or sets whether the page request is done.
		/// </summary>
		public bool IsDone
		{
			get { return _isDone; }
			set { _isDone = value; }
		}
	}

	/// <summary>
	/// Virtual data source provider worker for async fetching data pages.
	/// </summary>
	[DontHide]
	[DontObfuscate]
	public class AsyncVirtualDataSourceProviderWorker
	{
		#region member vars

		/// <summary>
		/// This attribute sits above the XML doc comment, so the summary text may not attach to the
		/// constant in generated documentation.
		/// </summary>
		[DontObfuscate]
		/// <summary>
		/// The maximum simultaneous tasks to be executed at any given time.
		/// </summary>
		protected const int MaxSimultaneousExecutingTasks = 2;

		[DontObfuscate]
		/// <summary>
		/// The maximum delay for which retry waits.
		/// </summary>
		protected const int MaxRetryDelay = 20000;

		[DontObfuscate]
		/// <summary>
		/// The initial retry waiting time.
		/// </summary>
		protected const int InitialRetryDelay = 200;

		/// <summary>
		/// The actual page size starts equal to the requested size. Subclasses may lower it to fit
		/// a remote service limit; see PopulatedActualPageSize.
		/// </summary>
		int _pageSizeRequested = 0;
		int _actualPageSize = 0;
		TaskCompletionSource<bool> _waitForChanges = null;
		int _timeoutMilliseconds = 0;
		IDataSourceSchema _actualSchema = null;

		/// <summary>
		/// Callbacks are held only weakly, so the worker does not keep the owner alive. Once the
		/// owner is collected, the getters return null and RetryIndex shuts the worker down.
		/// </summary>
		WeakReference _pageLoaded = null;
		WeakReference _batchCompleted = null;
		WeakReference _executionContext = null;

		/// <summary>
		/// Pending requests, in order. High priority goes to the front and everything else to the
		/// back, and DoWork always takes from the front.
		/// </summary>
		LinkedList<AsyncDataSourcePageRequest> _requests = new LinkedList<AsyncDataSourcePageRequest>();

		/// <summary>
		/// Requests that have been turned into running tasks. DoWork keeps no more than
		/// MaxSimultaneousExecutingTasks of these at a time.
		/// </summary>
		IList<AsyncDataSourcePageRequest> _tasks = new List<AsyncDataSourcePageRequest>();

		/// <summary>
		/// Common locking object for synchronizing on.
		/// </summary>
		protected object SyncLock = new object();

		bool _running = true;

		/// <summary>
		/// -1 means the row count is not yet known. IsLastPage returns false until a count has been
		/// set.
		/// </summary>
		int _actualCount = -1;

		bool _populatedActualPageSize = false;

		#endregion member vars

		/// <summary>
		/// Creates a worker that asynchronously retrieves pages of data from the outside world.
		/// </summary>
		/// <param name="settings"></param>
		public AsyncVirtualDataSourceProviderWorker(AsyncVirtualDataSourceDataProviderWorkerSettings settings)
		{
			this._running = true;
			this._pageSizeRequested = settings.PageSizeRequested;
			this._actualPageSize = this._pageSizeRequested;
			this._timeoutMilliseconds = settings.TimeoutMilliseconds;

			_pageLoaded = new WeakReference(settings.PageLoaded);
			_batchCompleted = new WeakReference(settings.BatchCompleted);
			_executionContext = new WeakReference(settings.ExecutionContext);
		}

		/// <summary>
		/// Gets the task list in the worker.
		/// </summary>
		[DontObfuscate]
		protected IList<AsyncDataSourcePageRequest> Tasks { get { return this._tasks; } }

		/// <summary>
		/// Gets the callback for when page is loaded.
		/// </summary>
		[DontObfuscate]
		protected DataSourcePageLoadedCallback PageLoaded
		{
			get
			{
				if (this._pageLoaded == null)
					return null;
				return (DataSourcePageLoadedCallback)this._pageLoaded.Target;
			}
		}

		/// <summary>
		/// Gets the callback for a batch.
		/// </summary>
		[DontObfuscate]
		protected DataSourceBatchCompletedCallback BatchCompleted
		{
			get
			{
				if (this._batchCompleted == null)
					return null;
				return (DataSourceBatchCompletedCallback)this._batchCompleted.Target;
			}
		}

		/// <summary>
		/// Gets the execution context.
		/// </summary>
		[DontObfuscate]
		protected IDataSourceExecutionContext ExecutionContext
		{
			get
			{
				if (this._executionContext == null)
					return null;
				return (IDataSourceExecutionContext)this._executionContext.Target;
			}
		}

		/// <summary>
		/// Gets or sets the actual page size.
		/// </summary>
		[DontObfuscate]
		protected int ActualPageSize
		{
			get { return this._actualPageSize; }
			set { this._actualPageSize = value; }
		}

		/// <summary>
		/// Gets or sets the actual count.
		/// </summary>
		[DontObfuscate]
		protected int ActualCount
		{
			get { return this._actualCount; }
			set { this._actualCount = value; }
		}

		/// <summary>
		/// Gets or sets the actual schema.
		/// </summary>
		[DontObfuscate]
		protected IDataSourceSchema ActualSchema
		{
			get { return this._actualSchema; }
			set { this._actualSchema = value; }
		}

		/// <summary>
		/// Gets or sets whether the actual page size was already adapted to remote service restrictions.
		/// </summary>
		[DontObfuscate]
		protected bool PopulatedActualPageSize
		{
			get { return this._populatedActualPageSize; }
			set { this._populatedActualPageSize = value; }
		}

		/// <summary>
		/// Gets a value indicating whether the background thread is processing requests.
		/// </summary>
		public bool IsRunning { get { return this._running; } protected set { this._running = value; } }

		/// <summary>
		/// Adds a request for a specific page of data at the specified priority. Returns whether the request was added.
		/// </summary>
		/// <param name="pageIndex"></param>
		/// <param name="priority"></param>
		/// <returns></returns>
		public virtual bool AddPageRequest(int pageIndex, DataSourcePageRequestPriority priority)
		{
			return this.AddPageRequestWithRetry(pageIndex, priority, InitialRetryDelay);
		}

		/// <summary>
		/// Notifies the DoWork thread that changes happened.
		/// </summary>
		protected virtual void SignalChangesOcurred()
		{
			// Callers hold SyncLock. Completing the source wakes AwaitChanges early instead of
			// making it sit out the full timeout. Clearing the field afterwards makes each wait
			// object fire only once.
			var task = this._waitForChanges;
			if (task != null)
				task.SetResult(true);

			this._waitForChanges = null;
		}

		/// <summary>
		/// Pauses the DoWork thread until there is stuff to do.
		/// </summary>
		protected virtual void AwaitChanges()
		{
			// A fresh source is made for each wait. It is published under the lock so a signal
			// cannot complete a source that nobody is waiting on.
			var task = new TaskCompletionSource<bool>();
			lock (this.SyncLock)
			{
				this._waitForChanges = task;
			}
			try
			{
				// The wait also ends on the timeout, even with no signal. That way DoWork rechecks
				// _running and its queues regularly.
				task.Task.Wait(this._timeoutMilliseconds);
			}
			catch (Exception)
			{
				// cancelled tasks could cause an exception here
			}
		}

		/// <summary>
		/// Adds a request for a specific page of data at the specified priority, with a retry delay. Returns whether the request was added.
		/// </summary>
		/// <param name="pageIndex"></param>
		/// <param name="priority"></param>
		/// <returns></returns>
		public bool AddPageRequestWithRetry(int pageIndex, DataSourcePageRequestPriority priority, int retryDelay)
		{
			lock (this.SyncLock)
			{
				// Once shut down, new requests are refused, including delayed retries that arrive
				// later.
				if (this.IsShutdown)
					return false;

				if (priority == DataSourcePageRequestPriority.High)
					this._requests.AddFirst(new AsyncDataSourcePageRequest(pageIndex, retryDelay));
				else
					this._requests.AddLast(new AsyncDataSourcePageRequest(pageIndex, retryDelay));

				this.SignalChangesOcurred();

				return true;
			}
		}

		/// <summary>
		/// Stops a request for a given page of data.
		/// </summary>
		/// <param name="pageIndex"></param>
		public virtual void RemovePageRequest(int pageIndex)
		{
			lock (this.SyncLock)
			{
				// just find the page index based on the non-bookmark key requested...
				System.Collections.Generic.LinkedListNode<AsyncDataSourcePageRequest> requestNode = null;
				// Only the first queued request with this index is removed. A task already running
				// for the page is not cancelled.
				for (System.Collections.Generic.LinkedListNode<AsyncDataSourcePageRequest> node = this._requests.First; node != null; node = node.Next)
				{
					if (node.Value.Index == pageIndex)
					{
						requestNode = node;
						break;
					}
				}
				if (requestNode != null) 
					this._requests.Remove(requestNode);
				
				this.SignalChangesOcurred();
			}
		}

		/// <summary>
		/// Gets whether this was shutdown.
		/// </summary>
		public bool IsShutdown { get; set; }

		/// <summary>
		/// Removes all outstanding page requests, completing all currently executing requests.
		/// </summary>
		public void RemoveAllPageRequests()
		{
			lock (this.SyncLock)
			{
				this._requests.Clear();
				this.SignalChangesOcurred();
			}
		}

		/// <summary>
		/// Shutdown this provider worker. Requests won't be accepted and all callbacks like page loaded events will be cut
		/// off from communicating with the outside. Can not be reversed.
		/// </summary>
		public void Shutdown()
		{
			lock (this.SyncLock)
			{
				// Dropping the weak references cuts off every callback. It also makes a later
				// RetryIndex call Shutdown again instead of scheduling work.
				this._pageLoaded = null;
				this._batchCompleted = null;
				this._executionContext = null;
				this.IsShutdown = true;
				this._running = false;
				this.SignalChangesOcurred();
			}
		}

		#region Methods to be overridden by data provider implementations

		/// <summary>
		/// This method is called when DoWork() is called, but before the thread enters do while. This is a place where the provider actual work code should happen.
		/// </summary>
		[DontObfuscate]
		protected virtual void Initialize()
		{
		}

		/// <summary>
		/// DoWork() is a lock-free time consuming work in which we have have access to all tasks and the pending request list
		/// and can create new tasks for executing and handle their results when they complete. To communicate with the Async
		/// object we need to first lock it's state and acquire all our apromise data and getting handles to the tasks (read only
		/// access to the underlying collections) - then we unlock it and while doing so we create and store GetTaskData object
		/// through which we can serve the info we need upon thread entering to handle results of completed tasks. It will be
		/// given both the GetTaskData object and the task index - this object has to make a copy of everything needed so that
		/// when the thread enters the Async object we don't lose our visibility to the data we need. This way we make sure we
		/// don't get blocked on tasks - they take time but we don't do that while we have access to the common task data and request data
		/// </summary>
		/// <returns></returns>
		[DontObfuscate]
		protected virtual AsyncVirtualDataSourceProviderTaskDataHolder GetTaskDataHolder()
		{
			return null;
		}

		/// <summary>
		/// Vital method. When this is executing we need to make local copies of everything we will need when we enter to process completed tasks.
		/// </summary>
		/// <param name="holder">object in which we have to store copies of the data we need when processing the tasks results.</param>
		[DontObfuscate]
		protected virtual void GetTasksData(AsyncVirtualDataSourceProviderTaskDataHolder holder)
		{
		}

		/// <summary>
		/// Called on exit before the thread gets locked to free the resources in the holder object (used if it's a reusable
		/// entity (singleton or whatever pattern). If it's disposable there's no reason to have that as a separate method
		/// </summary>
		/// <param name="taskDataHolder"></param>
		/// <param name="completed"></param>
		[DontObfuscate]
		protected virtual void RemoveCompletedTaskData(AsyncVirtualDataSourceProviderTaskDataHolder taskDataHolder, int completed)
		{
		}

		/// <summary>
		/// Called on thread entering to get the data we need for each individual task we're handling. Index is the index of the task in the tasks list. The holder object serves as the result bag to be further used outside of the lock
		/// </summary>
		/// <param name="taskDataHolder"></param>
		/// <param name="completed"></param>
		[DontObfuscate]
		protected virtual void GetCompletedTaskData(AsyncVirtualDataSourceProviderTaskDataHolder taskDataHolder, int completed)
		{
		}

		/// <summary>
		/// Allows Sync providers to do non blocking task checks. Async providers need this to do the blocking wait.
		/// </summary>
		/// <param name="currentTasks"></param>
		/// <returns></returns>
		[DontObfuscate]
		protected virtual int CheckAndPotentiallyWaitOnTasks(AsyncDataSourcePageRequest[] currentTasks)
		{
			// Returns the index in currentTasks of a finished task, or -1 on timeout. It throws if
			// any holder or task is null, so MakeTaskForRequest must add a holder with a Task to
			// _tasks.
			return Task.WaitAny(currentTasks.Select(t => t.TaskHolder.Task).ToArray(), this._timeoutMilliseconds);
		}

		#endregion

		/// <summary>
		/// Quite general, lets the implementation handle the individual tasks.  Heavy data collection work happens in this method.
		/// </summary>
		[DontObfuscate]
		protected void DoWork()
		{
			this.Initialize();

			do
			{
				// local variables we'll use for mostly reading after acquiring the lock.
				AsyncDataSourcePageRequest[] currentTasks = null;
				int numTasks;
				AsyncVirtualDataSourceProviderTaskDataHolder taskDataHolder = null;

				// lock async object members that are getting updated in the UI thread
				lock (this.SyncLock)
				{
					numTasks = this._tasks.Count;

					// At most one request is started per loop pass, and only while under the
					// concurrency cap. Extra requests stay queued until a running task completes.
					if (this._requests.First != null && numTasks < MaxSimultaneousExecutingTasks)
					{
						var requestLink = this._requests.First;
						this._requests.RemoveFirst();

						this.MakeTaskForRequest(requestLink.Value, requestLink.Value.RetryDelay);
						numTasks = this._tasks.Count;
					}

					if (numTasks > 0)
					{
						// A snapshot of the tasks, so the wait below runs outside the lock while
						// the UI thread keeps adding requests.
						currentTasks = new AsyncDataSourcePageRequest[numTasks];
						for (int i = 0; i < numTasks; i++)
						{
							currentTasks[i] = this._tasks[i];
						}

						// access needed async collections and store them in a temporary task data holder
						taskDataHolder = this.GetTaskDataHolder();
						this.GetTasksData(taskDataHolder);
					}
				} // end lock

				if (currentTasks != null && currentTasks.Length > 0)
				{
					// Task.WaitAny will seamlessly return "-1" if this._timeoutMilliseconds passes sans newly completed tasks
					int completed = this.CheckAndPotentiallyWaitOnTasks(currentTasks);
					// Shutdown may happen during the wait. Leave before handling the result so no
					// callback runs after shutdown.
					if (this._running == false)
						break;

					if (completed >= 0)
					{
						// The index refers to the snapshot, not to _tasks, which may have changed
						// since then. The task is removed by reference for that reason.
						var task = currentTasks[completed];
						// we need to get the objects to preserve the request index and delay and remove the info from the async in the same lock
						this.GetCompletedTaskData(taskDataHolder, completed);

						// lock async object members that are getting updated in the UI thread
						lock (this.SyncLock)
						{
							// remove the task...
							this._tasks.Remove(task);

							this.RemoveCompletedTaskData(taskDataHolder, completed);
						} // end lock

						// to preserve non self-locking behaviors we divert to overridden membera to implement them
						this.ProcessCompletedTask(task.TaskHolder, task.RetryDelay, task.Index, taskDataHolder);
					}
				}
				else
				{
					// Nothing is queued or running, so the loop sleeps until a signal or the
					// timeout. This avoids busy spinning.
					this.AwaitChanges();
				}
			} while (this._running);
		}

		/// <summary>
		/// Creates task based on request
		/// </summary>
		/// <param name="request">The page request.</param>
		/// <param name="retryDelay">retry delay from request.</param>
		[DontObfuscate]
		protected virtual void MakeTaskForRequest(AsyncDataSourcePageRequest request, int retryDelay)
		{
			
		}

		/// <summary>
		/// Processes a completed task. This code happens after the locked zone since chances are what follows might take a few cycles, for instance fetching data from a remote place.
		/// </summary>
		/// <param name="task">Completed task with data attached.</param>
		/// <param name="retryDelay"></param>
		/// <param name="index"></param>
		/// <param name="taskDataHolder"></param>
		[DontObfuscate]
		protected virtual void ProcessCompletedTask(AsyncDataSourcePageTaskHolder task, int retryDelay, int index, AsyncVirtualDataSourceProviderTaskDataHolder taskDataHolder)
		{

		}

		/// <summary>
		/// Offers retry functionality.
		/// </summary>
		/// <param name="pageIndex"></param>
		/// <param name="currentDelay"></param>
		[DontObfuscate]
		protected void RetryIndex(int pageIndex, int currentDelay)
		{
			// Each retry doubles the delay. For example 200, 400, 800 and so on, up to 25600, the
			// first value above MaxRetryDelay.
			int nextDelay = currentDelay * 2;
			// Once past the cap, only an already queued request for the page is removed. The retry
			// below is still scheduled.
			if (currentDelay > MaxRetryDelay)
				this.RemovePageRequest(pageIndex);

			if (this._executionContext == null)
			{
				this.Shutdown();
				return;
			}
			var context = this._executionContext.Target as IDataSourceExecutionContext;
			if (context == null)
			{
				this.Shutdown();
				return;
			}
			// The wait before re-adding uses the current delay. The re-added request carries the
			// doubled delay, for its own next retry.
			context.ExecuteDelayed(() =>
			{
				this.AddPageRequestWithRetry(pageIndex, DataSourcePageRequestPriority.Low, nextDelay);
			}, currentDelay);
		}

		/// <summary>
		/// Determines whether a given page is the last page based on known count and page size (for async data sources).
		/// </summary>
		/// <param name="pageIndex"></param>
		/// <returns></returns>
		[DontObfuscate]
		protected bool IsLastPage(int pageIndex)
		{
			// unfortunately we don't know the index of the last page until we know the exact count of rows...
			if (this._actualCount < 0)
				return false;

			// Last page when no more than a full page of rows remain from its start. For example,
			// with 250 rows and pages of 100, page 2 is the last since 250-200=50<=100. An exact
			// multiple such as 200 makes page 1 the last (100<=100).
			if (this._actualCount - (pageIndex * this._actualPageSize) <= this._actualPageSize)
				return true;

			return false;
		}

		/// <summary>
		/// Creates a batch fetch of data.
		/// </summary>
		/// <param name="changes"></param>
		public virtual void CreateBatchRequest(TransactionState[] changes)
		{
		}
	}
}
