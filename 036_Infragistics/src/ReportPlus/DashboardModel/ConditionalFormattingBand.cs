using System;
using System.Windows.Media;
using Infragistics.ReportPlus.Common.Media;
using Infragistics.ReportPlus.DashboardModel.Enums;
using System.Collections.Generic;
using Infragistics.ReportPlus.Controls.Model;
using Infragistics.ReportPlus.DashboardModel.NativeWPFControls.KPI;
using Infragistics.ReportPlus.DashboardModel.NativeWPFControls;
using Infragistics.ReportPlus.Common.Collections;
using Infragistics.ReportPlus.Common;
using Infragistics.ReportPlus;
using Infragistics.ReportPlus.DashboardModel.CustomExtensibility;
using Infragistics.ReportPlus.Dashboard;
using Infragistics.ReportPlus.Dashboard.Model;
using Infragistics.ReportPlus.DashboardModel;
using System.Windows.Controls;
using Infragistics.ReportPlus.DashboardModel.NativeWPFControlsDataSourceProvider;
using Infragistics.ReportPlus.DashboardModel.Utilities;
using Infragistics.ReportPlus.DashboardModel.Utilities.Xml;
using Infragistics.ReportPlus.Dashboard.Model.Xml;
using Infragistics.ReportPlus.Common.Media.XamlFormat;
namespace Infragistics.ReportPlus.DashboardModel
{
	public class ConditionalFormattingBand
		: ModelBase
	{
		#region Properties
		/// <summary>
		/// Gets or sets the type of the conditional formatting band - Positional or Percent. The default is Positional.
		/// </summary>
		public BandType Type
		{
			get
			{
				// A missing or unrecognised value falls back to Positional.
				return DashboardEnumConverter.GetEnumFromString<BandType>(base.NonDefaultPropertyValues[TypeProp] as string, BandType.Positional);
			}
			set
			{
				base.NonDefaultPropertyValues[TypeProp] = value.GetUIValue();
			}
		}
		/// <summary>
		/// Gets or sets the color of the conditional formatting band. The default is Green.
		/// </summary>
		public BandColorType Color
		{
			get
			{
				return DashboardEnumConverter.GetEnumFromString<BandColorType>(base.NonDefaultPropertyValues[ColorProperty] as string, BandColorType.Green);
			}
			set
			{
				base.NonDefaultPropertyValues[ColorProperty] = value.GetUIValue();
			}
		}
		/// <summary>
		/// Gets or sets the value of the conditional formatting band.
		/// </summary>
		public double? Value
		{
			get
			{
				// Min and max marker text gives null; any other stored text is parsed in the
				// dashboard model culture and throws if it is not a number.
				if (base.NonDefaultPropertyValues.ContainsKey(ValueProperty))
				{
					string strValue = base.NonDefaultPropertyValues[ValueProperty] as string;
					if (strValue == ConditionalFormattingBand.MinText || strValue == ConditionalFormattingBand.MaxText)
					{
						return null;
					}
					else
					{
						return double.Parse(CultureExtensions.GetDashboardModelCulture().ConvertToCulture(strValue));
					}

				}
				return null;
			}
			set
			{
				// Null removes the entry, so the getter then also returns null.
				if (value == null)
				{
					this.NonDefaultPropertyValues.Remove(ValueProperty);
				}
				else
				{
					// Written in the model culture so the getter can parse it back.
					base.NonDefaultPropertyValues[ValueProperty] = value.GetValueOrDefault().ToString(CultureExtensions.GetDashboardModelCulture().GetFormatInfo());
				}
			}
		}
		/// <summary>
		/// Gets or sets the shape to be drawn instead of the verticl band rectangle
		/// </summary>
		public ShapeType Shape
		{
			get
			{
				// Defaults to Hidden when not set.
				ShapeType shape = DashboardEnumConverter.GetEnumFromString<ShapeType>(base.NonDefaultPropertyValues[ShapeProperty] as string, ShapeType.Hidden);
				return shape;
			}

			set
			{
				base.NonDefaultPropertyValues[ShapeProperty] = value.GetUIValue();
			}
		}
		#endregion //Properties
	}
}
