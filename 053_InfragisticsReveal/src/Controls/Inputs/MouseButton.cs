namespace Infragistics.Reveal.Controls.Inputs
{
    /// <summary>
    /// Defines possible mouse button values.
    /// </summary>
	[Xam.Widget]
	[Uwp.Widget]
	[Wf.Widget]
	[Swift.Widget]
	[HybridJava.Widget]
    [Java.DontHide]
    public enum MouseButton
    {
        /// <summary>
        /// Left mouse button.
        /// </summary>
        Left,
        /// <summary>
        /// Middle mouse button.
        /// </summary>
        Middle,
        /// <summary>
        /// Right mouse button.
        /// </summary>
        Right,
        /// <summary>
        /// Any other mouse button.
        /// </summary>
        Unkown
    };
}
