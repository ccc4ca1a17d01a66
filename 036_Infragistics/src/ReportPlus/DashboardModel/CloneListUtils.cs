/*
 * Copies a list by passing each element of the original through CloneUtils.CloneObject and
 * appending the cast result to the caller's target list, which is returned; a null original
 * returns null and leaves target untouched.
 */
using System.Collections.Generic;

namespace Infragistics.ReportPlus.DashboardModel
{
    internal class CloneListUtils
    {
        internal static List<T> CloneList<T>(List<T> original, List<T> target) where T : class
        {
            if (original == null) return null;
            int count = original.Count;
            for (int i = 0; i < count; i++)
            {
                var item = original[i];
                target.Add((T)CloneUtils.CloneObject(item));
            }
            return target;
        }
    }
}
