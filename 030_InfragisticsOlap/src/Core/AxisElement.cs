/*
 * Pairs a name with a list of member name strings, both set once in the constructor.
 */
using System.Collections.Generic;
using Infragistics.Olap.Core.Data;
namespace Infragistics.Olap.Core
{
    internal class AxisElement
    {
        public AxisElement(string name, IList<string> memberNames)
        {
            Name = name;
            // The caller's list is kept by reference, not copied.
            MemberNames = memberNames;
        }

        public string Name
        {
            get;
            private set;
        }

        public IList<string> MemberNames
        {
            get;
            private set;
        }
    }
}
