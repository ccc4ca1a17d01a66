/*
 * Color index codes packed into one integer. The low byte picks a system color (0 to 19) or a
 * pseudo index (0xF0 to 0xF7). Bits 8 to 11 pick one modification, bits 12 to 15 hold the Invert,
 * Invert128 and Gray flags, and bits 16 to 23 carry a parameter byte, each field read through its
 * mask member.
 */
namespace Infragistics.Reveal.Documents.Core
{
    internal enum EscherSysIndex
    {
        SystemColorButtonFace = 0,
        SystemColorWindowText = 1,
        SystemColorMenu = 2,
        SystemColorHighlight = 3,
        SystemColorHighlightText = 4,
        SystemColorCaptionText = 5,
        SystemColorActiveCaption = 6,
        SystemColorButtonHighlight = 7,     // 3D highlight color
        SystemColorButtonShadow = 8,     // 3D shadow color
        SystemColorButtonText = 9,
        SystemColorGrayText = 10,
        SystemColorInactiveCaption = 11,
        SystemColorInactiveCaptionText = 12,
        SystemColorInfoBackground = 13,
        SystemColorInfoText = 14,
        SystemColorMenuText = 15,
        SystemColorScrollbar = 16,  // background area of scroll bar
        SystemColorWindow = 17,
        SystemColorWindowFrame = 18,
        SystemColor3DLight = 19,
        SystemColorMax = 20,

        // pseudo indices
        FillColor = 0xf0,  // fill color
        LineOrFillColor = 0XF1,
        LineColor = 0XF2,
        ShadowColor = 0XF3,
        This = 0xf4,  // "this"
        FillBackColor = 0XF5,
        LineBackColor = 0XF6,
        FillThenLine = 0XF7,

        // masks for the indices above
        IndexMask = 0x00ff,   // 8 bits
        /// <summary>
        /// ProcessMask spans both modification nibbles and the parameter byte.
        /// </summary>
        ProcessMask = 0x00ffff00, // 16 bits
        /// <summary>
        /// Darken through BlackWhite are the values 1 to 6 within this nibble, so test them by
        /// equality after masking, not as bit flags; Add at 0x300 would otherwise match both Darken
        /// and Lighten.
        /// </summary>
        ModificationMask = 0x00000f00, // 4 bits
        ModFlagMask = 0x0000f000, // 4 bits

        // flags for processing index
        Darken = 0x00000100,
        Lighten = 0x00000200,
        Add = 0x00000300,
        Subtract = 0x00000400,
        ReverseSubtract = 0x00000500,
        BlackWhite = 0x00000600,
        Invert = 0x00002000,
        Invert128 = 0x00004000,
        Gray = 0x00008000,

        // parameters for shading
        BParamMask = 0x00ff0000,
        /// <summary>
        /// This is a shift count, not a mask. For example, 0x00400103 gives index 3, Darken, and a
        /// parameter of (value &amp; BParamMask) &gt;&gt; 16 = 0x40.
        /// </summary>
        BParamShift = 16,
    }

}
