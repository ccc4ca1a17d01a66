/*
 * Keeps a back stack of dashboard view states, so earlier dashboards are returned to in last-in,
 * first-out order.
 */
using System.Linq;
using Infragistics;

namespace Reveal.Sdk
{

    public class SdkNavigationManager
    {
        /// <summary>
        /// States are stored boxed as object, and pushing copies the struct, so later edits to a
        /// caller's copy do not reach the stack.
        /// </summary>
        System.Collections.Generic.Stack<object> _navigationStack = new System.Collections.Generic.Stack<object>();
        public SdkNavigationManager()
            : base()
        {

        }

        public void PushCurrentState(string dashboardId, object settings, DashboardViewParameters dashboardViewParams, object maximizedWidget)
        {
            _navigationStack.Push(new DashboardNavigationState(dashboardId, settings, dashboardViewParams, maximizedWidget));
        }

        public DashboardNavigationState GoBack()
        {

            // Stack.Pop throws InvalidOperationException when the stack is empty, so call
            // CanGoBack first.
            return (DashboardNavigationState)_navigationStack.Pop();
        }

        public bool CanGoBack()
        {
            return _navigationStack.Count() > 0;
        }


    }

    public struct DashboardNavigationState
    {
        public string DashboardId { get; private set; }
        public object Settings { get; private set; }
        public DashboardViewParameters DashboardViewParams { get; private set; }
        /// <summary>
        /// Unlike the other properties this one has a public setter, but setting it on a popped
        /// copy does not change any stored state.
        /// </summary>
        public object MaximizedWidget { get; set; }
        public DashboardNavigationState(string dashboardId, object settings, DashboardViewParameters dashboardViewParams, object maximizedWidget)
        {
            DashboardId = dashboardId;
            Settings = settings;
            DashboardViewParams = dashboardViewParams;
            MaximizedWidget = maximizedWidget;
        }
    }
}
