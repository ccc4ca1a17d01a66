using System;
using System.Collections.Generic;
using System.Linq;
using Infragistics.Reveal.Documents.Core;
using Infragistics.Reveal.Documents.Excel.FormulaUtilities;

namespace Infragistics.Reveal.Documents.Excel.Serialization.BIFF8.BiffRecords
{
    /// <summary>
    /// A name defined in an external workbook, or an OLE or DDE link item.
    /// </summary>
    internal class EXTERNNAMERecord : Biff8RecordBase
    {
        #region Base Overrides

        public override BIFF8RecordType Type { get { return BIFF8RecordType.EXTERNNAME; } }

        public override void Load(WorkbookLoadManagerExcel2003 loadManager)
        {
            byte[] data = new byte[] { };
            int offset = 0;

            var options = loadManager.CurrentRecordStream.ReadUInt16FromBuffer(ref data, ref offset);
            // Bits 0-4: built-in, advise, prefer picture, ole, ole link item; Save sets the same
            // bits.
            var builtIn = Utilities.TestBit(options, 0);
            var oleOrAdvise = Utilities.TestBit(options, 1);
            var prefer = Utilities.TestBit(options, 2);
            var ole = Utilities.TestBit(options, 3);
            var oleLinkItem = Utilities.TestBit(options, 4);

            if (loadManager.CurrentExternalWorkbookReference is OleLinkWorkbookReference
                    || loadManager.CurrentExternalWorkbookReference is DdeLinkWorkbookReference)
            {
                // According to See Microsoft Office Excel 2007 Binary File Format (.xls) Structure Specification
                // the following is not used in linked workbooks, but this doesn't seem to be correct.
                UInt32 unused2 = loadManager.CurrentRecordStream.ReadUInt32FromBuffer(ref data, ref offset);

                string name = loadManager.CurrentRecordStream.ReadFormattedStringFromBuffer(LengthType.EightBit, ref data, ref offset).UnformattedString;

                loadManager.CurrentExternalWorkbookReference.GetNamedReference(name, loadManager.CurrentExternalWorkbookReference, true);
                var linkReference = loadManager.CurrentExternalWorkbookReference as OleLinkWorkbookReference;
                if (linkReference != null)
                {
                    linkReference.Items.Add(new OleItem(name, false, oleOrAdvise, prefer));
                }
                else
                {
                    ((DdeLinkWorkbookReference)loadManager.CurrentExternalWorkbookReference).Items.Add(new DdeItem(name, ole, oleOrAdvise, prefer));
                }
            }
            else
            {
                // A value above 0 is a 1-based sheet index, and 0 means workbook scope.
                var unusedWorksheetNumberForExternalSheet = loadManager.CurrentRecordStream.ReadUInt16FromBuffer(ref data, ref offset);
                var unknown5 = loadManager.CurrentRecordStream.ReadUInt16FromBuffer(ref data, ref offset);

                var refs = loadManager.WorkbookReferences;
                // The name belongs to the most recently loaded external workbook reference.
                var reference = refs[refs.Count - 1];

                string namename = loadManager.CurrentRecordStream.ReadFormattedStringFromBuffer(LengthType.EightBit, ref data, ref offset).UnformattedString;

                var formula = (SingleTargetFormula)(object)loadManager.LoadFormula(FormulaType.DefinedName, ref data, ref offset);

                object scopeOriginal = reference;
                if (unusedWorksheetNumberForExternalSheet > 0)
                {
                    // Converted to the 0-based sheet index.
                    scopeOriginal = reference.GetWorksheetReference(unusedWorksheetNumberForExternalSheet - 1);
                }

                if (builtIn)
                {
                    // Should be a one-byte string such as:
                    //   Consolidate_Area
                    //   Auto_Open
                    //   Auto_Close
                    //   Extract
                    //   Database
                    //   Criteria
                    //   Print_Area
                    //   Print_Titles
                    //   Recorder
                    //   Data_Form
                    //   Auto_Activate
                    //   Auto_Deactivate
                    //   Sheet_Title
                    //   _FilterDatabase

                    namename = NamedReferenceBase.NameFromBuiltInName((BuiltInName)namename[0]);
                }

                var namedReference = reference.GetNamedReference(namename, scopeOriginal, true);
                namedReference.SetFormulaInternal(formula, false);
            }
        }

        public override void Save(WorkbookSaveManagerExcel2003 saveManager)
        {
            // Names without a formula are not written at all, except OLE object names.
            var namedReference = saveManager.ContextStack.Get<NamedReferenceBase>();

            if (namedReference == null || (namedReference.FormulaInternal == null && namedReference.Type != NameType.OleObject))
                return;

            bool advise = false;
            bool preferPic = false;
            bool ole = false;
            bool oleLinkItem = false;

            // Add this named reference to the Item List in the OLE or DDE SupBook, if any
            var oleLinkNamedReference = namedReference as OleLinkNamedReference;
            if (oleLinkNamedReference != null)
            {
                oleLinkItem = true;
                var olms = oleLinkNamedReference.WorkbookReference as OleLinkWorkbookReference;

                if (olms != null)
                {
                    var oli = olms.Items.FirstOrDefault(i => StringUtilities.StringComparerInvariantCultureIgnoreCase.Equals(i.Name, oleLinkNamedReference.Name));
                    if (oli == null)
                    {
                        // A missing OLE item is added with advise on, so it reappears in the
                        // link's item list.
                        oli = new OleItem(oleLinkNamedReference.Name, false, true, false);
                        olms.Items.Add(oli);
                    }
                    advise = oli.Advise;
                    preferPic = oli.PreferPic;
                }
            }
            else if (namedReference is DdeLinkNamedReference)
            {
                var ddeLinkNamedReference = (DdeLinkNamedReference)namedReference;
                var ddems = ddeLinkNamedReference.WorkbookReference as DdeLinkWorkbookReference;

                if (ddems != null)
                {
                    var ddei = ddems.Items.FirstOrDefault(i => StringUtilities.StringComparerInvariantCultureIgnoreCase.Equals(i.Name, ddeLinkNamedReference.Name));
                    if (ddei == null)
                    {
                        // A missing DDE item is added with ole set only when the name is
                        // StdDocumentName.
                        ddei = new DdeItem(ddeLinkNamedReference.Name, ddeLinkNamedReference.Name == "StdDocumentName", false, false);
                        ddems.Items.Add(ddei);
                    }

                    advise = ddei.Advise;
                    preferPic = ddei.PreferPic;
                    ole = ddei.Ole;
                }
            }

            var name = namedReference.Name;
            if (namedReference.IsBuiltIn)
            {
                // Built-in names are written as their one-character code, matching the load path.
                name = ((char)namedReference.BuiltInName).ToString();
            }

            UInt16 flags = 0;
            if (namedReference.IsBuiltIn)
                Utilities.SetBit(ref flags, true, 0); // AF
            if (advise)
                Utilities.SetBit(ref flags, true, 1); // advise
            if (preferPic)
                Utilities.SetBit(ref flags, true, 2); // prefer
            if (ole)
                Utilities.SetBit(ref flags, true, 3); // ole
            if (oleLinkItem)
                Utilities.SetBit(ref flags, true, 4); // oleLinkItem

            saveManager.CurrentRecordStream.Write(flags);

            // This is an Office bug. When macro code references a NamedReference with 
            // a WorksheetScope from an external reference using an IF statement, then Excel acts 
            // as if the NamedReference has a WorkbookScope. This bug actually affects the way Excel will read 
            // the value of cVals below, requiring the appropriate number as would be apparent for a 
            // workbook-scoped NamedReference. And according to 
            // Microsoft Office Excel 2007 Binary File Format (.xls) Structure Specification,
            // None of these flags should be set unless the type is DDE or OLE
            // Also according to the spec, the number of cVals should be 3 for OLE and DDE actions.
            if (namedReference.Type == NameType.OleObject)
            {
                //Microsoft actually stores this as an Unsigned Int 32 but the spec says it should be an ErrValue. 
                //Keep it as a 32 bit in the hope that Office will interpret it correctly.
                saveManager.CurrentRecordStream.Write((UInt32)0);
                
                // OLE object names end after the name and write no formula.
                saveManager.CurrentRecordStream.Write(name, LengthType.EightBit);
                return;
            }

            if (namedReference.Scope is WorkbookReferenceBase || namedReference.Scope is Workbook)
            {
                // Workbook-scoped
                saveManager.CurrentRecordStream.Write((UInt16)0);
            }
            else
            {
                // Worksheet-scoped - haven't yet found a case where Office will save a local name this way
                saveManager.CurrentRecordStream.Write((UInt16)(((WorksheetReference)namedReference.Scope).FirstWorksheetIndex + 1));
            }


            // According to the spec, the following should be ErrValue 0, but according to one of our customers 
            // macros to read named references won't find them if the value is not 0.
            saveManager.CurrentRecordStream.Write((UInt16)0);
            
            saveManager.CurrentRecordStream.Write(name, LengthType.EightBit);
            // Load parses this formula with the DefinedName formula type.
            saveManager.SaveFormula(namedReference.FormulaInternal, true, true, true);
            
            
            // "cVals" is not written, because according to the spec:
            // An unsigned integer that specifies the number of constant values following the 
            // NameParsedFormula (section 2.4.150.3). cVals MUST equal the number of Constant 
            // expressions (section 2.2.101) in NameParsedFormula. cVals MUST be 1 if the external 
            // name is an OLE or DDE data item link
        }

        #endregion
    }
}
