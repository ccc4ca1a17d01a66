/*
 * A tooltip view that describes one field: its display name, its data type or XMLA unique name,
 * its description, up to five sample values from a data table, and the original name when metadata
 * renamed the field. SetField or SetXmlaField fills the labels, rebuilds the sample rows and
 * triggers a size change. CalculateSizeToFit measures every label and stores the sizes in fields
 * that SizeChanged then reads to stack the labels inside a container held by a scroll view. In
 * non-scrollable mode the width follows the content up to the theme's maximum tooltip width and
 * the description is clipped. In scrollable mode the width is fixed at that maximum and content
 * scrolls vertically.
 */
using System;
using System.Windows;
using System.Windows.Media;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;

namespace Infragistics
{
    public class RVMetadataFieldTooltipView : CPViewBase, CPPopupViewDelegate
    {
        private CPLabel _nameLabel;
        private CPLabel _dataTypeLabel;
        private CPLabel _descriptionLabel;
        private CPLabel _originalLabel;
        /// <summary>
        /// Parallel lists: entry i of each is one sample row, the row number label and its value
        /// label. Both are null when no rows are shown.
        /// </summary>
        private CPList _rowNumberLabels;
        private CPList _dataLabels;
        /// <summary>
        /// Results of the last measurement; a height of zero is treated by SizeChanged as "not yet
        /// measured".
        /// </summary>
        private double _calculatedHeight;
        private double _calculatedWidth;
        private double _nameLabelWidth;
        private double _nameLabelHeight;
        private double _dataTypeLabelWidth;
        private double _dataTypeLabelHeight;
        private double _descriptionLabelWidth;
        private double _descriptionLabelHeight;
        private double _originalLabelWidth;
        private double _originalLabelHeight;
        private double _dataColumnWidth;
        private double _dataGridHeight;
        private double _rowIndexColumnWidth;
        /// <summary>
        /// Formatting from the field's metadata; GetFormattedValue uses it instead of the table's
        /// own formatting when it suits the column type.
        /// </summary>
        private FormattingSpec _customFormatting;

        private CPScrollView _scrollView;
        private CPViewBase _containerView;
        /// <summary>
        /// Set once in the constructor; chooses between the content-sized, clipped layout and the
        /// fixed-width scrolling layout.
        /// </summary>
        private bool _scrollable;
        private string _popupId;

        public RVMetadataFieldTooltipView(string contextId, bool scrollable)
            : base(contextId)
        {
            _scrollable = scrollable;
            _scrollView = new CPScrollView(contextId);
            _scrollView.PinchGestureEnabled = false;
            AddSubview(_scrollView);
            _containerView = new CPViewBase(contextId);
            _scrollView.AddSubview(_containerView);

            if (_scrollable)
            {
                _scrollView.SetScrollbarsAlwaysVisible(false, true);
            }

            // _containerView has to exist before these calls because CreateLabel adds every label
            // to it.
            _nameLabel = CreateLabel(false, false);
            _dataTypeLabel = CreateLabel(false, true);
            _descriptionLabel = CreateLabel(/*wrapping*/true, false);
            // Non-scrollable tooltips clip the description to three lines;
            // CalculateSizeForDescriptionLabel also caps its height at three name-label heights.
            if (!scrollable)
            {
                _descriptionLabel.SetNumberOfLinesToClipBy(3);
            }
            _originalLabel = CreateLabel(/*wrapping*/false, /*secondary*/true);

            this.SetBackgroundColor(CurrentTheme.TooltipColor.Native);
        }

        /// <summary>
        /// Read by SetXmlaField, so it must be set before that call for the unique name to appear.
        /// </summary>
        public bool ShowAdvancedInfo { get; set; }
        public string PopupId
        {
            get { return _popupId; }
            // The matching popup manager's background is set to the tooltip color so the popup
            // frame matches this view's background. The cast assumes a local popup manager is
            // registered under the id.
            set
            {
                _popupId = value;
                ((CPLocalPopupManager)CPPopupManager.Manager(ContextId).GetPopupManagerById(value)).OverrideBackgroundColor = CurrentTheme.TooltipColor;
            }
        }

        private CPLabel CreateLabel(bool wrapping, bool secondary)
        {
            // Text color is the tooltip foreground with its alpha changed to 0.85 for primary
            // labels or 0.55 for secondary ones.
            Color backgroundColor = CurrentTheme.TooltipColor.Foreground.Native;

            CPLabel label = new CPLabel(ContextId);
            label.SetTextClipping(true);
            if (wrapping)
            {
                label.SetTextWrapping(true);
            }
            label.SetTextColor(ColorUtility.ConvertToNative(ColorUtility.TransitionAlpha(ColorUtility.ConvertToInt(backgroundColor), secondary ? .55 : .85)));
            label.SetFont((float)(secondary ? CurrentTheme.FontSizeSecondary : CurrentTheme.FontSizeBody), CurrentTheme.RegularFont);
            _containerView.AddSubview(label);
            return label;
        }

        public void SetField(Field field, IDataTable dataTable)
        {
            // Must be set before UpdateDataLabels, which formats the sample values through
            // _customFormatting.
            _customFormatting = field.Metadata == null ? null : field.Metadata.Formatting;
            UpdateDataLabels(dataTable, field.FieldName);
            _nameLabel.SetText(RVCatalogMetadataUtils.GetFieldDisplayName(field));
            // This label uses the metadata-aware name, for example "Currency", while the original
            // line below uses the plain data type name.
            _dataTypeLabel.SetText(RVCatalogMetadataUtils.GetLocalizedNameForDataType(field.FieldType, field.Formatting, field.Metadata));
            _descriptionLabel.SetText(field.Metadata == null ? null : field.Metadata.Description);

            // A blank FieldLabel falls back to FieldName as the original name.
            String originalFieldName = CPStringUtility.IsBlank(field.FieldLabel) ? field.FieldName : field.FieldLabel;
            string dataType = RVCatalogMetadataUtils.GetLocalizedNameForDataType(field.FieldType);

            // The localized template has "%1" for the original name and "%2" for its data type.
            String localizedOriginal = NativeStringUtility.Replace(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.OriginalWithDataType), "%1", originalFieldName);
            localizedOriginal = NativeStringUtility.Replace(localizedOriginal, "%2", dataType);
            _originalLabel.SetText(localizedOriginal);
            // The original line is hidden when metadata did not change the displayed name.
            _originalLabel.IsHidden = CPStringUtility.AreStringsEqual(RVCatalogMetadataUtils.GetFieldDisplayName(field), originalFieldName);
            // Labels and rows have changed, so the layout has to be recomputed.
            TriggerSizeChanged();
        }

        public void SetXmlaField(IRPEditorXMLAFieldWrapper xmlaField)
        {
            _customFormatting = xmlaField.Metadata == null ? null : xmlaField.Metadata.Formatting;
            // A null table makes GetFieldIndex return -1, so this only removes any old sample
            // rows.
            UpdateDataLabels(null, null);
            _nameLabel.SetText(RVCatalogMetadataUtils.GetXmlaFieldDisplayName(xmlaField));
            _descriptionLabel.SetText(xmlaField.Description);
            // The unique name is shown only for dimension and measure wrappers with advanced info
            // on; otherwise the type line is hidden and takes no height in CalculateSizeToFit.
            if (ShowAdvancedInfo && DisplaysUniqueName(xmlaField))
            {
                _dataTypeLabel.SetText(xmlaField.UniqueName);
                _dataTypeLabel.IsHidden = false;
            }
            else
            {
                _dataTypeLabel.IsHidden = true;
            }

            String originalCaption = xmlaField.Caption;
            // This template uses "%@" for the caption and has no data type part.
            String localizedOriginal = NativeStringUtility.Replace(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.OriginalWithoutDataType), "%@", originalCaption);
            _originalLabel.SetText(localizedOriginal);
            _originalLabel.IsHidden = CPStringUtility.AreStringsEqual(RVCatalogMetadataUtils.GetXmlaFieldDisplayName(xmlaField), originalCaption);
            TriggerSizeChanged();
        }

        private static bool DisplaysUniqueName(IRPEditorXMLAFieldWrapper xmlaField)
        {
            return xmlaField is RPEditorXMLADimensionFieldWrapper || xmlaField is RPEditorXMLAMeasureFieldWrapper;
        }

        /// <summary>
        /// Old row labels are removed from the container first, so repeated calls do not stack
        /// rows. The method returns with both lists null when the table is null or has no column of
        /// that name.
        /// </summary>
        private void UpdateDataLabels(IDataTable table, string fieldName)
        {
            if (_dataLabels != null)
            {
                int nLabels = _dataLabels.Count;
                for (var index = 0; index < nLabels; index++)
                {
                    _containerView.RemoveSubview((CPLabel)_dataLabels[index]);
                    _containerView.RemoveSubview((CPLabel)_rowNumberLabels[index]);
                }

                _dataLabels = null;
                _rowNumberLabels = null;
            }

            int dataEntryIndex = GetFieldIndex(table, fieldName);
            if (dataEntryIndex < 0)
            {
                return;
            }

            _dataLabels = new CPList();
            _rowNumberLabels = new CPList();
            TableColumn column = table.GetColumn(dataEntryIndex);

            // At most five rows are shown: a 12-row table gives rows 1 to 5, and a 3-row table
            // gives 3.
            int nItems = Math.Min(/*maxDataRows:*/5, table.RowCount);
            Color textColor = ColorUtility.ConvertToNative(ColorUtility.TransitionAlpha(ColorUtility.ConvertToInt(CurrentTheme.TooltipColor.Foreground.Native), .85));
            bool isFirstRow = true;
            for (var index = 0; index < nItems; index++)
            {
                string value = GetFormattedValue(table, index, dataEntryIndex, column.Type);
                // The flag turns false at the first non-blank value, so the "..." row is added
                // only when at least one shown value has text. When every shown value is blank, no
                // ellipsis row is added.
                if (isFirstRow && !CPStringUtility.IsBlank(value))
                {
                    isFirstRow = false;
                }
                // The row number text reads like "1 | " and is 1-based.
                AddDataRow((index + 1) + " | ", value, column.Type, textColor);
            }

            if (!isFirstRow)
            {
                // The ellipsis row has a blank value and String type, so it is left-aligned.
                AddDataRow("...", " ", DashboardDataType.String, textColor);
            }
        }

        private string GetFormattedValue(IDataTable table, int row, int col, DashboardDataType dataType)
        {
            // Falls back to the table's own formatting when there is no metadata formatting or its
            // type does not suit the column, for example date formatting on a Double column.
            if (_customFormatting == null || !IsCompatibleFormatting(_customFormatting, dataType))
            {
                return table.GetFormattedValue(row, col);
            }

            if (dataType == DashboardDataType.Double)
            {
                double dblVal = NativeDataLayerUtility.ToDouble(table.GetValue(row, col));
                // NaN, for example from a value that is missing or not numeric, is shown as an
                // empty cell.
                if (double.IsNaN(dblVal))
                {
                    return "";
                }

                return BaseVisualization.GetFormattedNumberValue(dblVal, (NumberFormattingSpec)_customFormatting);
            }

            if (DashboardModelUtils.IsDateBasedDataType(dataType))
            {
                string fmt = ((DateFormattingSpec)_customFormatting).DateFormat;
                object value = table.GetValue(row, col);
                // Date columns whose value is not a DateTime, or whose format is null, use the
                // table's formatting.
                if (value is DateTime && fmt != null)
                {
                    return RPEditorFormattingSupport.GetStringForUTCDate((DateTime)value, fmt);
                }
            }

            return table.GetFormattedValue(row, col);
        }

        /// <summary>
        /// Double columns accept number formatting and date-based columns accept date formatting;
        /// every other type is incompatible.
        /// </summary>
        private static bool IsCompatibleFormatting(FormattingSpec spec, DashboardDataType dataType)
        {
            if (dataType == DashboardDataType.Double)
            {
                return spec is NumberFormattingSpec;
            }

            return DashboardModelUtils.IsDateBasedDataType(dataType) && spec is DateFormattingSpec;
        }

        private void AddDataRow(string rowNumberText, string dataText, DashboardDataType type, Color textColor)
        {
            CPLabel rowNumberLabel = CreateDataLabel(rowNumberText, DashboardDataType.String, textColor);
            CPLabel dataLabel = CreateDataLabel(dataText, type, textColor);
            _rowNumberLabels.Add(rowNumberLabel);
            _dataLabels.Add(dataLabel);
            _containerView.AddSubview(rowNumberLabel);
            _containerView.AddSubview(dataLabel);
        }

        private CPLabel CreateDataLabel(string text, DashboardDataType type, Color textColor)
        {
            CPLabel label = new CPLabel(ContextId);
            label.SetText(text);
            // Numbers are right-aligned so their digits line up; everything else, including row
            // numbers, is left-aligned.
            label.SetTextAlignment(type == DashboardDataType.Double ? TextAlignment.Right : TextAlignment.Left);
            label.SetTextColor(textColor);
            label.SetFont((float)CurrentTheme.FontSizeBody, CurrentTheme.RegularFont);
            label.SetTextClipping(true);
            return label;
        }

        /// <summary>
        /// Returns the first column whose name matches exactly, or -1 for a null table or no match.
        /// </summary>
        private static int GetFieldIndex(IDataTable table, string fieldName)
        {
            if (table == null)
            {
                return -1;
            }

            int nColumns = table.ColumnCount;
            for (var index = 0; index < nColumns; index++)
            {
                if (fieldName == table.GetColumn(index).Name)
                {
                    return index;
                }
            }

            return -1;
        }

        /// <summary>
        /// Scrollable tooltips are measured on demand by GetCalculatedHeight and SizeChanged
        /// instead.
        /// </summary>
        public override void CalculateSizeToFit()
        {
            if (!_scrollable)
            {
                CalculateSizeToFit(0); // Width is 0 because it will be set to a max anyways.
            }
        }

        /// <summary>
        /// Height is the sum of the padded sections in layout order. Example with padding 10: a
        /// 20-high name, no type line, a 30-high description and 50 of data rows gives 10 + 20 +
        /// (10 + 30) + (10 + 50) + 10 = 140, before any original line.
        /// </summary>
        private void CalculateSizeToFit(double w)
        {
            double padding = CurrentTheme.Padding10;
            double dataPadding = CurrentTheme.Padding5;
            double maxWidth = w;
            if (!_scrollable)
            {
                maxWidth = CurrentTheme.MaxTooltipWidth;
            }
            double h = padding;

            h += CalculateSizeForNameLabel(maxWidth);
            if (!_dataTypeLabel.IsHidden)
            {
                h += CalculateSizeForDataTypeLabel();
            }
            h += CalculateSizeForDescriptionLabel(padding, _nameLabelHeight, maxWidth);
            h += CalculateSizeForDataRows(padding, dataPadding, maxWidth);
            if (!_originalLabel.IsHidden)
            {
                h += padding + CalculateSizeForOriginalLabel(maxWidth);
            }
            h += padding;
            _calculatedHeight = h;

            // Width is the widest section plus padding on both sides; the data table's width is
            // its row number column, gap and value column together.
            if (!_scrollable)
            {
                double dataTableWidth = _rowIndexColumnWidth + dataPadding + _dataColumnWidth;
                double maxDataWidth = Math.Max(_originalLabelWidth, Math.Max(dataTableWidth, Math.Max(_dataTypeLabelWidth, Math.Max(_nameLabelWidth, _descriptionLabelWidth))));
                _calculatedWidth = maxDataWidth + padding * 2;
            }
        }

        // If not scrollable, height and width are computed together in this function.
        private double CalculateSizeForOriginalLabel(double maxWidth)
        {
            _originalLabel.CalculateSizeToFit();
            _originalLabelWidth = _originalLabel.GetCalculatedWidth();
            if (_originalLabelWidth > maxWidth)
            {
                _originalLabel.CalculateSizeToFit(maxWidth);
                _originalLabelWidth = _originalLabel.GetCalculatedWidth();
            }
            _originalLabelHeight = _originalLabel.GetCalculatedHeight();
            return _originalLabelHeight;
        }

        // If not scrollable, height and width are computed together in this function.
        private double CalculateSizeForNameLabel(double maxWidth)
        {
            _nameLabel.CalculateSizeToFit();
            _nameLabelWidth = _nameLabel.GetCalculatedWidth();
            if (_nameLabelWidth > maxWidth)
            {
                _nameLabel.CalculateSizeToFit(maxWidth);
                _nameLabelWidth = _nameLabel.GetCalculatedWidth();
            }
            _nameLabelHeight = _nameLabel.GetCalculatedHeight();
            return _nameLabelHeight;
        }

        /// <summary>
        /// The type line is measured without a width limit and never wraps.
        /// </summary>
        private double CalculateSizeForDataTypeLabel()
        {
            _dataTypeLabel.CalculateSizeToFit();
            _dataTypeLabelWidth = _dataTypeLabel.GetCalculatedWidth();
            _dataTypeLabelHeight = _dataTypeLabel.GetCalculatedHeight();
            return _dataTypeLabelHeight;
        }

        private double CalculateSizeForDescriptionLabel(double padding, double nameLabelHeight, double maxWidth)
        {
            _descriptionLabelWidth = 0;
            _descriptionLabelHeight = 0;
            if (!CPStringUtility.IsBlank(_descriptionLabel.GetText()))
            {
                if (_scrollable)
                {
                    _descriptionLabel.CalculateSizeToFit(maxWidth);
                }
                else
                {
                    // Caps the height at three name-label heights, matching the three-line clip
                    // set in the constructor.
                    _descriptionLabel.CalculateSizeToFit(maxWidth, nameLabelHeight * 3);
                }
                _descriptionLabelWidth = _descriptionLabel.GetCalculatedWidth();
                _descriptionLabelHeight = _descriptionLabel.GetCalculatedHeight();
                return padding + _descriptionLabelHeight;
            }
            return 0;
        }

        private double CalculateSizeForDataRows(double padding, double dataPadding, double maxWidth)
        {
            _dataColumnWidth = 0;
            _dataGridHeight = 0;

            if (_dataLabels != null && _dataLabels.Count > 0)
            {
                // Every row number label is given the width of the first one, "1 | ".
                CPLabel rowNumberFirstItem = (CPLabel)_rowNumberLabels[0];
                rowNumberFirstItem.CalculateSizeToFit();
                _rowIndexColumnWidth = rowNumberFirstItem.GetCalculatedWidth();

                // Example: maxWidth 300, padding 10, dataPadding 5 and a 20-wide row number column
                // give 300 - 20 - 5 - 20 = 255 for value labels; wider values are measured again
                // at 255.
                double preferredDataWidth = maxWidth - padding * 2 - dataPadding - _rowIndexColumnWidth;
                int nItems = _dataLabels.Count;
                for (var index = 0; index < nItems; index++)
                {
                    CPLabel dataLabel = (CPLabel)_dataLabels[index];
                    dataLabel.CalculateSizeToFit();
                    double w = dataLabel.GetCalculatedWidth();
                    if (w > preferredDataWidth)
                    {
                        dataLabel.CalculateSizeToFit(preferredDataWidth);
                        w = dataLabel.GetCalculatedWidth();
                    }
                    double h = dataLabel.GetCalculatedHeight();

                    _dataColumnWidth = Math.Max(_dataColumnWidth, w);
                    _dataGridHeight += h;
                }

                return padding + _dataGridHeight;
            }
            return 0;
        }

        /// <summary>
        /// Scrollable tooltips always report the theme's maximum width, whatever their content.
        /// </summary>
        public override double GetCalculatedWidth()
        {
            if (!_scrollable)
            {
                return _calculatedWidth;
            }
            return CurrentTheme.MaxTooltipWidth;
        }

        /// <summary>
        /// Measures again on every call so the height reflects the latest SetField or SetXmlaField.
        /// </summary>
        public override double GetCalculatedHeight()
        {
            CalculateSizeToFit(this.GetCalculatedWidth());
            return _calculatedHeight;
        }

        /// <summary>
        /// Uses the sizes stored by the last measurement. When nothing has been measured yet, it
        /// measures using the width it was given.
        /// </summary>
        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);
            if (_calculatedHeight == 0)
            {
                CalculateSizeToFit(w);
            }

            double maxHeight = 0;
            double padding = CurrentTheme.Padding10;
            // Sections are stacked top to bottom in the same order as in CalculateSizeToFit, each
            // spanning the view width minus padding on both sides.
            this._containerView.MeasureView(this._nameLabel, padding, padding, w - padding * 2, _nameLabelHeight);
            double top = padding + _nameLabelHeight;

            this._containerView.MeasureView(this._dataTypeLabel, padding, top, w - padding * 2, _dataTypeLabelHeight);
            top += _dataTypeLabelHeight + padding;

            if (_descriptionLabelHeight > 0)
            {
                this._containerView.MeasureView(this._descriptionLabel, padding, top, w - padding * 2, _descriptionLabelHeight);
                top += _descriptionLabelHeight + padding;
            }

            top = MeasureDataLabels(padding, top);
            this._containerView.MeasureView(this._originalLabel, padding, top, w - padding * 2, _originalLabelHeight);
            // The scroll content is at least the view's height, so short content does not scroll
            // while taller content does.
            maxHeight = top + _originalLabelHeight;

            // Make the scroll view fill this view
            this.MeasureView(_scrollView, 0, 0, w, h);
            _scrollView.SetContentSize(w, Math.Max(h, maxHeight));
        }

        /// <summary>
        /// Each row takes the height of its value label, so a wrapped value pushes later rows down.
        /// Padding is added after the grid only when there are rows, and the new top is returned.
        /// </summary>
        private double MeasureDataLabels(double padding, double top)
        {
            if (_dataLabels != null && _dataLabels.Count > 0)
            {
                double dataPadding = CurrentTheme.Padding5;
                int nItems = _dataLabels.Count;
                for (var index = 0; index < nItems; index++)
                {
                    CPLabel rowNumberLabel = (CPLabel)_rowNumberLabels[index];
                    CPLabel label = (CPLabel)_dataLabels[index];
                    this._containerView.MeasureView(rowNumberLabel, padding, top, _rowIndexColumnWidth, label.GetCalculatedHeight());
                    this._containerView.MeasureView(label, padding + _rowIndexColumnWidth + dataPadding, top, _dataColumnWidth, label.GetCalculatedHeight());
                    top += label.GetCalculatedHeight();
                }
                top += padding;
            }
            return top;
        }

        /// <summary>
        /// The popup delegate callbacks need no action for this view.
        /// </summary>
        public void PopupFinishedShowing()
        {
            // No-op
        }

        public void PopupClosing()
        {
            // No-op
        }

        public void CleanupAfterPopupCloses()
        {
            // No-op
        }
    }
}
