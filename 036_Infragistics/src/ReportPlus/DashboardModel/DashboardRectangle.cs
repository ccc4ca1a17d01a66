using Infragistics.ReportPlus.Common.Collections;
using Infragistics.ReportPlus.Common.Media;
using Infragistics.ReportPlus.Dashboard.Model.Xml;
using Infragistics.ReportPlus.Controls.Model.Xml;
using Infragistics.ReportPlus.Dashboard.Model;
using Infragistics.ReportPlus.DashboardModel.Utilities;
using Infragistics.ReportPlus.DashboardModel.Utilities.Xml;
namespace Infragistics.ReportPlus.DashboardModel
{
    /// <summary>
    /// Dimensions with point type.
    /// </summary>
    public class DashboardRectangle
        : ModelBase
    {

        /// <summary>
        /// Gets a X type value represents the desired X dimension.
        /// </summary>
        public double X
        {
            get
            {
                // Each coordinate defaults to 0 and is rounded by the layout rule when read, so a
                // read may differ from the value set.
                return ModelUtility.RoundLayoutParameter(this.NonDefaultPropertyValues.SafeGet(XProp) as double? ?? 0d);
            }
            set
            {
                this.Set(XProp, value);
            }
        }

        /// <summary>
        /// Gets a T type value represents the desired Y dimension.
        /// </summary>
        public double Y
        {
            get
            {
                return ModelUtility.RoundLayoutParameter(this.NonDefaultPropertyValues.SafeGet(YProp) as double? ?? 0d);
            }
            set
            {
               this.Set(YProp, value);
            }
        }

        /// <summary>
        /// Gets a T type value represents the desired X dimension - width bound.
        /// </summary>
        public double Width
        {
            get
            {
                return ModelUtility.RoundLayoutParameter(this.NonDefaultPropertyValues.SafeGet(WidthProp) as double? ?? 0d);
            }
            set
            {
                this.Set(WidthProp, value);
            }
        }

        /// <summary>
        /// Gets a T type value represents the desired Y dimension - height bound.
        /// </summary>
        public double Height
        {
            get
            {
                return ModelUtility.RoundLayoutParameter(this.NonDefaultPropertyValues.SafeGet(HeightProp) as double? ?? 0d);
            }
            set
            {
                this.Set(HeightProp, value);
            }
        }
    };
}
