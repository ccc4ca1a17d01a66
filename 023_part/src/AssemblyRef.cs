/*
 * Holds fixed assembly-name and resource-name strings, plus one ResourceCustomizer instance that
 * every caller shares through a static field.
 */
using System;
using System.Reflection;
using System.Resources;
using System.Security;
using System.Runtime.CompilerServices;
using Infragistics.Shared;

#region AssemblyRef class

class AssemblyRef
{
    internal const string BaseResourceName = "Infragistics.Win.AppStyling.RunTime.strings";

    const string AssemblyPrefix = "Infragistics4";
    /// <summary>
    /// Fully qualified assembly name as a string, for places where an assembly must be named by
    /// text rather than referenced directly.
    /// </summary>
    public const string Design = "Infragistics4.Win.v23.2.Design, Version=23.2.20232.131, Culture=neutral, PublicKeyToken=7dd5c3163f2cd0cb";

    internal const string AssemblyName = "Infragistics4.Win.AppStylistSupport.v23.2";
    internal const string AssemblyProduct = "Infragistics4.Win.AppStylistSupport";
    
    internal const string AssemblyDescriptionBase = "Infragistics AppStylistSupport Control class library";

    internal const string Configuration = "Release";
    internal const string ProductTitleSuffix = "";
}

class ResourceCustomizerLocator
{
    /// <summary>
    /// Being static readonly, this is created once during type initialization and the same instance
    /// is seen by all callers; it cannot be reassigned.
    /// </summary>
    internal static readonly ResourceCustomizer Customizer = new ResourceCustomizer();
}
#endregion //AssemblyRef class
