/*
 * Grid data for the Marketo parameters screen. There is one section whose rows are the entries in
 * Data, each an RPEditorSettingsInfo shown by an editor cell chosen from its display type. Rows
 * are sized by the theme, the header is painted in the main background color, and there is no
 * metadata description cell.
 */
using System;
using Infragistics.ReportPlus.DataLayer.Api;

namespace Infragistics
{
    public class RPMarketoParameterDSH : MetadataBrowserBaseDSH
    {
        /// <summary>
        /// Only the item and the column definition reach the base; every other base argument is
        /// null.
        /// </summary>
        public RPMarketoParameterDSH (MetadataItem metadataItem, CPGridViewColumnDefinition columnDefinition) : base (columnDefinition, metadataItem, null, null, null, null) 
        {
        }

        public override double HeightForRowInSection (int r, int s)
        {
            // Every row uses the theme's large hit size, whatever its row or section.
            return this.CurrentTheme.LargeHitSize;
        }
    
        public override int GetNumberOfRowsInSection (int section)
        {
            return this.Data.Count;
        }

        public override int GetNumberOfSectionsInGrid ()
        {
            return 1;
        }

        public override CPGridViewCellBase GetCell (CPGridView gridView, CPCellPath path)
        {
            return this.GetParameterCell (gridView, path);
        }

        protected CPGridViewCellBase GetParameterCell (CPGridView gridView, CPCellPath path)
        {
            RPEditorSettingsInfo prop = (RPEditorSettingsInfo)this.ResolveDataObjectForRow (path);
            // String maps to "string", Numeric to "number" and any other type to "textInput"; the
            // identifier both selects a reusable cell and decides which class to create.
            string identifier = "textInput";
            if (prop.DisplayType == RPEditorSettingsDisplayValueType.String) {
                identifier = "string";
            } else if (prop.DisplayType == RPEditorSettingsDisplayValueType.Numeric) {
                identifier = "number";
            }

            // A free dequeued cell with the same identifier is reused, and a new one is built only
            // when none is free; the property is then assigned in either case.
            CPGridViewCellBase cell = gridView.DequeueReusableCellWithIdentifier (identifier);
            if (cell == null) {
                if (identifier.Equals ("textInput")) {
                    cell = new RPEditorSettingsTextInputCell (this.ContextId, identifier);
                } else if (identifier.Equals ("string")) {
                    cell = new RPEditorSettingsStringCell (this.ContextId, identifier);
                } else if (identifier.Equals ("number")) {
                    cell = new RPEditorSettingsNumericCell (this.ContextId, identifier);
                }
            }
            cell.Data = prop;
            return cell;
        }

        public override MetadataBrowserCellBase GetMetadataBrowserCell ()
        {
            // Returns null, so this grid shows no description cell.
            return null;
        }

        public override CPGridViewCellBase GetSectionHeaderCell (CPGridView gridView, int section)
        {
            CPGridViewCellBase cell = base.GetSectionHeaderCell (gridView, section);
            cell.SetBackgroundColor(this.CurrentTheme.MainBackgroundColor.Native);
            return cell;
        }

        public string GetDescriptionText ()
        {
            return NativeEMLocalizeUtil.Localize (EMLocalizationKeys.MarketoParametersMessage);
        }
    }
}
