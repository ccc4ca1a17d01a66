/*
 * Tags how an editor settings entry is displayed, ranging from strings, colors and switches to
 * inputs, selectors, credentials and messages. Members take implicit values in order from zero, so
 * inserting one in the middle renumbers every member after it.
 */
namespace Infragistics
{
    public enum RPEditorSettingsDisplayValueType
    {
        String,
        Color,
        SmallColor,
        NativeColor,
        Icon,
        Bool,
        Spacer,
        MinMax,
        Numeric,
        Radial,
        Band,
        Shape,
        Switch,
        Linking, // gets created by the editor
        DataSourceMetaData,
        Content,
        TextInput,
        TextInputPassword,
        RichTextInput,
        Label,
        Action,
        Button,
        NumericWithSelection,
        TitleInput,
        Credential,
        Select,
        KeyValue,
        SelectKeyValue,
        IntSlider,
        Message,
        EmptyState,
        ExtendedSwitch,
        StringWithShift
    }

}
