/*
 * Reads and writes the file-sharing record that holds a write-protection verifier and the name
 * stored as the protecting user. Load reads a read-only flag and the verifier. A zero verifier
 * means no protection, and only a reserved word follows. Otherwise a user name follows, and both
 * values are stored on the workbook, but only when the load manager reports the file as write
 * protected. Save writes the matching layout from the workbook's write-protection password and
 * name.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Excel;
using Infragistics.Reveal.Documents.OfficeOpenXml.Excel.SharedTypes;
using Infragistics.Reveal.Documents.Core.MsoCrypto;

namespace Infragistics.Reveal.Documents.Excel.Serialization.BIFF8.BiffRecords
{
	internal class FILESHARINGRecord : Biff8RecordBase
	{
		#region Constants

		private const int MaxUserNameLength = 54;

		#endregion //Constants

		#region Methods

		#region Public

		#region Load < Biff8RecordBase >

		public override void Load(WorkbookLoadManagerExcel2003 loadManager)
		{
			ushort fReadOnlyRec = loadManager.CurrentRecordStream.ReadUInt16();
			ushort wResPass = loadManager.CurrentRecordStream.ReadUInt16();
			// The zero case consumes the trailing reserved word that Save writes after a zero
			// verifier, which keeps the stream in step.
			if (wResPass == 0)
			{
				ushort reserved = loadManager.CurrentRecordStream.ReadUInt16();
				return;
			}

			string stUNUsername = loadManager.CurrentRecordStream.ReadXLUnicodeString();

			FILESHARINGRecordLoadHelper(loadManager, wResPass, stUNUsername);
		}

		#endregion //Load < Biff8RecordBase >

		#region Save < Biff8RecordBase >
		public override void Save(WorkbookSaveManagerExcel2003 saveManager)
		{
			FILESHARINGRecordSaveHelper(saveManager);
		}
		#endregion //Save < Biff8RecordBase >

		#endregion //Public

		#region Private

		private static void FILESHARINGRecordLoadHelper(WorkbookLoadManagerExcel2003 loadManager, ushort wResPass, string stUNUsername)
		{
			// When the load is not write protected, the verifier and name are read but not kept.
			if (loadManager.IsWriteProtected)
			{
				loadManager.Workbook.PendingFileWriteProtectionValidationInfo = ProtectionValidationInfo.Create(wResPass);
				loadManager.Workbook.FileWriteProtectedBy = stUNUsername;
			}
		}

		private static void FILESHARINGRecordSaveHelper(WorkbookSaveManagerExcel2003 saveManager)
		{
			// For now don't send the Recommend Read Only flag
			saveManager.CurrentRecordStream.Write((ushort)0);
			if (saveManager.Workbook.HasFileWriteProtectionPassword)
			{
				// The verifier is computed from the password; this method writes only that 16-bit
				// value, never the password text.
				ushort wResPass = ProtectionValidationInfo.GetXorObfuscationVerifier(saveManager.Workbook.GetFileWriteProtectionPasswordUnicode());
				saveManager.CurrentRecordStream.Write(wResPass);
				string wName = saveManager.Workbook.FileWriteProtectedByResolved;
				// Names longer than 54 characters are cut, so a 60-character name keeps its first
				// 54.
				if (MaxUserNameLength < wName.Length)
					wName = wName.Substring(0, MaxUserNameLength);
				saveManager.CurrentRecordStream.WriteXLUnicodeString(wName);
			}
			else
			{
				// With no password, Save writes a zero verifier followed by a zero word, the
				// layout that Load treats as unprotected.
				saveManager.CurrentRecordStream.Write((ushort)0);
				saveManager.CurrentRecordStream.Write((ushort)0);
			}
		}

		#endregion //Private

		#region Biff8RecordBase Members

		public override BIFF8RecordType Type { get { return BIFF8RecordType.FILESHARING; } }
		#endregion //Biff8RecordBase Members

		#endregion //Methods
		
	}
}
