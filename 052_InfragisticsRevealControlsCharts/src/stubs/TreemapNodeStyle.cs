// Stands in for the treemap's inner node style (Implementation.TreemapNodeStyle) of the vendor core, which
// no part holds: the values behind the public TreemapNodeStyle wrapper, with change notices and a record
// of the properties that have been set (IsDirty); written from the wrapper, TreemapNodeStyleMapping and
// TreemapNodeFrame.
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows;
using System.Windows.Media;

namespace Infragistics.Reveal.Controls.Charts.Implementation
{
    internal class TreemapNodeStyle : INotifyPropertyChanged, System.Runtime.CompilerServices.IWidgetInternalObject
    {
        private readonly Dictionary<string, object> _setValues = new Dictionary<string, object>();

        internal Infragistics.Reveal.Controls.Charts.TreemapNodeStyle ExternalObject;

        internal virtual Infragistics.Reveal.Controls.Charts.TreemapNodeStyle CreateExternalObject()
        {
            Infragistics.Reveal.Controls.Charts.TreemapNodeStyle newObject = new Infragistics.Reveal.Controls.Charts.TreemapNodeStyle(this);
            newObject.OnImplementation_PropertyChanged(string.Empty);
            return newObject;
        }

        object System.Runtime.CompilerServices.IWidgetInternalObject.ExternalObject
        {
            get { return ExternalObject != null ? ExternalObject : CreateExternalObject(); }
        }

        public event PropertyChangedEventHandler PropertyChanged;

        // True once the property has been given a value.
        public bool IsDirty(string propertyName)
        {
            return _setValues.ContainsKey(propertyName);
        }

        protected void OnPropertyChanged(string propertyName, object oldValue, object newValue)
        {
            var handler = PropertyChanged;
            if (handler != null)
                handler(this, new PropertyChangedEventArgs(propertyName));
        }

        // Unset properties read the defaults the public wrapper registers.
        private T Get<T>(string propertyName, T defaultValue)
        {
            object value;
            return _setValues.TryGetValue(propertyName, out value) ? (T)value : defaultValue;
        }

        private void Set<T>(string propertyName, T defaultValue, T value)
        {
            T oldValue = Get(propertyName, defaultValue);
            _setValues[propertyName] = value;
            if (!Equals(oldValue, value))
                OnPropertyChanged(propertyName, oldValue, value);
        }

        public double FadeOpacity { get { return Get("FadeOpacity", double.NaN); } set { Set("FadeOpacity", double.NaN, value); } }
        public Brush Fill { get { return Get<Brush>("Fill", null); } set { Set("Fill", null, value); } }
        public Brush HeaderBackground { get { return Get<Brush>("HeaderBackground", null); } set { Set("HeaderBackground", null, value); } }
        public double HeaderHeight { get { return Get("HeaderHeight", double.NaN); } set { Set("HeaderHeight", double.NaN, value); } }
        public Brush HeaderHoverBackground { get { return Get<Brush>("HeaderHoverBackground", null); } set { Set("HeaderHoverBackground", null, value); } }
        public Brush HeaderHoverTextColor { get { return Get<Brush>("HeaderHoverTextColor", null); } set { Set("HeaderHoverTextColor", null, value); } }
        public Thickness HeaderLabelMargin { get { return Get("HeaderLabelMargin", new Thickness(5, 3, 5, 3)); } set { Set("HeaderLabelMargin", new Thickness(5, 3, 5, 3), value); } }
        public Brush HeaderTextColor { get { return Get<Brush>("HeaderTextColor", null); } set { Set("HeaderTextColor", null, value); } }
        public bool HighlightingHandled { get { return Get("HighlightingHandled", false); } set { Set("HighlightingHandled", false, value); } }
        public string Label { get { return Get<string>("Label", null); } set { Set("Label", null, value); } }
        public HorizontalAlignment LabelHorizontalAlignment { get { return Get("LabelHorizontalAlignment", HorizontalAlignment.Center); } set { Set("LabelHorizontalAlignment", HorizontalAlignment.Center, value); } }
        public Thickness LabelMargin { get { return Get("LabelMargin", new Thickness(5, 3, 5, 3)); } set { Set("LabelMargin", new Thickness(5, 3, 5, 3), value); } }
        public VerticalAlignment LabelVerticalAlignment { get { return Get("LabelVerticalAlignment", VerticalAlignment.Center); } set { Set("LabelVerticalAlignment", VerticalAlignment.Center, value); } }
        public double Opacity { get { return Get("Opacity", double.NaN); } set { Set("Opacity", double.NaN, value); } }
        public Brush Outline { get { return Get<Brush>("Outline", null); } set { Set("Outline", null, value); } }
        public double StrokeThickness { get { return Get("StrokeThickness", double.NaN); } set { Set("StrokeThickness", double.NaN, value); } }
        public Brush TextColor { get { return Get<Brush>("TextColor", null); } set { Set("TextColor", null, value); } }
    }
}
