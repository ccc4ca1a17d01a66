namespace Infragistics.Reveal.Controls.Theming.Implementation
{
	/// <summary>
	/// Defines possible values to specify theme of the control.
	/// </summary>
	[Swift.Widget]
	[Xam.Widget]
	[Dart.Widget]
	[Uwp.Widget]
	[Wf.Widget]
	[HybridJava.Widget]
	[Java.DontHide]
    public enum BaseControlTheme
    {
        /// <summary>
        /// Default theme that application has selected.
        /// </summary>
        [SwiftClientName("defaultTheme")]
        [DartClientName("defaultTheme")]
        Default,

        /// <summary>
        /// Denali Light
        /// </summary>
        DenaliLight,

        /// <summary>
        /// Material Light
        /// </summary>
        MaterialLight,

        /// <summary>
        /// Slingshot Light
        /// </summary>
        SlingshotLight,

        /// <summary>
        /// Slingshot Dark
        /// </summary>
        SlingshotDark,

        /// <summary>
        /// Reveal Light
        /// </summary>
        RevealLight,

        /// <summary>
        /// Reveal Dark
        /// </summary>
        RevealDark
	}
}
