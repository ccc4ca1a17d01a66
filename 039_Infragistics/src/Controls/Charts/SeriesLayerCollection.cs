using System;
using System.Linq;
using Infragistics.Portable.Runtime;

namespace Infragistics.Controls.Charts
{
    [Widget]
    [DontObfuscate]
	internal partial class SeriesLayerCollection : System.Collections.ObjectModel.ObservableCollection<SeriesLayer>, IWidgetInternalObject
    {
        #region Internal support

        /// <summary>
        /// Creates the external object.
        /// </summary>
        /// <returns></returns>
        internal virtual Infragistics.Win.DataVisualization.SeriesLayerCollection CreateExternalObject()
        {
            return new Infragistics.Win.DataVisualization.SeriesLayerCollection(this);
        }

        /// <summary>
        /// Returns the external object, existing or newly created.
        /// </summary>
        object IWidgetInternalObject.ExternalObject
        {
            get { return this.ExternalObject ?? this.CreateExternalObject(); }
        }
        #endregion // Internal support
        #region Data
        internal Infragistics.Win.DataVisualization.SeriesLayerCollection ExternalObject;

        #endregion //Data

        #region Events

        /// <summary>
        /// Occurs before clearing all items from the collection.
        /// </summary>
        public event EventHandler<EventArgs> CollectionResetting;

        #endregion // Events

        #region Overrides

        protected override void ClearItems()
        {
            EventHandler<EventArgs> h = this.CollectionResetting;
            if (h != null)
            {
                // Raised with the items still present, because the Reset notification from Clear
                // lists no removed items. The event arguments are passed as null.
                h(this, null);
            }
            base.ClearItems();
        }
        #endregion // Overrides
        #region Constructors

        /// <summary>
        /// Initializes a new instance of the <see cref="SeriesLayerCollection" /> class.
        /// </summary>
        public SeriesLayerCollection()
            : base()
		{
		}

		#endregion // Constructors
    }
}
