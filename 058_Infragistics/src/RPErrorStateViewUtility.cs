/*
 * Defines integer codes for the error-state kinds: hidden, label type and button type.
 */
namespace Infragistics
{
    public class RPErrorStateViewUtility
    {
        public static readonly int ERROR_STATE_HIDDEN = 0;
        public static readonly int ERROR_STATE_LABEL_TYPE = 1;
        public static readonly int ERROR_STATE_BUTTON_TYPE = 2;


    }
}
