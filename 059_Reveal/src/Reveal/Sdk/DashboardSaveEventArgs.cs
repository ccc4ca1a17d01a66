using System;
using System.Threading.Tasks;
using Infragistics;
using Reveal.Sdk;

namespace Reveal.Sdk
{
    /// <summary>
    /// Lets the host run its own save, using the serialize helpers, and then signal completion.
    /// </summary>
    public class DashboardSaveEventArgs : EventArgs
    {
        private readonly RevealView _revealView;
        /// <summary>
        /// Invoked only by SaveFinished; it is what tells the view that the save has ended.
        /// </summary>
        private readonly ExecutionBlock _saveFinishedCallback;

        /// <summary>
        /// Whether this is a Save or a Save As.
        /// </summary>
        public bool IsSaveAs { get; }

        /// <summary>
        /// The new name to use on a Save As operation.
        /// </summary>
        public string Name { get; }

        /// <summary>
        /// The view and callback are kept so serialization and completion can be deferred until the
        /// host is ready.
        /// </summary>
        internal DashboardSaveEventArgs(bool saveAs, string name, RevealView view, ExecutionBlock saveFinishedCallback)
        {
            IsSaveAs = saveAs;
            Name = name;
            _revealView = view;
            _saveFinishedCallback = saveFinishedCallback;
        }

        /// <summary>
        /// Serializes the active dashboard to a byte array.
        /// </summary>
        public Task<byte[]> Serialize()
        {
            // Delegates to the view, so the result reflects the dashboard's state when this is
            // called, not when the event was raised.
            return _revealView.Serialize();
        }

        /// <summary>
        /// Serializes the active dashboard to a JSON string.
        /// </summary>
        public Task<string> SerializeAsJson()
        {
            return _revealView.SerializeAsJson();
        }

        /// <summary>
        /// Serializes the active dashboard to a byte array with a new name.
        /// </summary>
        public Task<byte[]> SerializeWithNewName(string newName)
        {
            // Takes the name explicitly; it does not fall back to Name on its own.
            return _revealView.SerializeWithName(newName);
        }

        /// <summary>
        /// Serializes the active dashboard to a JSON string with a new name.
        /// </summary>
        public Task<string> SerializeWithNewNameAsJson(string newName)
        {
            return _revealView.SerializeWithNameAsJson(newName);
        }

        /// <summary>
        /// Provides feedback to the SDK that a (possibly long-lived) save process has finished, including save-as operations.
        /// </summary>
        public void SaveFinished()
        {
            // Call once the host's save has finished, including an asynchronous one; no guard here
            // stops repeated calls from invoking the callback again.
            _saveFinishedCallback.Invoke();
        }
    }
}
