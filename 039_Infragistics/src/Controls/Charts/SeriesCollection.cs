using System;
using Infragistics.Portable.Runtime;


namespace Infragistics.Controls.Charts
{
	/// <summary>
	/// Represents a collection of <see cref="Series"/> that will be used in a <see cref="XamDataChart"/>
	/// </summary>
	[WFWidget,
	DartWidget,
	SwiftWidget
	]
	internal partial class SeriesCollection : System.Collections.ObjectModel.ObservableCollection<Series>, IWidgetInternalObject
    {
        #region Internal support

        /// <summary>
        /// Creates the external object.
        /// </summary>
        /// <returns></returns>
        internal virtual Infragistics.Win.DataVisualization.SeriesCollection CreateExternalObject()
        {
            // A new wrapper is created on each call; nothing here stores it in ExternalObject.
            return new Infragistics.Win.DataVisualization.SeriesCollection(this);
        }

        /// <summary>
        /// Returns the external object, existing or newly created.
        /// </summary>
        object IWidgetInternalObject.ExternalObject
        {
            // Falls back to a fresh wrapper when ExternalObject is null, so repeated reads can
            // return different instances until the field is set.
            get { return this.ExternalObject ?? this.CreateExternalObject(); }
        }
        #endregion // Internal support

        #region Data
        internal Infragistics.Win.DataVisualization.SeriesCollection ExternalObject;

        #endregion //Data

        #region Events

        /// <summary>
        /// Occurs before clearing all items from the collection.
        /// </summary>
        public event EventHandler<EventArgs> CollectionResetting;

        #endregion // Events

        #region Overrides


        /// <summary>
        /// Clear raises a Reset notification that carries no old items, so subscribers get
        /// CollectionResetting first while the items are still present. The event arguments are
        /// passed as null.
        /// </summary>
        protected override void ClearItems()
        {
            EventHandler<EventArgs> h = this.CollectionResetting;
            if (h != null)
            {
                h(this, null);
            }
            base.ClearItems();
        }
        #endregion // Overrides

        #region Constructors

        /// <summary>
        /// Initializes a new instance of the <see cref="SeriesCollection" /> class.
        /// </summary>
        public SeriesCollection()
            : base()
		{
		}

		#endregion // Constructors
    }
}
