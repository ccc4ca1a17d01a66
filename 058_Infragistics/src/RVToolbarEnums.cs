using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.Reveal.Framework.Messages;
using Reveal.Sdk;
namespace Infragistics
{
    /// <summary>
    /// Enumeration of action types.
    /// </summary>
    public enum RVToolActionType
    {
        /// <summary>
        /// Unknown action type.
        /// </summary>
        Unknown,
        /// <summary>
        /// Header of a group.
        /// </summary>
        GroupHeader,
        /// <summary>
        /// Checkbox action.
        /// </summary>
        Checkbox,
        /// <summary>
        /// Button with icon.
        /// </summary>
        IconButton,
        /// <summary>
        /// Label that is used to represent a text input action.
        /// </summary>
        Label,
        /// <summary>
        /// Editor for number.
        /// </summary>
        NumberInput,
        /// <summary>
        /// Radio.
        /// </summary>
        Radio,
        /// <summary>
        /// Separator.
        /// </summary>
        Separator,
        /// <summary>
        /// Menu that is triggered by clicking an icon.
        /// </summary>
        IconMenu,
        /// <summary>
        /// Button.
        /// </summary>
        Button,
        /// <summary>
        /// Sub panel.
        /// </summary>
        SubPanel
    }

    /// <summary>
    /// Enumeration of toolbars' orientation.
    /// </summary>
    public enum RVToolbarOrientation
    {
        /// <summary>
        /// Vertical toolbar.
        /// </summary>
        Vertical,
        /// <summary>
        /// Horizontal toolbar.
        /// </summary>
        Horizontal
    }

    /// <summary>
    /// Raised is first, so a default-initialized field of this type holds Raised.
    /// </summary>
    public enum RVToolActionButtonDisplayType
    {
        Raised,
        Flat,
        Outlined
    }

    /// <summary>
    /// The trailing comma after Collapsed is allowed by C# and adds no member; only two states
    /// exist.
    /// </summary>
    public enum RVVisibility
    {
        Visible,
        Collapsed,
    }

    /// <summary>
    /// Each member names which aspect of a command changed, so a listener can tell a visibility,
    /// disabled-state or value update apart.
    /// </summary>
    public enum RVToolCommandStateType
    {
        VisibilityChanged,
        IsDisabledChanged,
        ValueChanged
    }
}
