/*
 * Base visualization for native interactive views. It provides an empty virtual hook for native
 * input and stops mouse-down events from travelling further.
 */
using System;
using System.Windows;
using System.Windows.Controls;

using Infragistics.Reveal;
using System.Windows.Input;
using System.Timers;
using System.Windows.Threading;
using System.Windows.Media.Animation;
using System.Windows.Automation.Peers;
using System.Windows.Controls.Primitives;

namespace Infragistics
{
    [DontTranslate]
    public class InteractiveVisualizationNativeBase : BaseVisualization
    {

        public InteractiveVisualizationNativeBase(String contextId) : base(contextId)
        {
        }

        /// <summary>
        /// Empty by default. Subclasses override it to react to input at x,y, with fireAction
        /// telling whether an action should run.
        /// </summary>
        protected virtual void HandleNativeInputEvent(double x, double y, bool fireAction)
        {
        }

        protected override void OnMouseDown(MouseButtonEventArgs e)
        {
            // Marking the routed event handled keeps parent elements from also reacting to this
            // mouse-down.
            e.Handled = true;
        }
    }
}
