/*
 * Base class for units of work run by a dispatcher. It holds an identifier, a retry counter and a
 * canceled flag, and exposes two handler properties through which the owner learns of success and
 * of errors. The public Cancel and Retry methods update that state and then call the subclass
 * hooks DoCancel and DoRetry.
 */
using Infragistics;

namespace Infragistics.ReportPlus.DataLayer.Providers.RestApi.RateLimit
{   
    public abstract class Task 
    {
        public Task () 
        {
            // Only Retry changes this counter, so it equals the number of Retry calls.
            RetryCount = 0;
        }
        
		public virtual string Identifier 
        {
            get; set;
        }
        
		public int RetryCount 
        {
            get;
            private set;
        }
        
        public bool IsCanceled 
        {
            get; protected set;
        }
        
        public ExecutionBlock NotifyTaskSuccessHandler 
        {
            get; set;
        }
        
		public BoolForObjectBlock NotifyTaskErrorHandler 
        {
            get; set;
        }
        
		public abstract void Execute () ;

		/// <summary>
		/// The flag is set before DoCancel, so anything that runs during the hook already sees the
		/// task as canceled.
		/// </summary>
		public void Cancel () 
        {
            IsCanceled = true;
            DoCancel();
        }

		protected abstract void DoCancel () ;

		public void Retry () 
        {
            RetryCount++;
            DoRetry();
        }

		public abstract string GetLogInfo () ;

		public abstract void PushError (global::Infragistics.CloudError error) ;

		protected abstract void DoRetry () ;

		protected void NotifyTaskSuccess ()  {
            if (NotifyTaskSuccessHandler != null)
            {
                NotifyTaskSuccessHandler();
            }
        }

		/// <summary>
		/// With no handler set this returns true and errors pass through. A handler returning false
		/// tells the subclass to withhold the error.
		/// </summary>
		protected bool NotifyTaskError (global::Infragistics.CloudError e)  {
            return NotifyTaskErrorHandler == null || NotifyTaskErrorHandler(e);
        }

	}
}
