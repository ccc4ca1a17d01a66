/*
 * Groups a list of measures under a name and caption, and exposes the name as its unique name.
 */
using System.Collections.Generic;
using Infragistics.Olap.Core.Data;

namespace Infragistics.Olap.Core
{
    internal class MeasureList:ICoreOlapElement
    {
        #region Properties
        public string Name
        {
            get;
            set;
        }

        public string Caption
        {
            get;
            set;
        }

        /// <summary>
        /// Reading or writing UniqueName goes to Name, so the two never differ.
        /// </summary>
        string ICoreOlapElement.UniqueName
        {
            get { return Name; }
            set { Name= value; }
        }


        public IList<Measure> Measures
        {
            get;
            set;
        }

        #endregion Properties
    }
}
