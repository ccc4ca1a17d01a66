/*
 * Lays out a parameters grid: section 0 is a description cell, section 2 is a single preview
 * button, and rows in other sections are parameter editors built from RPEditorSettingsInfo data.
 * The preview section adds to the section count only when a preview callback was given. Cells are
 * reused by identifier, and every row uses the theme's large hit size. Subclasses supply the
 * description and preview texts.
 */
using System;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.Reveal.UI.Presentation.MenuModel.ContentEditor.Parameters;

namespace Infragistics
{
    public abstract class RPParametersDSH : MetadataBrowserBaseDSH
    {
        private ExecutionBlock _parameterChanged;
        protected ExecutionBlock _previewDataClicked;
        protected RPMetadataItemCell _previewDataButton;

        public abstract String GetPreviewText();

        public abstract String GetDescriptionText();

        public RPParametersDSH(MetadataItem metadataItem, CPGridViewColumnDefinition columnDefinition, ExecutionBlock parameterChanged, ExecutionBlock previewDataClicked)
            : base(columnDefinition, metadataItem, null, null, null, null)
        {
            _parameterChanged = parameterChanged;
            _previewDataClicked = previewDataClicked;
        }

        public override Double HeightForRowInSection(Int32 r, Int32 s)
        {
             return this.CurrentTheme.LargeHitSize;
        }

        public override CPGridViewCellBase GetCell(CPGridView gridView, CPCellPath path)
        {
            // The description text is set only when a new cell is created, so a reused "desc" cell
            // keeps its earlier text.
            if (path.SectionIndex == 0)
            {
                CPGridViewItemCell descriptionCell = (CPGridViewItemCell)gridView.DequeueReusableCellWithIdentifier("desc");
                if (descriptionCell == null)
                {
                    descriptionCell = new CPGridViewItemCell(this.ContextId, RPEditorSettingsBaseCell.DefaultItemSizingGuide, "desc");
                    descriptionCell.TextLabel.SetText(GetDescriptionText());
                    descriptionCell.SetTextWrapping(true);
                }
                return descriptionCell;
            }
            else if (path.SectionIndex == 2)
            {
                _previewDataButton = (RPMetadataItemCell)gridView.DequeueReusableCellWithIdentifier("previewData");
                if (_previewDataButton == null)
                {
                    _previewDataButton = new RPMetadataItemCell(this.ContextId, "previewData", null);
                    // Items in the RPSqlMetadataBrowserViewController.ProcsGroupId group get the
                    // script icon, and all other items get the table icon.
                    if (_metadataItem.GroupId == RPSqlMetadataBrowserViewController.ProcsGroupId)
                    {
                        _previewDataButton.SetIcon(EMContentIcons.Icons().GetDataScriptIcon());
                    }
                    else
                    {
                        _previewDataButton.SetIcon(EMContentIcons.Icons().GetDataTableIcon());
                    }
                    _previewDataButton.TextLabel.SetText(GetPreviewText());
                    _previewDataButton.AddClickHandler(new PointExecutionBlock((x, y) =>
                    {
                        _previewDataClicked.Invoke();
                    }));                   
                }
                return _previewDataButton;
            }
            else
            {
                return GetParameterCell(gridView, path);
            }
        }



        /// <summary>
        /// Picks the cell kind from the row's DisplayType: String gives "string", Numeric gives
        /// "number", and any other type gives "textInput". A dequeued cell with that identifier is
        /// reused, or else a new one is created. The row info is assigned in both cases, so a
        /// reused cell shows the current row.
        /// </summary>
        protected CPGridViewCellBase GetParameterCell(CPGridView gridView, CPCellPath path)
        {
            RPEditorSettingsInfo info = (RPEditorSettingsInfo)ResolveDataObjectForRow(path);
            String cellIdentifier = "textInput";
            if (info.DisplayType == RPEditorSettingsDisplayValueType.String)
            {
                cellIdentifier = "string";
            }            
            else if (info.DisplayType == RPEditorSettingsDisplayValueType.Numeric)
            {
                cellIdentifier = "number";
            }

            CPGridViewCellBase cell = gridView.DequeueReusableCellWithIdentifier(cellIdentifier);
            if (cell == null)
            {
                if (cellIdentifier.Equals("textInput"))
                {                    
                    cell = new RPEditorSettingsTextInputCell(this.ContextId, cellIdentifier);                    
                }
                else if (cellIdentifier.Equals("string"))
                {
                    cell = new RPEditorSettingsStringCell(this.ContextId, cellIdentifier);
                }
                else if (cellIdentifier.Equals("number"))
                {
                    cell = new RPEditorSettingsNumericCell(this.ContextId, cellIdentifier);
                }
            }

            cell.Data = info;

            return cell;
        }

        public override Boolean DisplayHeaderForSection(CPGridView gridView, Int32 section)
        {
            // Only the preview section shows a header.
            return section == 2;
        }

        private void ParameterChanged(PropertyDescriptor parameter, Object value)
        {
            if (value == null || value is String && ((String)value).Length == 0)
            {
                _metadataItem.DataSourceItem.Parameters.RemoveKey(parameter.Name);
            }
            else if (parameter.Type == PropertyDescriptorType.Int)
            {
                Int32 val = NativeStringUtility.ConvertToInt((String)value, -1);
                _metadataItem.DataSourceItem.Parameters.SetIntValue(parameter.Name, val);
            }
            else if (parameter.Type == PropertyDescriptorType.Numeric)
            {
                Double val = NativeStringUtility.ConvertToDouble((String)value);
                _metadataItem.DataSourceItem.Parameters.SetDoubleValue(parameter.Name, val);
            }
            else
            {
                _metadataItem.DataSourceItem.Parameters.SetObjectValue(parameter.Name, value);
            }
            _parameterChanged.Invoke();
        }


        public override MetadataBrowserCellBase GetMetadataBrowserCell()
        {
            return null;
        }

        /// <summary>
        /// For example, if the base returns 2, a preview callback makes 3 sections, with section 2
        /// as the preview; without a callback the count stays 2.
        /// </summary>
        public override Int32 GetNumberOfSectionsInGrid()
        {
            return (this._previewDataClicked != null ? 1 : 0) + base.GetNumberOfSectionsInGrid(); 
        }

        /// <summary>
        /// Section 2 always has exactly one row, the preview button.
        /// </summary>
        public override Int32 GetNumberOfRowsInSection(Int32 section)
        {
            if (section == 2)
            {
                return 1;
            }
            return base.GetNumberOfRowsInSection(section);
        }

        /// <summary>
        /// Headers take the theme's main background color.
        /// </summary>
        public override CPGridViewCellBase GetSectionHeaderCell(CPGridView gridView, Int32 section)
        {
            var cell = base.GetSectionHeaderCell(gridView, section);
            cell.SetBackgroundColor(this.CurrentTheme.MainBackgroundColor.Native);
            return cell;
        }
    }
}
