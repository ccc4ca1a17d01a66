using System.Security.Permissions;

/// <summary>
/// All members are constants, copied into code that uses them at compile time. AssemblyName is
/// built from AssemblyProduct, giving "Infragistics4.Win.UltraWinCalcManager.v23.2.FormulaBuilder".
/// </summary>
internal class AssemblyRef
{
    // BaseResourceName
    public const string BaseResourceName = "Infragistics.Win.UltraWinCalcManager.FormulaBuilder.strings";

    // AssemblyPrefix
    private const string AssemblyPrefix = "Infragistics4";

    // AssemblyName
    internal const string AssemblyName = AssemblyProduct + ".v23.2" + ".FormulaBuilder";

    // AssemblyProduct
    internal const string AssemblyProduct = "Infragistics4.Win" + ".UltraWinCalcManager";

    // AssemblyDescriptionBase
    internal const string AssemblyDescriptionBase = "Infragistics UltraCalcManager component designer library";

    // Configuration
    internal const string Configuration = "Release";
}
