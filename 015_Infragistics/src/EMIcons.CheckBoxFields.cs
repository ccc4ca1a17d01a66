/*
 * Builds vector icons from path parts and caches each one in _iconsByKey under a string key, so
 * that later calls can reuse the stored icon instead of rebuilding it. Each getter first asks
 * CheckForIcon for its key. Only when that returns null does it build a CPList of PathIconPart
 * entries, wrap them in a PathIcon and store it. The getters that take theme colors recolor parts
 * after the cache lookup, on every call, so the returned icon carries the colors passed to the
 * latest call.
 */
namespace Infragistics
{
    /// <summary>
    /// Every getter follows the same lookup, build and store sequence. The key passed to
    /// CheckForIcon must match the key used when storing, or the icon is rebuilt on every call.
    /// </summary>
    public class EMIcons : PathIconsBase
    {
        public PathIcon GetAIIcon()
        {
            PathIcon aiIcon = this.CheckForIcon("AI");

            if (aiIcon == null)
            {
                // Three parts built with false and only a color and a path, unlike the stroked
                // parts further down, which also pass a cap and a join.
                CPList parts = new CPList();
                parts.Add(new PathIconPart(-9860865, false, "M20.3442 14.5854C16.3167 16.3946 15.072 17.8613 13.5361 22.6066C11.9996 17.8613 10.7548 16.3946 6.72742 14.5854C10.7548 12.7763 11.9996 11.3096 13.5354 6.56427C15.0713 11.3089 16.3167 12.7756 20.3442 14.5854Z"));
                parts.Add(new PathIconPart(-6828545, false, "M22.2534 6.55173C20.8014 7.204 20.3526 7.73308 19.7988 9.44349C19.2449 7.73308 18.7961 7.204 17.3441 6.55173C18.7961 5.89947 19.2449 5.37039 19.7988 3.65997C20.3526 5.37039 20.8014 5.89947 22.2534 6.55173Z"));
                parts.Add(new PathIconPart(-37266, false, "M9.72742 6.55173C7.44189 7.57843 6.73545 8.41121 5.86371 11.1035C4.99198 8.41121 4.28554 7.57843 2 6.55173C4.28554 5.52504 4.99198 4.69226 5.86371 2C6.73545 4.69226 7.44189 5.52504 9.72742 6.55173Z"));
                aiIcon = new PathIcon(0, 24, parts);

                // Storing the icon lets the next call find it through CheckForIcon and skip this
                // whole block.
                this._iconsByKey["AI"] = aiIcon;
            }

            return aiIcon;
        }

        public PathIcon GetCompletedOnIcon()
        {
            PathIcon completedOnIcon = this.CheckForIcon("CompletedOn");

            if (completedOnIcon == null)
            {
                CPList parts = new CPList();
                // All five parts use the same color value and the overload with true plus round
                // caps and joins.
                parts.Add(new PathIconPart(-13684943, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M7.67419 4V5.5"));
                parts.Add(new PathIconPart(-13684943, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M16.387 4V5.5"));
                parts.Add(new PathIconPart(-13684943, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M5.93333 5.8064H18.0667C18.5821 5.8064 19 6.25411 19 6.8064V10.3064H5V6.8064C5 6.25411 5.41787 5.8064 5.93333 5.8064Z"));
                parts.Add(new PathIconPart(-13684943, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M19 9.8064V19.1118C19 19.6641 18.5821 20.1118 18.0667 20.1118H5.93333C5.41787 20.1118 5 19.6641 5 19.1118V9.8064V9.8064"));
                parts.Add(new PathIconPart(-13684943, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M9 14.9872L11.674 17.6611L16.5287 12.8064"));
                completedOnIcon = new PathIcon(0, 24, parts);

                this._iconsByKey["CompletedOn"] = completedOnIcon;
            }

            return completedOnIcon;
        }

        public PathIcon GetCheckBoxFieldIcon()
        {
            PathIcon checkBoxFieldIcon = this.CheckForIcon("CheckBoxField");

            if (checkBoxFieldIcon == null)
            {
                CPList parts = new CPList();
                // The box part uses a Butt cap, while the check part uses the shorter overload
                // with false and no cap or join.
                parts.Add(new PathIconPart(0, true, CPStrokeCap.Butt, CPStrokeJoin.Round, "M6 4H18C19.1046 4 20 4.89543 20 6V18C20 19.1046 19.1046 20 18 20H6C4.89543 20 4 19.1046 4 18V6C4 4.89543 4.89543 4 6 4Z"));
                parts.Add(new PathIconPart(0, false, "M15.5469 8.77776C15.9375 8.38723 16.5706 8.38723 16.9611 8.77776C17.3517 9.16828 17.3517 9.80145 16.9611 10.192L11.9364 15.2167C11.5459 15.6072 10.9128 15.6072 10.5222 15.2167L7.29289 11.9873C6.90237 11.5968 6.90237 10.9636 7.29289 10.5731C7.68342 10.1826 8.31658 10.1826 8.70711 10.5731L11.2293 13.0953L15.5469 8.77776Z"));
                checkBoxFieldIcon = new PathIcon(0, 24, parts);

                this._iconsByKey["CheckBoxField"] = checkBoxFieldIcon;
            }

            return checkBoxFieldIcon;
        }

        public PathIcon GetCheckBoxFieldCheckedIcon(CPThemeColor checkColor)
        {
            PathIcon checkboxFieldCheckedIcon = this.CheckForIcon("CheckBoxFieldChecked");

            if (checkboxFieldCheckedIcon == null)
            {
                CPList parts = new CPList();
                parts.Add(new PathIconPart(0, false, "M6 4H18C19.1046 4 20 4.89543 20 6V18C20 19.1046 19.1046 20 18 20H6C4.89543 20 4 19.1046 4 18V6C4 4.89543 4.89543 4 6 4Z"));
                // This color is overwritten with checkColor before the method returns, even on the
                // first call, so a caller never sees it.
                parts.Add(new PathIconPart(-14807748, false, "M15.5469 8.77776C15.9375 8.38723 16.5706 8.38723 16.9611 8.77776C17.3517 9.16828 17.3517 9.80145 16.9611 10.192L11.9364 15.2167C11.5459 15.6072 10.9128 15.6072 10.5222 15.2167L7.29289 11.9873C6.90237 11.5968 6.90237 10.9636 7.29289 10.5731C7.68342 10.1826 8.31658 10.1826 8.70711 10.5731L11.2293 13.0953L15.5469 8.77776Z"));
                checkboxFieldCheckedIcon = new PathIcon(0, 24, parts);

                this._iconsByKey["CheckBoxFieldChecked"] = checkboxFieldCheckedIcon;
            }

            ((PathIconPart)checkboxFieldCheckedIcon.Parts[1]).Color = checkColor.Color;

            // Parts[1] is the check added second. Its color is reassigned on cache hits too, so a
            // reused icon shows the current checkColor.
            return checkboxFieldCheckedIcon;
        }

        public PathIcon GetCheckBoxFieldCheckedIcon(CPThemeColor bg, CPThemeColor checkColor)
        {
            // This key differs from the one-color overload because this overload also repaints
            // Parts[0]. If the two shared one icon, the box color set here would persist in icons
            // returned by the one-color overload, which never resets Parts[0].
            PathIcon checkboxFieldCheckedIcon = this.CheckForIcon("CheckBoxFieldCheckedColored");

            if (checkboxFieldCheckedIcon == null)
            {
                CPList parts = new CPList();
                parts.Add(new PathIconPart(0, false, "M6 4H18C19.1046 4 20 4.89543 20 6V18C20 19.1046 19.1046 20 18 20H6C4.89543 20 4 19.1046 4 18V6C4 4.89543 4.89543 4 6 4Z"));
                parts.Add(new PathIconPart(-14807748, false, "M15.5469 8.77776C15.9375 8.38723 16.5706 8.38723 16.9611 8.77776C17.3517 9.16828 17.3517 9.80145 16.9611 10.192L11.9364 15.2167C11.5459 15.6072 10.9128 15.6072 10.5222 15.2167L7.29289 11.9873C6.90237 11.5968 6.90237 10.9636 7.29289 10.5731C7.68342 10.1826 8.31658 10.1826 8.70711 10.5731L11.2293 13.0953L15.5469 8.77776Z"));
                checkboxFieldCheckedIcon = new PathIcon(0, 24, parts);

                this._iconsByKey["CheckBoxFieldCheckedColored"] = checkboxFieldCheckedIcon;
            }

            ((PathIconPart)checkboxFieldCheckedIcon.Parts[0]).Color = bg.Color;
            ((PathIconPart)checkboxFieldCheckedIcon.Parts[1]).Color = checkColor.Color;

            // Parts[0] is the box and Parts[1] is the check, matching the order they were added.
            // Reordering the Add calls would swap which color lands on which shape.
            return checkboxFieldCheckedIcon;
        }

        public PathIcon GetCheckBoxFieldUnCheckedIcon()
        {
            PathIcon checkboxFieldUnCheckedIcon = this.CheckForIcon("CheckBoxFieldUnChecked");

            if (checkboxFieldUnCheckedIcon == null)
            {
                CPList parts = new CPList();
                parts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M6 4H18C19.1046 4 20 4.89543 20 6V18C20 19.1046 19.1046 20 18 20H6C4.89543 20 4 19.1046 4 18V6C4 4.89543 4.89543 4 6 4Z"));
                checkboxFieldUnCheckedIcon = new PathIcon(0, 24, parts);

                this._iconsByKey["CheckBoxFieldUnChecked"] = checkboxFieldUnCheckedIcon;
            }

            // This keeps the color given at construction and never changes it, unlike the overload
            // that takes a color.
            return checkboxFieldUnCheckedIcon;
        }

        public PathIcon GetCheckBoxFieldUnCheckedIcon(CPThemeColor color)
        {
            // This uses a separate key from the parameterless overload, so recoloring here leaves
            // that icon's box color untouched.
            PathIcon checkboxFieldUnCheckedIcon = this.CheckForIcon("CheckBoxFieldUnCheckedColored");

            if (checkboxFieldUnCheckedIcon == null)
            {
                CPList parts = new CPList();
                parts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M6 4H18C19.1046 4 20 4.89543 20 6V18C20 19.1046 19.1046 20 18 20H6C4.89543 20 4 19.1046 4 18V6C4 4.89543 4.89543 4 6 4Z"));
                checkboxFieldUnCheckedIcon = new PathIcon(0, 24, parts);

                this._iconsByKey["CheckBoxFieldUnCheckedColored"] = checkboxFieldUnCheckedIcon;
            }

            ((PathIconPart)checkboxFieldUnCheckedIcon.Parts[0]).Color = color.Color;

            // Parts[0] is recolored on every call, so two callers passing different colors get the
            // color of whichever call ran last.
            return checkboxFieldUnCheckedIcon;
        }

        public PathIcon GetColorPickerIcon()
        {
            PathIcon colorPickerIcon = this.CheckForIcon("ColorPicker");

            if (colorPickerIcon == null)
            {
                CPList parts = new CPList();
                parts.Add(new PathIconPart(0, false, "R0.75, 0.455078, 24, 24, 4, 0"));
                // Unlike the other getters, which pass 24, this one builds its PathIcon with 25.
                colorPickerIcon = new PathIcon(0, 25, parts);

                this._iconsByKey["ColorPicker"] = colorPickerIcon;
            }

            return colorPickerIcon;
        }

        public PathIcon GetCallIcon()
        {
            PathIcon callIcon = this.CheckForIcon("Call");

            if (callIcon == null)
            {
                CPList parts = new CPList();
                // This is a single stroked part with round caps and joins.
                parts.Add(new PathIconPart(0, true, CPStrokeCap.Round, CPStrokeJoin.Round, "M10.1828 8.60264C10.7125 8.07302 10.7125 7.21489 10.1828 6.68527L8.36507 4.86749C7.83544 4.33787 6.97731 4.33787 6.44865 4.86749L5.07239 6.2428C1.58146 9.73468 14.2666 22.4189 17.7575 18.9279L19.1328 17.5526C19.6615 17.023 19.6615 16.1649 19.1328 15.6353L17.3151 13.8175C16.7864 13.2888 15.9273 13.2888 15.3977 13.8175L14.2264 14.9888C13.4975 15.7186 8.30856 10.4769 9.01058 9.77395L10.1828 8.60264Z"));
                callIcon = new PathIcon(0, 24, parts);

                this._iconsByKey["Call"] = callIcon;
            }

            return callIcon;
        }

    }
}
