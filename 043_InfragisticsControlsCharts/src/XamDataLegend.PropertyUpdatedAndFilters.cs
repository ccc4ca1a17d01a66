/*
 * Reacts to changes on the data legend's own properties and to notifications from the chart it is
 * attached to. OnPropertyChanged sends each change through PropertyUpdatedOverride, which rebuilds
 * the derived state for that property before queuing a refresh. That state covers the series and
 * column filter dictionaries, the value and header formatters, the resolved fonts, the cursor
 * position and the attached target. Column filter dictionaries map every accepted name, plus its
 * colon-suffixed and case variants, to the name's position in the input list. Chart notifications
 * either move the actual cursor position or queue a refresh.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Threading;
using Infragistics.Shared;
using System.Windows.Controls;
using System.Windows.Media;
using Infragistics.Collections;
using System.ComponentModel;
using Infragistics.Controls.Charts.Util;
using System.Runtime.CompilerServices;

namespace Infragistics.Controls.Charts
{
	public partial class XamDataLegend : Control, INotifyPropertyChanged, IDataLegend
	{
		#region Members

		/// <summary>
		/// Both start as NaN, the same "not set" marker the code tests on the target cursor
		/// positions.
		/// </summary>
		private double _actualCursorPositionX = double.NaN;
		private double _actualCursorPositionY = double.NaN;
		private DataLegendContent _content = new DataLegendContent();
		private List<DataLegendSeriesContext> _currentSeriesDetails = new List<DataLegendSeriesContext>();
		private Dictionary<int, DataLegendColumn> _currentColumns = new Dictionary<int, DataLegendColumn>();
		private string _headerPreviousText = "";
		#endregion // Members

		#region Methods

		#region internal

		#region PropertyUpdatedOverride

		protected virtual void PropertyUpdatedOverride(string propertyName, object oldValue, object newValue)
		{
			// Each case only recomputes the state for its property; names with no case fall
			// straight through to the refresh at the end.
			switch (propertyName)
			{
				case ShouldUpdateWhenSeriesDataChangesPropertyName:
					// NotifySeriesDataChanged reads this copied flag. The cast throws if newValue
					// is null or not a bool.
					CachedShouldUpdateWhenSeriesDataChanges = (bool)(newValue);
					break;
				case IncludedSeriesPropertyName:
				case ExcludedSeriesPropertyName:
					// Inclusion and exclusion lists are rebuilt together, so a change to either
					// one refreshes both dictionaries.
					UpdateSeriesNameFilters();
					break;
				case IncludedColumnsPropertyName:
				case ExcludedColumnsPropertyName:
					UpdateSeriesColumnFilters();
					break;
				case TargetPropertyName:
					object newObject = newValue;
					object oldObject = oldValue;
					// A value that is not an IDataLegendTarget but is an IWidgetExternalObject is
					// unwrapped to its InternalObject. The old value is unwrapped the same way, so
					// the detach reaches the object that was attached earlier.
					if (!(newValue is IDataLegendTarget) && newValue is IWidgetExternalObject)
					{
						newObject = ((IWidgetExternalObject)newValue).InternalObject;
					}
					if (!(oldValue is IDataLegendTarget) && oldValue  is IWidgetExternalObject)
					{
						oldObject = ((IWidgetExternalObject)oldValue).InternalObject;
					}
					// The casts throw InvalidCastException if an unwrapped value is neither null
					// nor an IDataLegendTarget.
					OnTargetChanged((IDataLegendTarget)(oldObject), (IDataLegendTarget)(newObject));
					break;
				case TargetCursorPositionXPropertyName:
					// Only values from 0 to 1 are copied. For example, 0.5 becomes the actual
					// position, while 1.2 or NaN leaves the previous actual position unchanged.
					if (!IsPlotable(TargetCursorPositionX))
					{
						break;
					}
					ActualCursorPositionX = TargetCursorPositionX;
					break;
				case TargetCursorPositionYPropertyName:
					if (!IsPlotable(TargetCursorPositionY))
					{
						break;
					}
					ActualCursorPositionY = TargetCursorPositionY;
					break;
				case ValueFormatStringPropertyName:
				case ValueFormatSpecifiersPropertyName:
					// A formatter is built only when a format string exists; specifiers without a
					// string clear it. Changing either property rebuilds the formatter from the
					// current values of both.
					if (!string.IsNullOrEmpty(ValueFormatString))
					{
						ValueCustomFormatter = new BindingFormatter { FormatString = ValueFormatString, FormatSpecifiers = ValueFormatSpecifiers };
					}
					else ValueCustomFormatter = null;
					break;
				case HeaderFormatStringPropertyName:
				case HeaderFormatSpecifiersPropertyName:
					if (!string.IsNullOrEmpty(HeaderFormatString))
					{
						HeaderCustomFormatter = new BindingFormatter { FormatString = HeaderFormatString, FormatSpecifiers = HeaderFormatSpecifiers };
					}
					else HeaderCustomFormatter = null;
					break;
				case HeaderTextFontFamilyPropertyName:
				case HeaderTextFontSizePropertyName:
				case HeaderTextFontStretchPropertyName:
				case HeaderTextFontWeightPropertyName:
				case HeaderTextFontStylePropertyName:
					// ResolveFont returns null when all five settings equal the view default, so
					// the cached style is non-null only when something differs. If only the size
					// changes from 12 to 14, a FontInfo holding all five current values is stored.
					_HeaderTextStyle = ResolveFont(View.GetDefaultHeaderTextFont(), HeaderTextFontSize, HeaderTextFontFamily, HeaderTextFontWeight, HeaderTextFontStyle, HeaderTextFontStretch);
					break;
				case SummaryTitleTextFontFamilyPropertyName:
				case SummaryTitleTextFontSizePropertyName:
				case SummaryTitleTextFontStretchPropertyName:
				case SummaryTitleTextFontWeightPropertyName:
				case SummaryTitleTextFontStylePropertyName:
					// Summary title, label, value and units styles are all compared against the
					// same default summary font.
					_SummaryTitleTextStyle = ResolveFont(View.GetDefaultSummaryTextFont(), SummaryTitleTextFontSize, SummaryTitleTextFontFamily, SummaryTitleTextFontWeight, SummaryTitleTextFontStyle, SummaryTitleTextFontStretch);
					break;
				case SummaryLabelTextFontFamilyPropertyName:
				case SummaryLabelTextFontSizePropertyName:
				case SummaryLabelTextFontStretchPropertyName:
				case SummaryLabelTextFontWeightPropertyName:
				case SummaryLabelTextFontStylePropertyName:
					_SummaryLabelTextStyle = ResolveFont(View.GetDefaultSummaryTextFont(), SummaryLabelTextFontSize, SummaryLabelTextFontFamily, SummaryLabelTextFontWeight, SummaryLabelTextFontStyle, SummaryLabelTextFontStretch);
					break;
				case SummaryValueTextFontFamilyPropertyName:
				case SummaryValueTextFontSizePropertyName:
				case SummaryValueTextFontStretchPropertyName:
				case SummaryValueTextFontWeightPropertyName:
				case SummaryValueTextFontStylePropertyName:
					_SummaryValueTextStyle = ResolveFont(View.GetDefaultSummaryTextFont(), SummaryValueTextFontSize, SummaryValueTextFontFamily, SummaryValueTextFontWeight, SummaryValueTextFontStyle, SummaryValueTextFontStretch);
					break;
				case SummaryUnitsTextFontFamilyPropertyName:
				case SummaryUnitsTextFontSizePropertyName:
				case SummaryUnitsTextFontStretchPropertyName:
				case SummaryUnitsTextFontWeightPropertyName:
				case SummaryUnitsTextFontStylePropertyName:
					_SummaryUnitsTextStyle = ResolveFont(View.GetDefaultSummaryTextFont(), SummaryUnitsTextFontSize, SummaryUnitsTextFontFamily, SummaryUnitsTextFontWeight, SummaryUnitsTextFontStyle, SummaryUnitsTextFontStretch);
					break;
				case LabelTextFontFamilyPropertyName:
				case LabelTextFontSizePropertyName:
				case LabelTextFontStretchPropertyName:
				case LabelTextFontWeightPropertyName:
				case LabelTextFontStylePropertyName:
					_LabelTextStyle = ResolveFont(View.GetDefaultLabelTextFont(), LabelTextFontSize, LabelTextFontFamily, LabelTextFontWeight, LabelTextFontStyle, LabelTextFontStretch);
					break;
				case ValueTextFontFamilyPropertyName:
				case ValueTextFontSizePropertyName:
				case ValueTextFontStretchPropertyName:
				case ValueTextFontWeightPropertyName:
				case ValueTextFontStylePropertyName:
					_ValueTextStyle = ResolveFont(View.GetDefaultValueTextFont(), ValueTextFontSize, ValueTextFontFamily, ValueTextFontWeight, ValueTextFontStyle, ValueTextFontStretch);
					break;
				case UnitsTextFontFamilyPropertyName:
				case UnitsTextFontSizePropertyName:
				case UnitsTextFontStretchPropertyName:
				case UnitsTextFontWeightPropertyName:
				case UnitsTextFontStylePropertyName:
					_UnitsTextStyle = ResolveFont(View.GetDefaultUnitsTextFont(), UnitsTextFontSize, UnitsTextFontFamily, UnitsTextFontWeight, UnitsTextFontStyle, UnitsTextFontStretch);
					break;
				case TitleTextFontFamilyPropertyName:
				case TitleTextFontSizePropertyName:
				case TitleTextFontStretchPropertyName:
				case TitleTextFontWeightPropertyName:
				case TitleTextFontStylePropertyName:
					_TitleTextStyle = ResolveFont(View.GetDefaultTitleTextFont(), TitleTextFontSize, TitleTextFontFamily, TitleTextFontWeight, TitleTextFontStyle, TitleTextFontStretch);
					break;

			}
			// Reached for every property name, including names that no case handles.
			QueueRefresh();
		}
		#endregion // PropertyUpdatedOverride

		#region ResolveFont

		private FontInfo ResolveFont(FontInfo defaultFont, double size, FontFamily family, FontWeight weight, FontStyle style, FontStretch stretch)
		{   
			// defaultFont must not be null. All five values are compared with ==, so a single
			// difference yields a full FontInfo rather than a partial one.
			if (size == defaultFont.FontSize && style == defaultFont.FontStyle && family == defaultFont.FontFamily && weight == defaultFont.FontWeight && stretch == defaultFont.FontStretch)
			{
				return null;
			}
			return new FontInfo { FontSize = size, FontStyle = style, FontFamily = family, FontWeight = weight, FontStretch = stretch };
		}

		#endregion // ResolveFont

		#region OnPropertyChanged

		private void OnPropertyChanged(string propertyName, object oldValue, object newValue)
		{
			// The override runs before the event is raised, so PropertyChanged handlers already
			// see the rebuilt filters, formatters and fonts.
			this.PropertyUpdatedOverride(propertyName, oldValue, newValue);
			if (null != this.PropertyChanged)
			{
				this.PropertyChanged(this, new PropertyChangedEventArgs(propertyName));
			}
		}

		#endregion // OnPropertyChanged

		#region OnTargetChanged
		private void OnTargetChanged(IDataLegendTarget oldValue, IDataLegendTarget newValue)
		{
			// ActualTarget is set before the detach and attach calls, so those calls run with the
			// new target already in place.
			this.ActualTarget = newValue;
			if (oldValue != null)
			{
				// The old target is detached before the new one attaches.
				oldValue.DetachDataLegend(this);
			}
			if (newValue != null)
			{
				newValue.AttachDataLegend(this);
				// With no explicit target position, each axis is set to -1 when a new target
				// attaches. -1 lies outside the 0 to 1 range that IsPlotable accepts.
				if (double.IsNaN(this.TargetCursorPositionX))
				{
					this.ActualCursorPositionX = -1;
				}
				if (double.IsNaN(this.TargetCursorPositionY))
				{
					this.ActualCursorPositionY = -1;
				}
			}
		}

		#endregion // OnTargetChanged

		#region Series Filters

		#region UpdateSeriesNameFilters

		private void UpdateSeriesNameFilters()
		{
			// A null input list gives a null dictionary, not an empty one.
			_seriesNamesToInclude = this.ValidateFilterItems(this.IncludedSeries);
			_seriesNamesToExclude = this.ValidateFilterItems(this.ExcludedSeries);
		}

		#endregion // UpdateSeriesNameFilters

		#region UpdateSeriesColumnFilters

		private void UpdateSeriesColumnFilters()
		{
			//Create the inclusion and exclusion dictionaries
			_seriesColumnsToInclude = this.ValidateFilterItems(this.IncludedColumns);
			_seriesColumnsToExclude = this.ValidateFilterItems(this.ExcludedColumns);

			if (_seriesColumnsToInclude != null)
			{
				//Add a key with a trailing colon for each entry
				foreach (string initialKey in new List<string>(_seriesColumnsToInclude.Keys))
				{
					// For example, "Value" at index 0 adds "Value:" with the same index 0.
					string prefixedKey = initialKey + ":";
					int keyValue = _seriesColumnsToInclude[initialKey];

					if (!_seriesColumnsToInclude.ContainsKey(prefixedKey))
					{
						_seriesColumnsToInclude.Add(prefixedKey, keyValue);
					}
				}
				
				// Case variants are added after the colon keys, so "Value:" also gains "value:"
				// and "VALUE:".
				this.AddCaseVariations(_seriesColumnsToInclude);
			}
			if (_seriesColumnsToExclude != null)
			{
				
				//Add a key with a trailing colon for each entry
				foreach (string initialKey in new List<string>(_seriesColumnsToExclude.Keys))
				{
					string prefixedKey = initialKey + ":";
					int keyValue = _seriesColumnsToExclude[initialKey];

					if (!_seriesColumnsToExclude.ContainsKey(prefixedKey))
					{
						_seriesColumnsToExclude.Add(prefixedKey, keyValue);
					}
				}
				
				AddCaseVariations(_seriesColumnsToExclude);
			}
		}

		#endregion // UpdateSeriesColumnFilters

		#region AddCaseVariations
		private void AddCaseVariations(Dictionary<string, int> dict)
		{
			//Add lookup entries so that keys match regardless of case:
			// 1) An all lower case version of the key
			// 2) An all upper case version of the key
			// 3) An upper case letter followed by all lower case version of the key
			foreach (string initialKey in new List<string>(dict.Keys))
			{
				int keyValue = dict[initialKey];
				string lower = initialKey.ToLower();
				
				if (!dict.ContainsKey(lower))
				{
					dict.Add(lower, keyValue);
				}
				
				string upper = initialKey.ToUpper();
				if (!dict.ContainsKey(upper))
				{
					dict.Add(upper, keyValue);
				}
				// ValidateFilterItems can store "" when a name is only whitespace, because the
				// name is trimmed after the empty check. This guard keeps Substring from running
				// on that empty key.
				if (initialKey.Length > 0)
				{
					// The first character comes from the upper-case string and the rest from the
					// lower-case string.
					string capitalSnake = upper.Substring(0, 1) + lower.Substring(1);
					if (!dict.ContainsKey(capitalSnake))
					{
						dict.Add(capitalSnake, keyValue);
					}
				}
			}
		}
		#endregion // AddCaseVariations

		#region ValidateFilterItems
		private Dictionary<string, int> ValidateFilterItems(string[] items)
		{
			if (items == null)
			{
				return null;
			}
			Dictionary<string, int> dict = new Dictionary<string, int>();
			for (int i = 0; i < items.Length; i++)
			{
				string name = items[i];
				// Duplicates are detected on the trimmed name. Each stored value is dict.Count, so
				// ["A", " A ", "B"] yields A→0 and B→1.
				if (!string.IsNullOrEmpty(name) && !dict.ContainsKey(name.Trim()))
				{
					dict.Add(name.Trim(), dict.Count);
				}
			}
			return dict;
		}

		#endregion // ValidateFilterItems

		#endregion // Series Filters

		#region IsPlotable

		private bool IsPlotable(double position)
		{
			// Both ends are inclusive, and NaN fails both comparisons, so it is never plotable.
			return position >= 0 && position <= 1;
		}

		#endregion // IsPlotable
		#endregion // internal

		#region Constructor
		/// <summary>
		/// Instantiates an instance of <see cref="XamDataLegend"/>.
		/// </summary>
		public XamDataLegend()
		{
			// By default, series data changes queue a refresh.
			CachedShouldUpdateWhenSeriesDataChanges = true;
			this.DefaultStyleKey = typeof(XamDataLegend);
			// The view is created here because the font cases in PropertyUpdatedOverride call
			// View.
			this.View = CreateView();
		}

		#endregion //Constructor

		#region Public

		#region NotifyCursorPositionChanged

		/// <summary>
		/// This method is called when legend target notify legend about cursor position change.
		/// </summary>
		/// <param name="position">New position value.</param>
		[SuppressWidgetMember]
		public void NotifyCursorPositionChanged(Point position)
		{
			// An explicit target position on either axis takes precedence, and chart cursor
			// notifications are then ignored.
			var isPositionTargeted = !double.IsNaN(TargetCursorPositionX) || !double.IsNaN(TargetCursorPositionY);


			var isPointInBoundsX = !double.IsNaN(position.X) && this.IsPlotable(position.X);
			var isPointInBoundsY = !double.IsNaN(position.Y) && this.IsPlotable(position.Y);

			// Both coordinates must be in range, so the actual position is never updated on only
			// one axis.
			if (!isPositionTargeted && isPointInBoundsX && isPointInBoundsY)
			{
				this.ActualCursorPositionX = position.X;
				this.ActualCursorPositionY = position.Y;
			}
		}

		#endregion // NotifyCursorPositionChanged

		#region NotifySizeChanged
		
		/// <summary>
		/// This method is called when legend target notify legend about size change.
		/// </summary>
		[DontObfuscate]
		public void NotifySizeChanged()
		{
			// Resizing is handed straight to the view.
			this.View.OnContainerResized();
		}

		#endregion // NotifySizeChanged

		#endregion // Public

		#region IDataLegendMethods
		/// <summary>
		/// This is called by chart when there are changes in series properties. 
		/// </summary>
		[SuppressWidgetMember]
		void IDataLegend.NotifyVisualPropertiesChanged(IDataLegendSeries series)
		{
		}

		/// <summary>
		/// This is called when chart is having its data changed.
		/// </summary>
		[SuppressWidgetMember]
		void IDataLegend.NotifySeriesDataChanged()
		{
			// Data changes queue a refresh only when the cached flag is true. Collection changes
			// below always queue one.
			if (CachedShouldUpdateWhenSeriesDataChanges)
			{
				QueueRefresh();
			}
		}

		/// <summary>
		/// This is called when series are added or removed from chart.
		/// </summary>
		[SuppressWidgetMember]
		void IDataLegend.NotifySeriesCollectionChanged()
		{
			QueueRefresh();
		}

		#endregion // IDataLegendMethods

		#endregion // Methods
	}
}
