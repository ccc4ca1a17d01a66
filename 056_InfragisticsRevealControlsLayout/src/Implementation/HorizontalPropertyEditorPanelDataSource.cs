/*
 * Wraps another property description collection as the data source of a horizontal property editor
 * panel, keeping the wrapped collection in InnerSource. CreateExternalObject builds the matching
 * public wrapper around this instance and raises a property change on it before returning it.
 */
namespace Infragistics.Reveal.Controls.Layouts.Implementation
{
    #region Using Directives


    #endregion // Using Directives

    internal class HorizontalPropertyEditorPanelDataSource : PropertyEditorPropertyDescriptionCollection
    {
        #region Constructors

        public HorizontalPropertyEditorPanelDataSource(PropertyEditorPropertyDescriptionCollection inner)
        {
            // The blank description is added before InnerSource is set, so the collection holds
            // exactly one element straight after construction.
            this.Add(new PropertyEditorPropertyDescription());
            this.InnerSource = inner;
        }

        #endregion // Constructors

        #region Properties

        public PropertyEditorPropertyDescriptionCollection InnerSource { get; private set; }

        #endregion // Properties

        #region Methods

        #region ExternalObject

        internal override Infragistics.Reveal.Controls.Layouts.PropertyEditorPropertyDescriptionCollection CreateExternalObject()
        {
            var obj = new Infragistics.Reveal.Controls.Layouts.HorizontalPropertyEditorPanelDataSource(this);
            obj.OnImplementation_PropertyChanged(string.Empty);
            return obj;
        }

        #endregion // ExternalObject

        #endregion // Methods
    }
}
