using System;
using UIElement = System.Windows.UIElement;
using Size = System.Windows.Size;
using Point = System.Windows.Point;
using AutomationPeer = System.Windows.Automation.Peers.AutomationPeer;
using AutomationControlType = System.Windows.Automation.Peers.AutomationControlType;
using PatternInterface = System.Windows.Automation.Peers.PatternInterface;
using FrameworkElementAutomationPeer = System.Windows.Automation.Peers.FrameworkElementAutomationPeer;

namespace Infragistics.Reveal.Controls.Layouts.AutomationPeers
{
    /// <summary>
    /// An AutomationPeer class associated with the XamToolbar.
    /// </summary>
    public class XamToolbarAutomationPeer : FrameworkElementAutomationPeer
    {
        /// <summary>
        /// Constructor for the XamToolbarAutomationPeer class.
        /// </summary>
        /// <param name="toolbar">The toolbar associated with this peer.</param>
        public XamToolbarAutomationPeer(XamToolbar toolbar)
            : base(toolbar)
        {
            this.Toolbar = toolbar;
        }

        private XamToolbar Toolbar { get; set; }

        /// <summary>
        /// Gets the AutomationControlType for this control.
        /// </summary>
        /// <returns>The AutomationControlType.Custom value.</returns>
        protected override AutomationControlType GetAutomationControlTypeCore()
        {
            return AutomationControlType.Custom;
        }

        /// <summary>
        /// Gets the class name for this control.
        /// </summary>
        /// <returns>The ClassName of the control as a string.</returns>
        protected override string GetClassNameCore()
        {
            return Toolbar.GetType().Name;
        }

        /// <summary>
        /// Gets the name for this automation control.
        /// </summary>
        /// <returns>The Name of the control.</returns>
        protected override string GetNameCore()
        {
            if (String.IsNullOrEmpty(Toolbar.Name))
                return Toolbar.GetType().Name;
            else
                return this.Toolbar.Name;
        }

        /// <summary>
        /// Gets the requested automation pattern for this automation control.
        /// </summary>
        /// <param name="patternInterface">Pattern interface.</param>
        /// <returns>An object specifying the automation pattern.</returns>
        public override object GetPattern(PatternInterface patternInterface)
        {
            return base.GetPattern(patternInterface);
        }
    }
}
