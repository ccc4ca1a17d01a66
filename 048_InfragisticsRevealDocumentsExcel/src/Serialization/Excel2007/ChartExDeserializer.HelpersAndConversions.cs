/*
 * Copies values from chart-ex XML elements onto element objects found through a part manager, and
 * turns deserialized binning and series layout elements into the workbook's chart model objects.
 * Each static Load method finds its target object with Get, reads the current element's text
 * through GetString, and stores it. So the object must be findable before that element is read.
 * GetDouble and GetUint parse the current element text with invariant culture.
 * ToCategoryAxisBinning and ToBoxAndWhiskerSettings start from default values and replace each one
 * only when the matching child element or value is present.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using Infragistics.Reveal.Documents.Excel.Charts;
using ChartEx = Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ChartEx;

namespace Infragistics.Reveal.Documents.Excel.Serialization.Excel2007
{
	internal partial class ChartExDeserializer
	{
		#region Serializable Properties

		/// <summary>
		/// Stores the current element's text as the first-page header; when Get yields no
		/// header/footer object it returns without reading the text.
		/// </summary>
		public static void LoadFirstHeader(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager)
		{
			var pm = partManager as Excel2007.XLSX.PartManagers.ObjectModelChartExPartManager;

			var headerFooter = Get<ChartEx.CT_HeaderFooter>(pm);

			if (headerFooter == null)
				return;

			string firstHeader = GetString(pm);

			headerFooter.FirstHeader = firstHeader;
		}

		/// <summary>
		/// Same flow as LoadFirstHeader, but the text becomes the first-page footer.
		/// </summary>
		public static void LoadFirstFooter(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager)
		{
			var pm = partManager as Excel2007.XLSX.PartManagers.ObjectModelChartExPartManager;

			var headerFooter = Get<ChartEx.CT_HeaderFooter>(pm);

			if (headerFooter == null)
				return;

			string firstFooter = GetString(pm);

			headerFooter.FirstFooter = firstFooter;
		}

		/// <summary>
		/// Appends a new, empty extension to the list found by Get; this method does not read the
		/// element's own content.
		/// </summary>
		public static void LoadExt(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager)
		{
			var pm = partManager as Excel2007.XLSX.PartManagers.ObjectModelChartExPartManager;

			var lst = Get<Serialization.XLSX.CT_ExtensionList>(pm);

			if (lst == null)
				return;

			var ext = new Serialization.XLSX.CT_Extension();

			lst.List.Add(ext);
		}

		#endregion //Serializable Properties

		#region Properties

		public Workbook Workbook
		{
			get;
			private set;
		}

		public string PartName
		{
			get;
			set;
		}

		#endregion //Properties

		#region Private Methods

		/// <summary>
		/// Forwards to SerializationUtils.Get and passes the assert flag on unchanged.
		/// </summary>
		private static T Get<T>(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager, bool assert = true)
		{
			return Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SerializationUtils.Get<T>(partManager, assert);
		}

		/// <summary>
		/// Places the object on top of the part manager's context stack.
		/// </summary>
		private static void Push(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager, object context)
		{
			partManager.ContextStack.Push(context);
		}

		private static double GetDouble(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager, bool assert = true)
		{
			string doubleValue = partManager.XmlReadManager.CurrentElementValue;

			double val;
			// Float plus AllowThousands under invariant culture accepts "1,234.5" as 1234.5 and
			// "1e3" as 1000. When parsing fails, TryParse leaves val at 0, and that 0 is returned.
			if (!Double.TryParse(doubleValue, NumberStyles.Float | NumberStyles.AllowThousands, CultureInfo.InvariantCulture, out val))
			{
			}
			return val;
		}

		private static uint GetUint(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager, bool assert = true)
		{
			string uintValue = partManager.XmlReadManager.CurrentElementValue;
			uint val;
			// NumberStyles.None allows digits only, so "42" parses. " 42", "+42" and "-1" fail,
			// leaving val at 0, which is returned.
			if (!UInt32.TryParse(uintValue, NumberStyles.None, CultureInfo.InvariantCulture, out val))
			{
			}
			return val;
		}

		private static string GetString(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager)
		{
			return partManager.XmlReadManager.CurrentElementValue;
		}

		/// <summary>
		/// Rebuilds the table, keyed by reference name, from the load manager's named references.
		/// Clearing first drops entries from earlier calls. When two references share a name, the
		/// first one kept wins and later ones are skipped.
		/// </summary>
		private static void PopulateNamedReferenceTable(WorkbookLoadManagerExcel2007 loadManager, Dictionary<string, NamedReference> table)
		{
			table.Clear();
			foreach (var info in loadManager.NamedReferenceInfos)
			{
				NamedReference dummy = null;
				if (table.TryGetValue(info.Reference.Name, out dummy))
					continue;

				table.Add(info.Reference.Name, info.Reference);
			}
		}

		#endregion //Private Methods

		#region ChartType analysis

		/// <summary>
		/// Returns true for Pareto and false for every other chart type.
		/// </summary>
		public static bool UsesLineFill(ChartType chartType)
		{
			if (chartType == ChartType.Pareto)
			{
				return true;
			}

			return false;
		}

		#endregion //ChartType analysis 

		#region Axis

		/// <summary>
		/// Returns null for a null element. Otherwise the defaults are no bin width or count,
		/// overflow and underflow off, and intervals closed on the right.
		/// </summary>
		public static CategoryAxisBinning ToCategoryAxisBinning(ChartEx.CT_Binning binning)
		{
			if (binning == null)
				return null;


			double? binWidth = null;
			int? binCount = null;
			bool enableAxisOverflow = false;
			double? axisOverflow = null;
			bool enableAxisUnderflow = false;
			double? axisUnderflow = null;
			var intervalClosedSide = IntervalClosedSide.Right;

			if (binning.BinSize != null)
			{
				binWidth = binning.BinSize;
			}

			if (binning.BinCount != null)
			{
				binCount = (int)(binning.BinCount.Val);
			}

			// An Overflow element alone turns overflow on. For example, an overflow element with
			// no value gives enableAxisOverflow true and axisOverflow null. Underflow follows the
			// same rule below.
			if (binning.Overflow != null)
			{
				enableAxisOverflow = true;
				if (binning.Overflow.Value != null)
				{
					axisOverflow = binning.Overflow.Value.Value;
				}
			}

			if (binning.Underflow != null)
			{
				enableAxisUnderflow = true;
				if (binning.Underflow.Value != null)
				{
					axisUnderflow = binning.Underflow.Value.Value;
				}
			}

			if (binning.IntervalClosed != null)
			{
				// Only the l value switches to Left; any other value keeps the Right default.
				if (binning.IntervalClosed.Value == Serialization.XLSX.DML.ChartEx.ST_IntervalClosedSide.l)
					intervalClosedSide = IntervalClosedSide.Left;
			}

			return new CategoryAxisBinning(binWidth, binCount, enableAxisOverflow, axisOverflow, enableAxisUnderflow, axisUnderflow, intervalClosedSide);
		}

		#endregion //Axis 

		#region layoutPr

		/// <summary>
		/// Returns null for a null element. The defaults are non-outliers hidden, outliers and mean
		/// marker shown, mean line hidden, and inclusive-median quartiles.
		/// </summary>
		public static BoxAndWhiskerSettings ToBoxAndWhiskerSettings(ChartEx.CT_SeriesLayoutProperties layoutPr)
		{
			if (layoutPr == null)
				return null;

			bool showNonoutlierPoints = false;
			bool showOutlierPoints = true;
			bool showMeanMarker = true;
			bool showMeanLine = false;
			QuartileCalculation quartileCalculation = QuartileCalculation.InclusiveMedian;

			if (layoutPr.Visibility != null)
			{
				if (layoutPr.Visibility.Nonoutliers != null)
				{
					showNonoutlierPoints = layoutPr.Visibility.Nonoutliers.Value;
				}
				if (layoutPr.Visibility.Outliers != null)
				{
					showOutlierPoints = layoutPr.Visibility.Outliers.Value;
				}

				if (layoutPr.Visibility.MeanMarker != null)
				{
					showMeanMarker = layoutPr.Visibility.MeanMarker.Value;
				}

				if (layoutPr.Visibility.MeanLine != null)
				{
					showMeanLine = layoutPr.Visibility.MeanLine.Value;
				}
			}

			if (layoutPr.Statistics != null)
			{
				if (layoutPr.Statistics.QuartileMethod != null)
				{
					// Exclusive maps to ExclusiveMedian; any other quartile method gives
					// InclusiveMedian.
					quartileCalculation = layoutPr.Statistics.QuartileMethod.Value == ChartEx.ST_QuartileMethod.exclusive
										  ? QuartileCalculation.ExclusiveMedian
										  : QuartileCalculation.InclusiveMedian;
				}
			}

			return new BoxAndWhiskerSettings(showNonoutlierPoints, showOutlierPoints, showMeanMarker, showMeanLine, quartileCalculation);
		}

		#endregion //layoutPr

		#region Treemap

		/// <summary>
		/// Does nothing when the series has no XValues.
		/// </summary>
		public static void GetTreemapDataPointValues(Series igSeries)
		{
			if (igSeries.XValues != null)
			{
				var xvalueResult = igSeries.XValues.GetXValues();
				var objVals = igSeries.XValues.GetValues();

				foreach (XValue val in xvalueResult.Values)
				{
				}

			}
		}

		#endregion //Treemap
	}
}
