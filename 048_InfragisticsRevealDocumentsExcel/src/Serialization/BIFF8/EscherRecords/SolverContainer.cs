/*
 * Groups solver rule records in a version 15 Escher container, built either from a header while
 * loading or from a worksheet's solver records for saving. ValidateChildRecord limits the accepted
 * child types to connector, align, arc, client and callout rules.
 */
using System;
using System.Collections.Generic;

namespace Infragistics.Reveal.Documents.Excel.Serialization.BIFF8.EscherRecords {
    internal sealed class SolverContainer : EscherRecordContainerBase {

    #region Constructor
        /// <summary>
        /// Each solver record from the worksheet is cast to EscherRecordBase, so any other type
        /// throws, and is passed to AddChildRecord; Instance starts at 0 and is set from
        /// ChildRecordCount only after the loop.
        /// </summary>
        public SolverContainer(Worksheet worksheet) 
            : base(((Byte)15), 0, 0) {

            List<IEscherRecord> otherSolverRecords = worksheet.GetSolverRecords();

            foreach (IEscherRecord record in otherSolverRecords) {
                this.AddChildRecord((EscherRecordBase)record);
            }

            this.Instance = (UInt16)this.ChildRecordCount;
        }
    #endregion // Constructor

    #region Constructor
        public SolverContainer(Byte version, UInt16 instance, UInt32 recordLength)
            : base(version, instance, recordLength) {
        }
    #endregion // Constructor

    #region Load
        public override void Load(WorkbookLoadManagerExcel2003 loadManager) {
            base.Load(loadManager);
        }
    #endregion // Load

    #region ValidateChildRecord
        /// <summary>
        /// Returns true for the five rule types and false for every other record type.
        /// </summary>
        protected override Boolean ValidateChildRecord(EscherRecordBase childRecord) {
            
            switch(childRecord.Type) {
                case EscherRecordType.ConnectorRule:
                case EscherRecordType.AlignRule:
                case EscherRecordType.ArcRule:
                case EscherRecordType.ClientRule:
                case EscherRecordType.CalloutRule:
                    return true;
                
                default:
                    return false;
            }
        }
    #endregion // ValidateChildRecord

    #region Properties

        public override EscherRecordType Type {
            get { return EscherRecordType.SolverContainer; }
        }
    #endregion // Properties
    }
}
