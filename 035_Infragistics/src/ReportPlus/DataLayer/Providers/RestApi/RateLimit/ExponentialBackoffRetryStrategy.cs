/*
 * Schedules each retry after a delay that doubles with the task's retry count, plus a random
 * fraction below one, then hands the task to the base retry unless it was canceled meanwhile.
 */
using System;


namespace Infragistics.ReportPlus.DataLayer.Providers.RestApi.RateLimit
{
	public class ExponentialBackoffRetryStrategy : RetryStrategy
	{
		public ExponentialBackoffRetryStrategy( Int32 maxRetryCount, BoolForObjectBlock isRetryableErrorHandler ) : base( maxRetryCount, isRetryableErrorHandler )
		{
		}

		public override void Retry( Task t )
		{
			Double backoffBase = this.ExponentialWait( t.RetryCount );

			new CPTimer( null ).StartAndFireOnce( backoffBase, () => 
			{
				if( !t.IsCanceled )
				{
					this.BaseRetry( t );
				}
			} );
		}

		private void BaseRetry( Task t )
		{
			base.Retry( t );
		}

		private Double ExponentialWait(Int32 n)
		{
			Int32 milliseconds = new RandomNumberGenerator().Next( 0, 999 );
			// For n = 3 and 450 milliseconds this gives 8 + 0.45 = 8.45.
			Double backoffBase = Math.Pow( 2, n ) + ( (Double) milliseconds / 1000 );

			return backoffBase;
		}
	}
}
