/*
 * Adapts a Request to the dispatcher's Task contract. Execute saves the caller's success, error
 * and download callbacks, installs wrappers and runs the request. Each wrapper puts the saved
 * callbacks back, reports the outcome through the base class's notify handlers, then forwards to
 * the caller's callback. An error reaches the caller only when NotifyTaskError returns true, so
 * the owner of the task can hold it back. Cancel restores the callbacks before cancelling the
 * request.
 */
using Infragistics;

namespace Infragistics.ReportPlus.DataLayer.Providers.RestApi.RateLimit
{   
    public class RequestTask : Task 
    {
        private Request _request;
        private RequestSuccessBlock _successBlock;
        private RequestErrorBlock _errorBlock;
        private SessionRequestFileDownloadedBlock _downloadBlock;
            
        public RequestTask(Request request) 
        {
            _request = request;
        }

		public override string Identifier 
        {
            get { return _request.Identifier; }
            set { _request.Identifier = value; }
        }
		/// <summary>
		/// The caller's callbacks are read at execution time, so callbacks set on the request after
		/// construction but before dispatch are the ones restored and forwarded.
		/// </summary>
		public override void Execute () 
        {
            _successBlock = _request.SuccessBlock;
            _errorBlock = _request.ErrorBlock;
            _downloadBlock = _request.DownloadBlock;
            _request.SetBlocks((r, o) =>
            {
                HandleRequestSuccess((Request)r, o);
            }, (r, e) =>
            {
                HandleRequestError((Request)r, e);
            }, (r, path) =>
            {
                HandleRequestDownloaded((Request)r, path);
            });
            _request.Execute();
        }

		/// <summary>
		/// Restoring first leaves the caller's callbacks on the request rather than this task's
		/// wrappers.
		/// </summary>
		protected override void DoCancel () 
        {
            RestoreBlocks();
            _request.Cancel();
        }

		/// <summary>
		/// Session requests log their resolved URL, and any other request falls back to its
		/// ToString.
		/// </summary>
		public override string GetLogInfo () 
        {
            if (_request is SessionRequestBase)
            {
                SessionRequestBase sessionReq = (SessionRequestBase) _request;
                return "{requestUrl: " + sessionReq.ResolveURL() + "}";
            }
            else
            {
                return _request.ToString();
            }
        }

		protected override void DoRetry () 
        {
            _request.Retry();
        }

		private void RestoreBlocks () 
        {
            _request.SetBlocks(_successBlock, _errorBlock, _downloadBlock);
        }

		/// <summary>
		/// Callbacks are restored before the dispatcher is notified, so the request carries the
		/// caller's callbacks by the time the success handler runs.
		/// </summary>
		private void HandleRequestSuccess (Request r, object o) 
        {
            RestoreBlocks();
            NotifyTaskSuccess();
            if (_successBlock != null)
            {
                _successBlock(r, o);
            }
        }

		/// <summary>
		/// If the error handler returns false, the caller's error block is skipped for this error.
		/// </summary>
		private void HandleRequestError (Request r, CloudError e) 
        {
            RestoreBlocks();
            bool shouldCallErrorHandler = NotifyTaskError(e);
            if (shouldCallErrorHandler && _errorBlock != null)
            {
                _errorBlock(r, e);
            }
        }

		private void HandleRequestDownloaded (Request r, string path) 
        {
            RestoreBlocks();
            NotifyTaskSuccess();
            if (_downloadBlock != null)
            {
                _downloadBlock(r, path);
            }
        }

		/// <summary>
		/// Goes straight to the caller's saved error block and skips the notify handlers. Before
		/// Execute has run, _errorBlock is still null and nothing is called.
		/// </summary>
		public override void PushError (CloudError error) 
        {
            if (_errorBlock != null)
            {
                _errorBlock(_request, error);
            }
        }
	}
}
