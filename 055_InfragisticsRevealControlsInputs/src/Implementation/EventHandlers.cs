using System.Runtime.CompilerServices;
using System.Windows;

namespace Infragistics.Reveal.Controls.Inputs.Implementation
{
    /// <summary>
    /// Model event handler for click events of buttons in button groups.
    /// </summary>
    [XamWidget, UwpWidget, WpfWidget, BlazorIgnore]
    internal delegate void ButtonClickEventHandler(object sender, ButtonClickEventArgs args);


    /// <summary>
    /// Model event handler for selection events of button groups.
    /// </summary>
    [XamWidget, WpfWidget, UwpWidget, BlazorIgnore]
    internal delegate void ButtonGroupSelectionChangedEventHandler(object sender, ButtonGroupSelectionChangedEventArgs args);
    /// <summary>
    /// Internal counterpart of the public CheckboxChangeEventHandler; both must keep the same
    /// signature.
    /// </summary>
    [XamWidget, UwpWidget, WpfWidget, BlazorIgnore]
    internal delegate void CheckboxChangeEventHandler(object sender, CheckboxChangeEventArgs args);

    /// <summary>
    /// Event used to notify members that the input's value changed.
    /// </summary>
    /// <param name="sender"></param>
    /// <param name="args"></param>
    [UwpWidget, XamWidget, WpfWidget]
    internal delegate void InputChangeEventHandler(object sender, InputChangeEventArgs args);

    /// <summary>
    /// Unlike the other delegates here, it carries no platform attributes and has no public
    /// counterpart.
    /// </summary>
    internal delegate void IconClickedEventHandler(object sender, IconClickedEventArgs args);
}
