/*
 * Decides whether a failed task may run again by combining a retry ceiling with a caller-supplied
 * predicate over the error. TaskDispatcher calls CanRetry and then Retry.
 */
using Infragistics;
using Infragistics.CloudAccess;

namespace Infragistics.ReportPlus.DataLayer.Providers.RestApi.RateLimit
{
	public class RetryStrategy
	{
		// Dependencies
		private int _maxRetryCount;
		private BoolForObjectBlock _isRetryableErrorHandler;

		public RetryStrategy(int maxRetryCount, BoolForObjectBlock isRetryableErrorHandler)
		{
			this._maxRetryCount = maxRetryCount;
			this._isRetryableErrorHandler = isRetryableErrorHandler;
		}

		bool IsRetryableError(CloudError e)
		{
			return this._isRetryableErrorHandler(e);
		}

		public bool CanRetry(Task t, CloudError e)
		{
			// The count check comes first, so with a limit of 3 a task whose RetryCount is 3 is
			// refused without calling the predicate.
			return t.RetryCount < this._maxRetryCount && this.IsRetryableError(e);
		}

		public virtual void Retry(Task t)
		{
			t.Retry();
		}
	}
}
