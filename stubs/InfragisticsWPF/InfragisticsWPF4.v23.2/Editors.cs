// Compile-only stand-in for the outside WPF editors (Infragistics.Controls.Editors: XamPropertyGrid with its
// filter conditions and property items, XamSyntaxEditor, XamNumericSlider): the members
// the parts' XAML and code set or call. WPF does not run under Mono.
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.IO;
using System.Windows.Controls;
using Infragistics.Windows.Controls;

namespace Infragistics.Controls.Editors
{
    public class XamPropertyGrid : Control
    {
        public object SelectedObject { get; set; }
        public ICondition ItemFilters { get; set; }
        public bool IsCategorized { get; set; }
        public event EventHandler<PropertyItemEventArgs> PropertyItemValueChanged;
    }

    public class PropertyItemEventArgs : EventArgs
    {
        public PropertyGridPropertyItem PropertyItem { get; set; }
    }

    public class PropertyGridPropertyItem
    {
        public PropertyGridPropertyItem(object owner, string propertyName, string category, Type propertyType, bool isReadOnly, bool isExpandable)
        {
            PropertyName = propertyName;
        }

        public string PropertyName { get; }
        public object Value { get; set; }
    }

    public class PropertyGenerationOptions
    {
    }

    public class TypeDescriptorPropertyGenerator
    {
        public virtual List<PropertyGridPropertyItem> GenerateProperties(object forObject, PropertyGenerationOptions generationOptions, PropertyGridPropertyItem forPropertyItem) => new List<PropertyGridPropertyItem>();
    }

    public class PropertyGridConditionGroup : Collection<ICondition>, ICondition
    {
        public LogicalOperator LogicalOperator { get; set; }
    }

    public class PropertyGridComparisonCondition : ComparisonCondition
    {
        public PropertyGridComparisonCondition(ComparisonOperator comparisonOperator, object value) : base(comparisonOperator, value) { }
    }

    public class XamSyntaxEditor : Control
    {
        public TextDocument Document { get; set; } = new TextDocument();
    }

    public class TextDocument
    {
        public void InitializeText(string text) { }
        public void Save(Stream stream) { }
    }

    public class XamNumericSlider : Control
    {
        public double MinValue { get; set; }
        public double MaxValue { get; set; }
        public double Value { get; set; }
    }
}
