// Stands in for the vendor core's link between a public WPF wrapper and its inner implementation object
// (IWidgetExternalObject/IWidgetInternalObject, WidgetUtilities) and for its dependency-property helper;
// written from the treemap wrappers that call them.
using System;
using System.Windows;

namespace System.Runtime.CompilerServices
{
    internal interface IWidgetExternalObject
    {
        object InternalObject { get; }
    }

    internal interface IWidgetInternalObject
    {
        object ExternalObject { get; }
    }
}

namespace Infragistics.Reveal
{
    using System.Runtime.CompilerServices;

    internal static class WidgetUtilities
    {
        // The public wrapper of an implementation object; other objects pass through as they are.
        public static object ToExternalObject(object internalObject)
        {
            IWidgetInternalObject obj = internalObject as IWidgetInternalObject;
            return obj != null ? obj.ExternalObject : internalObject;
        }

        // The implementation object behind a public wrapper; other objects pass through as they are.
        public static object FromExternalObject(object externalObject)
        {
            IWidgetExternalObject obj = externalObject as IWidgetExternalObject;
            return obj != null ? obj.InternalObject : externalObject;
        }
    }

    internal static class DependencyPropertyUtilities
    {
        public static DependencyProperty Register(string name, Type propertyType, Type ownerType, object defaultValue, PropertyChangedCallback propertyChangedCallback)
        {
            return DependencyProperty.Register(name, propertyType, ownerType, new PropertyMetadata(defaultValue, propertyChangedCallback));
        }
    }
}
