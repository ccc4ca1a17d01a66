/*
 * Chooses the icon for a field cell. Ordinary fields get the catalog icon for their data type and
 * formatting. Fields whose name carries a fixed-line prefix get a line icon tinted with a theme
 * color. The name comes from the cell's data, which may be a tabular field wrapper or a measure
 * column spec.
 */
using System.Windows.Controls;
using System.Windows.Media;
namespace Infragistics
{
	public class RPEditorFieldIconCell : RPEditorFieldCellBase
	{
		public RPEditorFieldIconCell(string contextId, string id) : base(contextId, id)
		{
		}
		/// <summary>
		/// Returns null for null data or any other type, which sends the caller down the data-type
		/// icon path.
		/// </summary>
		private string GetFieldName(object data)
		{
			if (data == null)
			{
				return null;
			}
			if (data is RPEditorTabularFieldWrapper)
			{
				return ((RPEditorTabularFieldWrapper)data).Name;
			}

			if (data is Infragistics.ReportPlus.DashboardModel.MeasureColumnSpec)
			{
			  return ((Infragistics.ReportPlus.DashboardModel.MeasureColumnSpec)data).Name;
			}

			return null;
		}
		protected override void SetIconForType(Infragistics.ReportPlus.DashboardModel.DashboardDataType type, 
		Infragistics.ReportPlus.DashboardModel.FormattingSpec formatting)
		{
			string name = GetFieldName(base.Data);
			if (name == null || Infragistics.ReportPlus.DashboardModel.FixedLine.ContainsFixedLinePrefix(name) == false)
			{
				SetIcon(RVCatalogMetadataUtils.GetIconForDataTypeWithFormatting(base.ContextId, type, formatting));
			}
			else
			{
				PathIcon icon = null;
				// The prefixes are tested in this order, and the first match decides the icon.
				if (NativeStringUtility.StartsWith(name, Infragistics.ReportPlus.DashboardModel.FixedLine.FIXED_LINE_FIXEDVALUE_PREFIX))
				{
					icon = EMIcons.Icons().GetLineconstantIcon();
				}
				else if (NativeStringUtility.StartsWith(name, Infragistics.ReportPlus.DashboardModel.FixedLine.FIXED_LINE_HIGHEST_PREFIX))
				{
					icon = EMIcons.Icons().GetLinehighIcon();
				}
				else if (NativeStringUtility.StartsWith(name, Infragistics.ReportPlus.DashboardModel.FixedLine.FIXED_LINE_LOWEST_PREFIX))
				{
					icon = EMIcons.Icons().GetLinelowIcon();
				}
				else if (NativeStringUtility.StartsWith(name, Infragistics.ReportPlus.DashboardModel.FixedLine.FIXED_LINE_AVERAGE_PREFIX))
				{
					icon = EMIcons.Icons().GetLineaverageIcon();
				}

				// If none of the four tested prefixes matched, SetIcon is not called and the cell
				// keeps whatever icon it already had.
				if (icon != null)
				{
					icon.Color = base.CurrentTheme.DateTypeColor.Color;
					SetIcon(icon);
				}
			}
		}
	}
}
