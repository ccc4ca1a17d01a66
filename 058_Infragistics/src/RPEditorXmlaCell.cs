/*
 * Draws one row of a cube metadata field list. When data is assigned, it takes the row's
 * expandability, expanded state, indentation and description flag from an XMLA field wrapper. The
 * expanded state is looked up by unique name in a dictionary returned by a shared block. SetField
 * picks the label and icon by wrapper kind. Tooltips are offered only for XMLA field wrappers, and
 * dragging only for queryable ones. DataSet runs base.DataSet, then the XMLA-specific state, then
 * PostDataSet and EnsureDescription, in that order.
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using System;

namespace Infragistics
{
    public class RPEditorXmlaCell : RPEditorFieldCell
    {
        /// <summary>
        /// When set on a date field, DataSet replaces the icon and text with the date-range icon
        /// and its localized label.
        /// </summary>
        public bool IsFixedField { get; set; }
        /// <summary>
        /// Copied from the field wrapper in DataSet and returned by IndentLevel; only updated when
        /// the data is an XMLA field wrapper.
        /// </summary>
        private int _indentation;
        /// <summary>
        /// Called on every DataSet; its result is cast to CPDictionary, which holds the unique
        /// names of the fields that are currently expanded.
        /// </summary>
        private ObjectExecutionBlock _expandedElementsBlock;
        /// <summary>
        /// When false, dimension fields backed by a hierarchy cannot expand; see CanExpand.
        /// </summary>
        private bool _showLevels;
        private bool _hasDescription;

        public RPEditorXmlaCell(string contextId, string identifier, bool dragEnabled, bool showLevels, BoolForObjectBlock indentBlock, ObjectExecutionBlock expandedElementsBlock, DoubleObjectBlock expansionChanged)
            : base(contextId, identifier, dragEnabled, null, indentBlock, null, null, expansionChanged)
        {
            _showLevels = showLevels;
            _expandedElementsBlock = expandedElementsBlock;
        }

        protected override void DataSet()
        {
            base.DataSet();

            // For any other data only _hasDescription is reset; the expansion and indentation
            // fields keep whatever values they already had.
            if (Data is IRPEditorXMLAFieldWrapper)
            {
                IRPEditorXMLAFieldWrapper field = (IRPEditorXMLAFieldWrapper)Data;
                _canExpand = CanExpand(field, _showLevels);

                CPDictionary expandedElements = (CPDictionary)_expandedElementsBlock();
                _isExpanded = NativeDictionaryUtility.ContainsKey(expandedElements, field.UniqueName);

                _indentation = field.Indentation;

                if (IsFixedField && field.IsDate)
                {
                    IconView.SetIntColor(CurrentTheme.ForegroundColor.Color);
                    SetIcon(EMIcons.Icons().GetDateRangeIcon(ContextId));
                    TextLabel.SetText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.DateRange));
                }

                _hasDescription = !CPStringUtility.IsNullOrEmpty(field.Description);
            }
            else
            {
                _hasDescription = false;
            }

            // Runs after the expansion, indentation and description state above has been computed.
            PostDataSet();

            EnsureDescription();
        }

        /// <summary>
        /// For example, a dimension wrapper whose element is an XmlaHierarchy with showLevels false
        /// returns false even when field.CanExpand is true; with showLevels true it returns
        /// field.CanExpand.
        /// </summary>
        public static bool CanExpand(IRPEditorXMLAFieldWrapper field, bool showLevels)
        {
            if (field is RPEditorXMLADimensionFieldWrapper &&
                ((RPEditorXMLADimensionFieldWrapper)field).XmlaElement is XmlaHierarchy &&
                !showLevels)
            {
                return false;
            }

            return field.CanExpand;
        }

        protected override bool Draggable
        {
            get
            {
                // Dragging needs both the cell's drag flag and an XMLA wrapper that reports itself
                // as queryable; any other data is not draggable.
                if (_draggable)
                {
                    Object data = Data;
                    if (data is IRPEditorXMLAFieldWrapper)
                        return ((IRPEditorXMLAFieldWrapper)data).IsQueryable;
                }

                return false;
            }
        }
        /// <summary>
        /// For XMLA wrappers the passed label is replaced by the catalog display name. The icon
        /// then depends on the wrapper kind: folder, measure group, or dimension element. A
        /// dimension element can be a dimension, a user-defined hierarchy or a set. Anything else
        /// falls back to the data-type icon.
        /// </summary>
        protected override void SetField(DashboardDataType type, FormattingSpec formatting, string label, string description)
        {
            Object data = Data;
            if (data is IRPEditorXMLAFieldWrapper)
            {
                label = RVCatalogMetadataUtils.GetXmlaFieldDisplayName((IRPEditorXMLAFieldWrapper)data);
            }

            TextLabel.SetText(label);

            if (HasIcon)
            {
                IconView.SetIntColor(CurrentTheme.ForegroundColor.Color);
            }

            if (data is RPEditorXMLAFolderWrapper)
            {
                SetIcon(EMIcons.Icons().GetCubeFolderIcon());
            }
            else if (data is RPEditorXMLAMeasureGroupWrapper)
            {
                SetIcon(EMIcons.Icons().GetCubeGroupIcon(ContextId));
            }
            else if (data is RPEditorXMLADimensionFieldWrapper)
            {
                XmlaDimensionElement xmlaElement = ((RPEditorXMLADimensionFieldWrapper)data).XmlaElement;
                if (xmlaElement is XmlaDimension)
                {
                    // The segment check comes first, so a segment dimension gets the segment icon
                    // even if its type is time.
                    if (GoogleAdsProviderModel.IsSegmentDimension(xmlaElement.UniqueName))
                    {
                        SetIcon(EMIcons.Icons().GetGoogleAdsSegmentIcon(ContextId));
                    }
                    else
                    {
                        if (((XmlaDimension)xmlaElement).DimensionType == DashboardXmlaDimensionEnumType.TimeType)
                        {
                            SetIcon(EMIcons.Icons().GetCubeDateDimensionIcon(ContextId));
                        }
                        else
                        {
                            SetIcon(EMIcons.Icons().GetCubeDimensionIcon(ContextId));
                        }
                    }
                }
                else if (xmlaElement is XmlaHierarchy && DashboardModelUtils.IsUserDefinedHierarchy((XmlaHierarchy)xmlaElement))
                {
                    SetIcon(EMIcons.Icons().GetCubeHierarchyIcon());
                }
                else if (xmlaElement is XmlaSet)
                {
                    SetIcon(EMIcons.Icons().GetCubeSetIcon(ContextId));
                }
                else
                {
                    // Hierarchies that are not user-defined, and other elements, fall through to
                    // the type-based icon.
                    SetIconForType(type, formatting);
                }
            }
            else
            {
                SetIconForType(type, formatting);
            }
        }

        protected override bool SupportsTooltips
        {
            get
            {
                return Data is IRPEditorXMLAFieldWrapper;
            }
        }

        protected override bool HasDescription
        {
            get
            {
                return _hasDescription;
            }
        }

        protected override RVMetadataFieldTooltipView CreateTooltipView(bool scrollable)
        {
            RVMetadataFieldTooltipView tooltipView = new RVMetadataFieldTooltipView(ContextId, scrollable);
            // This direct cast matches SupportsTooltips, which is true only when Data is an XMLA
            // field wrapper.
            IRPEditorXMLAFieldWrapper field = (IRPEditorXMLAFieldWrapper)Data;

            tooltipView.SetXmlaField(field);
            return tooltipView;
        }

        public override void ToggleExpansionButton()
        {
            // _isLoading is set before the base toggle runs, so the base sees the cell as loading
            // while it toggles.
            _isLoading = true;
            base.ToggleExpansionButton();
        }

        /// <summary>
        /// Comes from the field wrapper's own indentation instead of any indent computed by the
        /// base cell.
        /// </summary>
        public override int IndentLevel
        {
            get { return _indentation; }
        }
    }
}
