/*
 * Shows one join condition of a data-blending editor as a row: a source-field cell, an equals
 * icon, a target-field cell and an optional remove button. Tapping either cell opens a searchable
 * field-picker popup. A pick stores the field, refreshes both cells through UpdateFields and, once
 * both sides are set, passes the row to the fieldChanged block. The remove button passes the row
 * to the rowRemoved block, and whoever holds the row reads SourceField, TargetField and IsValid to
 * build the join.
 */
using Core.NetStandard;
using Infragistics.ReportPlus.DashboardModel;
using System.Collections.Generic;
using System.Runtime.CompilerServices;

namespace Infragistics
{
/** 
 * @csNamespace Infragistics
 */
public class RPBlendingJoinFieldRow : CPViewBase {

    
    private Field _sourceField;
    
    private Field _targetField;
    
    /// <summary>
    /// Source-field choices, filtered in the constructor; target choices are not stored here but
    /// captured by the target cell's tap block.
    /// </summary>
    private List<Field> _sourceFields;
    
    private RPEditorSettingsStringCell _sourceFieldCell;
    
    private RPEditorSettingsStringCell _targetFieldCell;
    
    private RPEditorSettingsInfo _sourceFieldInfo;
    
    private RPEditorSettingsInfo _targetFieldInfo;
    
    private PathIconView _equalsIcon;
    
    /// <summary>
    /// Invoked with this row after a pick, only when both fields are set; may be null.
    /// </summary>
    private ObjectBlock _fieldChanged;
    
    /// <summary>
    /// Invoked with this row by the remove button; when null the button is hidden.
    /// </summary>
    private ObjectBlock _rowRemoved;
    
    private CPIconButton _removeButton;
    
    private AdditionalTable _table;
    
    private readonly IDataClientFactory dataClientFactory;
    
    private string _sizingGuide;
    
    [WeakAttribute]
    private WidgetEditorDelegate _editorDelegate;
    
    /// <summary>
    /// Id of the open picker popup, or null when none is open; set by ShowFieldsPopup and cleared
    /// by CloseFieldPickerPopup.
    /// </summary>
    private string _fieldPickerPopupId;

    public RPBlendingJoinFieldRow(
            IDataClientFactory dataClientFactory,
            string contextId, 
            WidgetEditorDelegate editorDelegate, 
            string sizingGuide, 
            Field sourceField, 
            Field targetField, 
            List<Field> sourceFields, 
            List<Field> targetFields, 
            AdditionalTable table, 
            ObjectBlock fieldChanged, 
            ObjectBlock rowRemoved
    ) : base(contextId) {
        this.dataClientFactory = dataClientFactory;
        _editorDelegate = editorDelegate;
        _sizingGuide = sizingGuide;
        _sourceField = sourceField;
        _targetField = targetField;
        _fieldChanged = fieldChanged;
        _rowRemoved = rowRemoved;
        _table = table;
        _sourceFields = new List<Field>();
        // Keeps a source field unless its TableAlias equals the joined table's Alias, and a null
        // alias is always kept. With a table alias "B", fields aliased "A" or null stay and fields
        // aliased "B" are left out.
        for (int i = 0; i < sourceFields.Count; i++) {
            Field f = (Field)sourceFields[i];
            if (f.TableAlias == null || false == (f.TableAlias.Equals(_table.Alias))) {
                _sourceFields.Add(f);
            }
        }
        string group = "group";
        // The display name falls back to the localized select-a-field text when no field is given.
        // The first block runs on tap: it opens the picker with the widget proxy and the filtered
        // list, and on a pick stores the field, refreshes both cells and calls FieldSelected.
        _sourceFieldInfo = RPEditorSettingsInfo.CreateProperty(_sourceField == null ? NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SelectAField) : RVCatalogMetadataUtils.GetFieldDisplayName(_sourceField), group, RPEditorSettingsDisplayValueType.String, new ObjectBlock((object obj) => {
            RPEditorSettingsInfo data = (RPEditorSettingsInfo)((RPEditorSettingsStringCell)obj).Data;
            this.ShowFieldsPopup(_editorDelegate.GetWidgetProxy(), _sourceField, _sourceFields, _sourceFieldCell, new ObjectBlock((object newField) => {
                _sourceField = (Field)newField;
                this.UpdateFields();
                this.FieldSelected();
            }));
        }), new ObjectBlock((object obj) => {
            RPEditorSettingsInfo info = (RPEditorSettingsInfo)obj;
        }));
        _sourceFieldCell = new RPEditorSettingsStringCell(this.ContextId, "source");
        _sourceFieldCell.Data = _sourceFieldInfo;
        this.AddSubview(_sourceFieldCell);
        _equalsIcon = new PathIconView(this.ContextId);
        _equalsIcon.SetIcon(EMIcons.Icons().GetEqualsIcon());
        this.AddSubview(_equalsIcon);
        // Works like the source cell, except that the picker gets no widget proxy and lists the
        // constructor's targetFields unfiltered.
        _targetFieldInfo = RPEditorSettingsInfo.CreateProperty(_targetField == null ? NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SelectAField) : RVCatalogMetadataUtils.GetFieldDisplayName(_targetField), group, RPEditorSettingsDisplayValueType.String, new ObjectBlock((object obj) => {
            RPEditorSettingsInfo data = (RPEditorSettingsInfo)((RPEditorSettingsStringCell)obj).Data;
            this.ShowFieldsPopup(null, _targetField, targetFields, _targetFieldCell, new ObjectBlock((object newField) => {
                _targetField = (Field)newField;
                this.UpdateFields();
                this.FieldSelected();
            }));
        }), new ObjectBlock((object obj) => {
            RPEditorSettingsInfo info = (RPEditorSettingsInfo)obj;
        }));
        _targetFieldCell = new RPEditorSettingsStringCell(this.ContextId, "target");
        _targetFieldCell.Data = _targetFieldInfo;
        this.AddSubview(_targetFieldCell);
        // The button style comes from the theme's item guide named by sizingGuide.
        _removeButton = new CPIconButton(this.ContextId, this.CurrentTheme.ResolveItemGuide(_sizingGuide).ButtonStyleName, CPIconButtonStyle.Icon);
        _removeButton.SetIcon(EMIcons.Icons().GetCloseIcon());
        _removeButton.IsHidden = _rowRemoved == null;
        _removeButton.AddClickHandler(new PointExecutionBlock((double x, double y) => {
            // Checked again here even though the button is hidden when the block is null.
            if (_rowRemoved != null) {
                _rowRemoved.Invoke(this);
            }
        }));
        UIUtility.SetAccessibilityName(_removeButton, "blendingJoinRemoveButton");
        this.AddSubview(_removeButton);
        // Runs last because it touches both cells and the equals icon, which must exist by now,
        // and it also lays the row out.
        this.UpdateFields();
    }

    
    /// <summary>
    /// Splits the width, left to right, into margin, source cell, padding, equals icon, padding,
    /// target cell, and a remove button flush right. tileWidth gives both cells the same width.
    /// With w 400, button 40, icon 20, margin 10 and padding 3 it is (400-40-20-10)/2-3 = 162,
    /// which puts the icon at x 175, the target cell from 198 to 360 and the button from 360 to
    /// 400.
    /// </summary>
    public override void SizeChanged(double w, double h) {
        base.SizeChanged(w, h);

        double margin = this.CurrentTheme.Padding10;
        double iconSize = _sourceFieldCell.SizingGuide.ButtonGuide.IconSize;
        double padding = this.CurrentTheme.Padding3;
        double removeButtonSize = _removeButton.GetCalculatedHeight();
        double tileWidth = ((w - removeButtonSize - iconSize - margin) / 2d) - padding;
        this.MeasureView(_sourceFieldCell, margin, 0, tileWidth, h, 1);
        // The equals icon is centred vertically and drawn at the theme's rest opacity; the other
        // views use full opacity.
        this.MeasureView(_equalsIcon, tileWidth + padding + margin, (h / 2) - (iconSize / 2), iconSize, iconSize, this.CurrentTheme.RestOpacity);
        this.MeasureView(_targetFieldCell, tileWidth + iconSize + (padding * 2) + margin, 0, tileWidth, h, 1);
        this.MeasureView(_removeButton, w - removeButtonSize, (h / 2) - (removeButtonSize / 2), removeButtonSize, removeButtonSize, 1);
    }

    
    /// <summary>
    /// Notifies only when both sides are set, so a half-filled row is never reported.
    /// </summary>
    private void FieldSelected() {
        if (_fieldChanged != null && _sourceField != null && _targetField != null) {
            _fieldChanged.Invoke(this);
        }
    }

    public Field SourceField {
        get { 
            return _sourceField; 
        }
    }

    public Field TargetField {
        get { 
            return _targetField; 
        }
    }

    /// <summary>
    /// Rebuilds both cells' display text and data-type icon from the current fields, restyles
    /// borders and the icon colour from the theme, and reassigns Data so the cells show the new
    /// values. It then lays out again at the current size. A null field shows the localized
    /// placeholder and no icon.
    /// </summary>
    public void UpdateFields() {
        _sourceFieldInfo.DisplayNameLocalizationKey = _sourceField == null ? NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SelectAField) : RVCatalogMetadataUtils.GetFieldDisplayName(_sourceField);
        _sourceFieldInfo.TitleIcon = _sourceField == null ? null : RVCatalogMetadataUtils.GetIconForDataTypeWithFormatting(this.ContextId, _sourceField.FieldType, RVCatalogMetadataUtils.GetFieldDisplayFormatting(_sourceField));
        _targetFieldInfo.DisplayNameLocalizationKey = _targetField == null ? NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SelectAField) : RVCatalogMetadataUtils.GetFieldDisplayName(_targetField);
        _targetFieldInfo.TitleIcon = _targetField == null ? null : RVCatalogMetadataUtils.GetIconForDataTypeWithFormatting(this.ContextId, _targetField.FieldType, RVCatalogMetadataUtils.GetFieldDisplayFormatting(_targetField));
        _sourceFieldCell.SetBorderColor(this.CurrentTheme.DividerColor.Native);
        _sourceFieldCell.SetBorderWidth(this.CurrentTheme.BorderWidth1);
        _sourceFieldCell.SetCornerRadius(0);
        _targetFieldCell.SetBorderColor(this.CurrentTheme.DividerColor.Native);
        _targetFieldCell.SetBorderWidth(this.CurrentTheme.BorderWidth1);
        _targetFieldCell.SetCornerRadius(0);
        _equalsIcon.IconColor = this.CurrentTheme.ForegroundColor.Native;
        _sourceFieldCell.Data = _sourceFieldInfo;
        _targetFieldCell.Data = _targetFieldInfo;
        UIUtility.SetAccessibilityName(_sourceFieldCell, "blendingJoinSourceFieldCell");
        UIUtility.SetAccessibilityName(_targetFieldCell, "blendingJoinTargetFieldCell");
        this.SizeChanged(this.CurrentWidth, this.CurrentHeight);
    }

    /// <summary>
    /// Clearing the id makes a second call do nothing.
    /// </summary>
    private void CloseFieldPickerPopup() {
        if (_fieldPickerPopupId != null) {
            CPPopupManager.Manager(this.ContextId).ClosePopup(_fieldPickerPopupId, true);
            _fieldPickerPopupId = null;
        }
    }

    /// <summary>
    /// Wraps each field so the list item carries it as Source, and shows the list in a 250 by 400
    /// density-scaled popup anchored over the right of cell. Choosing an item passes its Field to
    /// fieldChanged and then closes the popup.
    /// </summary>
    private void ShowFieldsPopup(WidgetWrapper widgetProxy, Field field, List<Field> fields, RPEditorSettingsStringCell cell, ObjectBlock fieldChanged) {
        RPEditorFieldListView list = new RPEditorFieldListView(dataClientFactory, ContextId, _editorDelegate, null, false, false, false, true, false, null);
        list.SetSearchbarAccessibilityId("Blending_FieldList_Searchbar");
        CPList fieldList = new CPList();
        for (int i = 0, len = fields.Count; i < len; i++) {
            Field itemField = (Field)fields[i];
            fieldList.Add(new RPEditorTabularFieldWrapper(itemField));
        }
        // Only the source picker passes a proxy; the target picker skips this.
        if (widgetProxy != null) {
            list.SetWidget(widgetProxy);
        }
        list.SchemaUpdated(fieldList);
        list.onSelectedElementBlock = new ObjectBlock((object o) => {
            fieldChanged.Invoke(((RPEditorTabularFieldWrapper)o).Source);
            this.CloseFieldPickerPopup();
        });
        // Marks as selected the item whose Source is the same instance as the current field,
        // compared with ==.
        list.EnableSelectionMode(new BoolForObjectBlock((object o) => {
            return ((RPEditorTabularFieldWrapper)o).Source == field;
        }));
        list.OverrideShouldShowSearch = true;
        // The id is kept so the selection block can close this popup.
        _fieldPickerPopupId = CPPopupManager.ShowContentPopup(cell, cell, list, NativeUIUtility.Utility().Densify(250), NativeUIUtility.Utility().Densify(400), CPPopupPosition.OverRight, null, null);
        UIUtility.SetAccessibilityName(list, "BlendingFieldPopupView");
    }

    
    /// <summary>
    /// True once both sides are chosen; a null on either side means the row cannot form a join yet.
    /// </summary>
    public bool IsValid() {
        return _sourceField != null && _targetField != null;
    }
}
}
