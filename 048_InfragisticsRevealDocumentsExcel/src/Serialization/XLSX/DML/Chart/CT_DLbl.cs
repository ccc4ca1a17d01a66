/*
 * Models one chart data label. Its index, delete flag and extension list are stored directly, and
 * every other property id the parser reports is handed on to a Group_DLbl object. The group is
 * built the first time it is needed, so a label that only carries idx, delete or extLst never
 * allocates one.
 */
using System;
using System.Collections.Generic;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.CellReferences;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.RelationshipDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.DataStructures;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
{
    internal class CT_DLbl : ISupportSetProperty
    {
        
        private System.Collections.Generic.List<CT_Extension> extLstField;

        /// <summary>
        /// Backing field for Group. It stays null until the getter or the default branch of
        /// SetProperty touches it.
        /// </summary>
        private Group_DLbl _group;
        
        public CT_DLbl()
        {
            this.extLstField = new System.Collections.Generic.List<CT_Extension>();
        }
        
        public CT_UnsignedInt Idx { get; set; }

        public CT_Boolean Delete { get; set; }
        
        public System.Collections.Generic.List<CT_Extension> ExtLst
        {
            get
            {
                return this.extLstField;
            }
            set
            {
                this.extLstField = value;
            }
        }
        
        public Group_DLbl Group
        {
            get
            {
                // Because of the lazy creation, reading Group always yields an object, even on a
                // label that set no grouped property.
                if (this._group == null)
                    this._group = new Group_DLbl();
                return _group;
            }
        }
        
        public void SetProperty(ElementPropertyIds propId, object value)
        {
            switch (propId)
            {
                case ElementPropertyIds.delete1:
                    this.Delete = value as CT_Boolean;
                    break;
                case ElementPropertyIds.extLst:
                    // Assigns the object passed in, replacing the list the constructor made.
                    this.ExtLst = value as CT_ExtensionList;
                    break;
                case ElementPropertyIds.idx:
                    this.Idx = value as CT_UnsignedInt; 
                    break;
                // No filtering happens here: every id not matched above goes to the group. Adding
                // a new direct case therefore changes where that id is stored.
                default:
                    this.Group.SetProperty(propId, value);
                    break;
            }
        }
        
        public override string ToString()
        {
            Type baseType = this.GetType();
            if ((baseType != null))
            {
                return baseType.Name;
            }
            return base.ToString();
        }
    }
}
