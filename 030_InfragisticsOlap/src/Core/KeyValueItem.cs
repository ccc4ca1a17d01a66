/*
 * Mutable pair of a string key and a string value.
 */
using Infragistics.Olap.Core.Data;
namespace Infragistics.Olap.Core
{
    internal class KeyValueItem
    {
        public string Key
        {
            get;
            set;
        }

        public string Value
        {
            get;
            set;
        }
    }
}
