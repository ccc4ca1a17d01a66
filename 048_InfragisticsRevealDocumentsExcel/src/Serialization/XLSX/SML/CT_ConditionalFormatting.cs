/*
 * Models one conditional-formatting block: the cell ranges it covers, a pivot flag, its ordered
 * rules and an optional extension list. The static Read and Write handle the attributes as plain
 * values rather than instance state. Child elements arrive one at a time through SetProperty, and
 * rules build up in CfRule in the order they are delivered, so document order is kept.
 */
using System.Collections.Generic;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using RevealCore = Infragistics.Reveal.Documents.OfficeOpenXml.Core;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML
{
    internal class CT_ConditionalFormatting : ISupportSetProperty
    {
        #region Members

        /// <summary>
        /// Matches the false that Read assigns when no pivot attribute is present.
        /// </summary>
        internal const bool DefaultPivot = false;

        #endregion Members

        #region Constructor

        public CT_ConditionalFormatting()
        {
            // Created in the constructor so SetProperty can append rules without a null check.
            this.CfRule = new List<CT_CfRule>();
        }
        #endregion Constructor

        #region Properties

        #region Public Properties

        /// <summary>
        /// The setter is private, so the list object stays the same for the object's life and is
        /// filled only through Add.
        /// </summary>
        public List<CT_CfRule> CfRule { get; private set; }

        public CT_ExtensionList ExtLst { get; set; }

        public bool Pivot { get; set; }

        public ST_Sqref Sqref { get; set; }
        #endregion Public Properties 
        #endregion Properties 

        #region Methods

        #region Static Methods
        #region Internal Static Methods 

        internal static void Read(XmlPartManagerBase partManager,
            out bool pivot,
            out ST_Sqref sqref)
        {
            pivot = false;
            sqref = null;
            // Unrecognized attributes are skipped; pivot and sqref keep their initial false and
            // null unless their attribute appears.
            foreach (AttributeValue attrValue in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo attrQualifiedName = attrValue.AttributeName;
                string attrStrictQualifiedName = attrQualifiedName.GetStrictQualifiedName(partManager.DocumentManager);
                switch (attrStrictQualifiedName)
                {
                    case "pivot":
                        pivot = ST_OnOff.ParseBool(attrValue.Value);
                        break;
                    case "sqref":
                        sqref = ST_Sqref.Parse(attrValue.Value);
                        break;
                }
            }
        }
        #endregion // Read

        #region Write
        internal static void Write(XmlPartManagerBase partManager, string elementName, bool pivot, ST_Sqref sqref)
        {
            partManager.XmlWriteManager.WriteStartElement(elementName);
            string attrStringValue = null;
            string attrName = null;
            // pivot is written on every call, even when false, whereas sqref is skipped when null.
            attrName = "pivot";
            attrStringValue = ST_OnOff.ToString(pivot);
            partManager.XmlWriteManager.WriteAttribute(attrName, attrStringValue);
            if (sqref != null)
            {
                attrName = "sqref";
                attrStringValue = sqref.ToXLSX();
                partManager.XmlWriteManager.WriteAttribute(attrName, attrStringValue);
            }
        }

        #endregion // Write

        #endregion // Static Methods

        #region Public Methods

        public void SetProperty(RevealCore.ElementPropertyIds propId, object value)
        {
            // Property ids other than CfRule and ExtLst are ignored. The as casts turn a value of
            // the wrong type into null, so CfRule can gain a null entry and ExtLst can be cleared.
            switch (propId)
            {
                case RevealCore.ElementPropertyIds.CfRule:
                    this.CfRule.Add(value as CT_CfRule);
                    break;
                case RevealCore.ElementPropertyIds.ExtLst:
                    this.ExtLst = value as CT_ExtensionList;
                    break;
            }
        }
        public override string ToString()
        {
            var type = this.GetType();
            return type != null ? type.Name : base.ToString();
        }
        #endregion Public Methods 
        #endregion Methods 
    }
}
