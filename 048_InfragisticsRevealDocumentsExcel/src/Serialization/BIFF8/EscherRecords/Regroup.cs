/*
 * Holds the pairs of a regroup record: Load reads Instance pairs of 16-bit values, new then old,
 * into two parallel arrays, Save writes them back in the same interleaved order after base.Save,
 * and ToString lists each pair by index.
 */
using System;
using System.Linq;
using System.Text;

namespace Infragistics.Reveal.Documents.Excel.Serialization.BIFF8.EscherRecords {
	internal class Regroup : EscherRecordBase {

		private UInt16[] fridNews;
		private UInt16[] fridOlds;

	#region Constructor
		public Regroup(Byte version, UInt16 instance, UInt32 recordLength)
			: base(version, instance, recordLength) {
		}
	#endregion // Constructor

	#region Load
		public override void Load(WorkbookLoadManagerExcel2003 loadManager) {
			// Instance is the pair count, so each pair takes 4 bytes; both arrays share its
			// length, which Save and ToString rely on when indexing fridOlds within fridNews'
			// bounds.
			this.fridNews = new UInt16[this.Instance];
			this.fridOlds = new UInt16[this.Instance];
			for (int i = 0; i < this.fridNews.Length; i++) {
				this.fridNews[i] = loadManager.CurrentRecordStream.ReadUInt16();
				this.fridOlds[i] = loadManager.CurrentRecordStream.ReadUInt16();
			}
		}
	#endregion // Load

	#region Save
		public override void Save(WorkbookSaveManagerExcel2003 saveManager) {
			base.Save(saveManager);

			// A record that was never loaded has null arrays and writes nothing past base.Save.
			if (this.fridNews != null) {
				for (int i = 0; i < this.fridNews.Length; i++) {
					saveManager.CurrentRecordStream.Write(this.fridNews[i]);
					saveManager.CurrentRecordStream.Write(this.fridOlds[i]);
				}
			}
		}
	#endregion // Save

	#region ToString
		public override String ToString() {
			StringBuilder sb = new StringBuilder();

			sb.Append("------------------------------");

			sb.Append("\n");
			sb.Append(base.ToString());
			sb.Append("\n\n");

			if (this.fridNews != null) {
				for (int i = 0; i < this.fridNews.Length; i++) {
					sb.Append(i);
					sb.Append(": ");
					sb.Append(this.fridNews[i]);
					sb.Append(", ");
					sb.Append(this.fridOlds[i]);
					sb.AppendLine();
				}
			}

			sb.Append("------------------------------");

			return sb.ToString();
		}
	#endregion // ToString

	#region Properties

		public override EscherRecordType Type {
			get { return EscherRecordType.Regroup; }
		}
	#endregion // Properties

	}
}
