/*
 * Models a cube dimension with its type and an optional list of nested levels.
 */
using System;
using System.Collections.Generic;
using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics.Reveal.Core.Mdm
{
    public class Dimension : Attribute
    {
        public Dimension()
        {
        }

        public DashboardXmlaDimensionEnumType DimensionType { get; set; }

        public List<Dimension> HierarchyLevels { get; set; }

        /// <summary>
        /// True only when HierarchyLevels is non-null and holds at least one level; a null list and
        /// an empty list both count as no hierarchy.
        /// </summary>
        public bool HasHierarchy
        {
            get
            {
                return this.HierarchyLevels != null && this.HierarchyLevels.Count > 0;
            }
        }
    }
}
