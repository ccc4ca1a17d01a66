using System.Collections.Generic;
using System.Linq;
using System.Windows;

#if !DVLEGACY
namespace Infragistics.Reveal.Controls.Charts
{
    /// <summary>
    /// Dictionary keyed by series index.
    /// </summary>
    /// <typeparam name="TValue">The type of the stored values.</typeparam>
    class DataLegendIndexDictionary<TValue> : Dictionary<int, TValue>
    {
        public void Populate(int index, TValue item)
        {
            if (ContainsKey(index))
            {
                this[index] = item;
            }
            else
            {
                Add(index, item);
            }
        }

        internal TValue[] ToArray(List<int> seriesIndexes)
        {
            var result = new List<TValue>();
            foreach (var idx in seriesIndexes)
            {
                result.Add(this[idx]);
            }

            return result.ToArray();
        }
    }
}

#endif
