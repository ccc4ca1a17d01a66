using Infragistics.Reveal;
using System.Runtime.CompilerServices;
using System.Windows;
using Infragistics.Reveal.Controls;
using Infragistics.Reveal.Controls.Toolbar;
using Infragistics.Reveal.Controls.Layouts;

namespace Infragistics.Reveal.Controls.Layouts.Implementation
{
    /// <summary>
    /// Event data for a performed tool action, carrying either one Detail or, when IsAggregate is
    /// set, a DetailCollection.
    /// </summary>
    [Widget]
    internal class ToolActionPerformedEventArgs : IWidgetInternalObject
    {
        #region Members

        internal Infragistics.Reveal.Controls.Layouts.ToolActionPerformedEventArgs ExternalObject;

        #endregion //Members

        internal virtual Infragistics.Reveal.Controls.Layouts.ToolActionPerformedEventArgs CreateExternalObject()
        {
            Infragistics.Reveal.Controls.Layouts.ToolActionPerformedEventArgs toolActionPerformedEventArgs = new Infragistics.Reveal.Controls.Layouts.ToolActionPerformedEventArgs(this);
            toolActionPerformedEventArgs.OnImplementation_PropertyChanged(string.Empty);
            return toolActionPerformedEventArgs;
        }

        #region IWidgetInternalObject Members

        /// <summary>
        /// A wrapper is built on demand when none is cached; the result is not stored, so each read
        /// without ExternalObject set returns a new instance.
        /// </summary>
        object IWidgetInternalObject.ExternalObject
        {
            get { return ExternalObject ?? CreateExternalObject(); }
        }

        #endregion

        #region Constructor

        public
        ToolActionPerformedEventArgs()
        {
            // The collection is always created, so readers can enumerate DetailCollection without
            // a null check even for a single-detail event.
            this.DetailCollection = new ToolActionEventDetailCollection();
        }

        #endregion //Constructor

        #region Public Properties

        /// <summary>
        /// Specifies whether the event detail contains an aggregate value or a value for an individual tool.
        /// </summary>
        /// <remarks><para class="body">Use the IsAggregate property to determine whether the value of the Detail property can be queried for a value or whether it is necessary to query the DetailCollection for a collection of values.</para></remarks>
        public bool
        IsAggregate
        {
            get;
            internal set;
        }

        /// <summary>
        /// Gets the detail for the <see cref="ToolAction"/> that raised the event under normal circumstances.
        /// </summary>
        /// <remarks>
        /// <para class="body">
        /// Use the Detail property to query information about the <see cref="ToolAction"/> that trigger the event. The value of the Detail property and the subclass contents change depending on the action. For more information, see <see cref="ToolActionPerformedEventArgs"/>.
        /// </para>
        /// </remarks>
        public ToolActionEventDetail
        Detail
        {
            get;
            internal set;
        }

        /// <summary>
        /// Gets the collection of <see cref="ToolActionEventDetail"/> objects when there are multiple <see cref="ToolAction"/> elements that triggered the event.
        /// </summary>
        /// <remarks>
        /// <para class="body">When there are more than one <see cref="ToolAction"/> element that triggers the event, use the DetailCollection property to query information about the <see cref="ToolAction"/> elements that trigger the event. The value of the DetailCollection property and the subclass contents change depending on the action. For more information, see <see cref="ToolActionPerformedEventArgs"/>.
        /// </para>
        /// </remarks>
        public ToolActionEventDetailCollection
        DetailCollection
        {
            get;
            internal set;
        }

        #endregion //Public Properties
    }
}
