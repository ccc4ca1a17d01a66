/*
 * Decides whether a conditional format needs x14 extension output. Data bars go by their
 * SerializeAsX14 flag, and custom icon sets are x14-only. Any other condition is x14-only just
 * when it references another sheet.
 */
using Infragistics.Reveal.Documents.Excel.ConditionalFormatting;

namespace Infragistics.Reveal.Documents.Excel.Serialization.Excel2007
{
    internal static class ConditionBaseExtensions
    {
        public static X14Serialization X14SerializationType(this ConditionBase instance)

        {
            // The cast is tried only when the type reports DataBar, so a mismatch leaves dbcf
            // null.
            DataBarConditionalFormat dbcf = instance.ConditionType == FormatConditionType.DataBar ? instance as DataBarConditionalFormat : null;

            {
                if (dbcf != null)
                {
                    if (!dbcf.SerializeAsX14)
                       
                        return X14Serialization.None;
                    
                    // A data bar marked for x14 is written both ways rather than x14-only.
                    return X14Serialization.Both;
                }
            }
            IconSetConditionalFormat isscf = instance.ConditionType == FormatConditionType.IconSets ? instance as IconSetConditionalFormat : null;

            {

                if (isscf != null && isscf.IsCustom)
                    return X14Serialization.X14Only;
            }

            if (!instance.HasCrossSheetReference)

                return X14Serialization.None;

            return X14Serialization.X14Only;
        }

        public static bool HasX14Content(ConditionBase condition)
        {
            // Any result other than None counts as x14 content.
            X14Serialization x14SerializationType = X14SerializationType(condition);

            return x14SerializationType != X14Serialization.None;
        }


    }
}
