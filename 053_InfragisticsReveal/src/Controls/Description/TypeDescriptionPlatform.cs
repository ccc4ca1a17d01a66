/*
 * Two enums used in type descriptions: one names target platforms, the other names well-known
 * kinds of types, from numbers, brushes and collections to method, event, data and template
 * references.
 */
using System;


namespace Infragistics.Reveal.Controls.Description
{

    
    

	[DontObfuscate]
    internal enum TypeDescriptionPlatform
    {
        WPF,
            JQuery,
            React,
            Angular,
            WebComponents,
        XamarinForms,
        XamarinAndroid,
            XamariniOS,
            WindowsForms,
            UWP,
        WinUI,
        /// <summary>
        /// Unknown is not the last member here: its value is 11 and Blazor's is 12, so new members
        /// go at the end to keep existing values.
        /// </summary>
        Unknown,
            Blazor
    }

    [DontObfuscate]
    internal enum TypeDescriptionWellKnownType {
        Void,
        Number,
        String,
        Date,
        Brush,
        Color,
        BrushCollection,
        Boolean,
        ExportedType,
        Collection,
        Array,
        Point,
        Size,
        IList,
        Rect,
        DataTemplate,
        ColorCollection,
        Unknown,
        MethodRef,
        EventRef,
        DataRef,
        TimeSpan,
            TemplateRef,
            DoubleCollection
    }
}
