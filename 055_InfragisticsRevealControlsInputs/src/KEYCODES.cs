/*
 * Names key codes using DOM keyCode numbering, for example 13 for Enter, and 229 for keys pressed
 * during IME composition.
 */
using System.Windows;

namespace Infragistics.Reveal.Controls.Inputs
{
    internal enum KEYCODES
    {
        ENTER = 13,
        SPACE = 32,
        ESCAPE = 27,
        LEFT_ARROW = 37,
        UP_ARROW = 38,
        RIGHT_ARROW = 39,
        DOWN_ARROW = 40,
        F2 = 113,
        TAB = 9,

        CTRL = 17,
        C = 0x43,
        Z = 0x5A,
        Y = 0x59,
        X = 0x58,
        BACKSPACE = 8,
        DELETE = 46,
        INPUT_METHOD = 229
    }
}
