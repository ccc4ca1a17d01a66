/*
 * Holds and converts the extended attributes of a pivot table definition: on/off flags, two
 * alternative text strings, an allocation method enum and a weight expression string. It also
 * holds pivot edit, pivot change and conditional format children. The static Read fills ten out
 * parameters from the attributes of the element the read manager is currently on, and the static
 * Write opens a new element and writes one attribute for each argument that is not null. Neither
 * method touches the properties or the children, so a caller copies values between the instance
 * and these parameters and handles the children itself. The Default constants are kept separately
 * and are not applied here.
 */
using System;
using System.Collections.Generic;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML2009
{
    /// <summary>
    /// The child lists and ConditionalFormats start out null, because the constructor is empty and
    /// the fields have no initializers.
    /// </summary>
    internal class CT_PivotTableDefinition
    {
        #region Constructor
        /// <summary>
		/// Initializes a new instance of the <see cref="CT_PivotTableDefinition">CT_PivotTableDefinition</see> class.
		/// </summary>
        public CT_PivotTableDefinition()
        {
        }
		#endregion //Constructor

		#region Properties

		#region PivotEdits

		/// <summary>
        /// Gets or Sets the value of 'pivotEdits' subelement. 
		/// </summary>
        public List<CT_PivotEdit> PivotEdits
        {
            // Returns the stored list itself, so a caller that adds items changes this instance's
            // list.
            get
            {
                return this.pivotEditsField;
            }
            set
            {
                this.pivotEditsField = value;
            }
        }
		#endregion //PivotEdits

		#region PivotChanges

		/// <summary>
        /// Gets or Sets the value of 'pivotChanges' subelement. 
		/// </summary>
        public List<CT_PivotChange> PivotChanges
        {
            get
            {
                return this.pivotChangesField;
            }
            set
            {
                this.pivotChangesField = value;
            }
        }
		#endregion //PivotChanges

		#region ConditionalFormats

		/// <summary>
        /// Gets or Sets the value of 'conditionalFormats' subelement. 
		/// </summary>
        public CT_ConditionalFormats ConditionalFormats
        {
            get
            {
                // ConditionalFormats is a single holder object, unlike the two list-valued
                // children above it.
                return this.conditionalFormatsField;
            }
            set
            {
                this.conditionalFormatsField = value;
            }
        }
		#endregion //ConditionalFormats

		#region FillDownLabelsDefault

		/// <summary>
        /// Gets or Sets the value of 'fillDownLabelsDefault' attribute. 
		/// </summary>
        public Nullable<bool> FillDownLabelsDefault
        {
            get
            {
                return this.fillDownLabelsDefaultField;
            }
            set
            {
                this.fillDownLabelsDefaultField = value;
            }
        }
		#endregion //FillDownLabelsDefault

		#region VisualTotalsForSets

		/// <summary>
        /// Gets or Sets the value of 'visualTotalsForSets' attribute. 
		/// </summary>
        public Nullable<bool> VisualTotalsForSets
        {
            get
            {
                return this.visualTotalsForSetsField;
            }
            set
            {
                this.visualTotalsForSetsField = value;
            }
        }
		#endregion //VisualTotalsForSets

		#region CalculatedMembersInFilters

		/// <summary>
        /// Gets or Sets the value of 'calculatedMembersInFilters' attribute. 
		/// </summary>
        public Nullable<bool> CalculatedMembersInFilters
        {
            get
            {
                return this.calculatedMembersInFiltersField;
            }
            set
            {
                this.calculatedMembersInFiltersField = value;
            }
        }
		#endregion //CalculatedMembersInFilters

		#region AltText

		/// <summary>
        /// Gets or Sets the value of 'altText' attribute. 
		/// </summary>
        public string AltText
        {
            get
            {
                return this.altTextField;
            }
            set
            {
                this.altTextField = value;
            }
        }
		#endregion //AltText

		#region AltTextSummary

		/// <summary>
        /// Gets or Sets the value of 'altTextSummary' attribute. 
		/// </summary>
        public string AltTextSummary
        {
            get
            {
                return this.altTextSummaryField;
            }
            set
            {
                this.altTextSummaryField = value;
            }
        }
		#endregion //AltTextSummary

		#region EnableEdit

		/// <summary>
        /// Gets or Sets the value of 'enableEdit' attribute. 
		/// </summary>
        public Nullable<bool> EnableEdit
        {
            get
            {
                return this.enableEditField;
            }
            set
            {
                this.enableEditField = value;
            }
        }
		#endregion //EnableEdit

		#region AutoApply

		/// <summary>
        /// Gets or Sets the value of 'autoApply' attribute. 
		/// </summary>
        public Nullable<bool> AutoApply
        {
            get
            {
                return this.autoApplyField;
            }
            set
            {
                this.autoApplyField = value;
            }
        }
		#endregion //AutoApply

		#region AllocationMethod

		/// <summary>
        /// Gets or Sets the value of 'allocationMethod' attribute. 
		/// </summary>
        public Nullable<ST_AllocationMethod> AllocationMethod
        {
            get
            {
                return this.allocationMethodField;
            }
            set
            {
                this.allocationMethodField = value;
            }
        }
		#endregion //AllocationMethod

		#region WeightExpression

		/// <summary>
        /// Gets or Sets the value of 'weightExpression' attribute. 
		/// </summary>
        public string WeightExpression
        {
            get
            {
                return this.weightExpressionField;
            }
            set
            {
                this.weightExpressionField = value;
            }
        }
		#endregion //WeightExpression

		#region HideValuesRow

		/// <summary>
        /// Gets or Sets the value of 'hideValuesRow' attribute. 
		/// </summary>
        public Nullable<bool> HideValuesRow
        {
            get
            {
                return this.hideValuesRowField;
            }
            set
            {
                this.hideValuesRowField = value;
            }
        }
		#endregion //HideValuesRow

		#endregion //Properties

		#region Methods

		#region Read
		/// <summary>
		/// Reads all ten attributes in one pass over CurrentElementAttributes, so the read manager
		/// must already be on the pivot table definition element. Each output stays null unless its
		/// attribute is present.
		/// </summary>
		internal static void Read(XmlPartManagerBase partManager, out Nullable<bool> fillDownLabelsDefault, out Nullable<bool> visualTotalsForSets, out Nullable<bool> calculatedMembersInFilters, out string altText, out string altTextSummary, out Nullable<bool> enableEdit, out Nullable<bool> autoApply, out Nullable<ST_AllocationMethod> allocationMethod, out string weightExpression, out Nullable<bool> hideValuesRow)
        {
			fillDownLabelsDefault = null;

			visualTotalsForSets = null;

			calculatedMembersInFilters = null;

			altText = null;

			altTextSummary = null;

			enableEdit = null;

			autoApply = null;

			allocationMethod = null;

			weightExpression = null;

			hideValuesRow = null;

			// Each attribute is handled on its own, so attribute order in the XML does not matter;
			// a repeated name would leave the last value, and unrecognised names are skipped.
			foreach (AttributeValue a in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo attrName = a.AttributeName;
                string strictQualifiedName = attrName.GetStrictQualifiedName(partManager.DocumentManager);
                switch (strictQualifiedName)
                {
                    case "fillDownLabelsDefault":
						// Each on/off flag goes through ST_OnOff.ParseBool; any exception it
						// raises propagates out of Read.
						fillDownLabelsDefault = ST_OnOff.ParseBool(a.Value);
						break;
                    case "visualTotalsForSets":
						visualTotalsForSets = ST_OnOff.ParseBool(a.Value);
						break;
                    case "calculatedMembersInFilters":
						calculatedMembersInFilters = ST_OnOff.ParseBool(a.Value);
						break;
                    case "altText":
						// altText, altTextSummary and weightExpression are taken verbatim. They
						// are neither trimmed nor checked, and weightExpression is not parsed as
						// an expression here.
						altText = a.Value;
						break;
                    case "altTextSummary":
						altTextSummary = a.Value;
						break;
                    case "enableEdit":
						enableEdit = ST_OnOff.ParseBool(a.Value);
						break;
                    case "autoApply":
						autoApply = ST_OnOff.ParseBool(a.Value);
						break;
                    case "allocationMethod":
						// The second argument, equalAllocation, is the same value as
						// DefaultAllocationMethod below.
						allocationMethod = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_AllocationMethod>(a.Value, ST_AllocationMethod.equalAllocation);
						break;
                    case "weightExpression":
						weightExpression = a.Value;
						break;
                    case "hideValuesRow":
						hideValuesRow = ST_OnOff.ParseBool(a.Value);
						break;
                }
			}
        }
		#endregion

		#region Write
		/// <summary>
		/// The parameters after elementName are in alphabetical order, and the attribute blocks
		/// follow that order, so the output order is fixed: allocationMethod first,
		/// weightExpression last. Every argument defaults to null, so a call that names only
		/// altText writes an element with just that one attribute. The element is left open for the
		/// caller.
		/// </summary>
		internal static void Write(XmlPartManagerBase partManager, string elementName, Nullable<ST_AllocationMethod> allocationMethod = null, string altText = null, string altTextSummary = null, Nullable<bool> autoApply = null, Nullable<bool> calculatedMembersInFilters = null, Nullable<bool> enableEdit = null, Nullable<bool> fillDownLabelsDefault = null, Nullable<bool> hideValuesRow = null, Nullable<bool> visualTotalsForSets = null, string weightExpression = null)
		{
			partManager.XmlWriteManager.WriteStartElement(elementName);
			string attrStr = null;
			string attrName = null;

			if (allocationMethod != null)
			{
				attrName = "allocationMethod";
				// The shared helper turns the enum value into its attribute text; it is the
				// counterpart of ParseAttributeEnumValue in Read.
				attrStr = XmlNamespaceDefinitionBase.GetEnumAttributeString<ST_AllocationMethod>(allocationMethod.Value);
				partManager.XmlWriteManager.WriteAttribute(attrName, attrStr);
			}

			if (altText != null)
			{
				attrName = "altText";
				// Written as given, with no length or content check; an empty string still
				// produces the attribute.
				attrStr = altText;
				partManager.XmlWriteManager.WriteAttribute(attrName, attrStr);
			}

			if (altTextSummary != null)
			{
				attrName = "altTextSummary";
				attrStr = altTextSummary;
				partManager.XmlWriteManager.WriteAttribute(attrName, attrStr);
			}

			if (autoApply != null)
			{
				attrName = "autoApply";
				// ST_OnOff.ToString converts the flag; false is written too, because only null is
				// skipped.
				attrStr = ST_OnOff.ToString(autoApply.Value);
				partManager.XmlWriteManager.WriteAttribute(attrName, attrStr);
			}

			if (calculatedMembersInFilters != null)
			{
				attrName = "calculatedMembersInFilters";
				attrStr = ST_OnOff.ToString(calculatedMembersInFilters.Value);
				partManager.XmlWriteManager.WriteAttribute(attrName, attrStr);
			}

			if (enableEdit != null)
			{
				attrName = "enableEdit";
				attrStr = ST_OnOff.ToString(enableEdit.Value);
				partManager.XmlWriteManager.WriteAttribute(attrName, attrStr);
			}

			// This is a separate attribute from the fillDownLabels flag written by
			// CT_PivotField_SML2009; the two are handled by different classes on different
			// elements.
			if (fillDownLabelsDefault != null)
			{
				attrName = "fillDownLabelsDefault";
				attrStr = ST_OnOff.ToString(fillDownLabelsDefault.Value);
				partManager.XmlWriteManager.WriteAttribute(attrName, attrStr);
			}

			if (hideValuesRow != null)
			{
				attrName = "hideValuesRow";
				attrStr = ST_OnOff.ToString(hideValuesRow.Value);
				partManager.XmlWriteManager.WriteAttribute(attrName, attrStr);
			}

			if (visualTotalsForSets != null)
			{
				attrName = "visualTotalsForSets";
				attrStr = ST_OnOff.ToString(visualTotalsForSets.Value);
				partManager.XmlWriteManager.WriteAttribute(attrName, attrStr);
			}

			// weightExpression is the last block, which completes the alphabetical layout.
			if (weightExpression != null)
			{
				attrName = "weightExpression";
				attrStr = weightExpression;
				partManager.XmlWriteManager.WriteAttribute(attrName, attrStr);
			}
		}
		#endregion

		#endregion //Methods

		#region Member Variables

		/// <summary>
		/// Child element collections; they stay null until a caller assigns them, and Read and
		/// Write do not touch them.
		/// </summary>
		private List<CT_PivotEdit> pivotEditsField;

		private List<CT_PivotChange> pivotChangesField;

		private CT_ConditionalFormats conditionalFormatsField;

		private Nullable<bool> fillDownLabelsDefaultField;

		private Nullable<bool> visualTotalsForSetsField;

		private Nullable<bool> calculatedMembersInFiltersField;

		private string altTextField;

		private string altTextSummaryField;

		private Nullable<bool> enableEditField;

		private Nullable<bool> autoApplyField;

		private Nullable<ST_AllocationMethod> allocationMethodField;

		private string weightExpressionField;

		private Nullable<bool> hideValuesRowField;

		#endregion //Member Variables

		#region Fields

		/// <summary>
		/// Every bool default in this group is false, and AllocationMethod defaults to
		/// equalAllocation. Read leaves missing attributes null rather than substituting these
		/// values, and Write does not compare against them.
		/// </summary>
		internal const bool DefaultHideValuesRow = false;
		internal const ST_AllocationMethod DefaultAllocationMethod = ST_AllocationMethod.equalAllocation;
		internal const bool DefaultAutoApply = false;
		internal const bool DefaultEnableEdit = false;
		internal const bool DefaultCalculatedMembersInFilters = false;
		internal const bool DefaultVisualTotalsForSets = false;
		internal const bool DefaultFillDownLabelsDefault = false;
		#endregion //Fields
    }
}
