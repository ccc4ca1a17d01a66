using System;
using Infragistics.Reveal.Documents.OfficeOpenXml.Excel;
using Infragistics.Reveal.Documents.OfficeOpenXml.Excel.SharedTypes;
using Infragistics.Reveal.Documents.Core.MsoCrypto;

namespace Infragistics.Reveal.Documents.Excel.Serialization.BIFF8.BiffRecords
{
	internal class FILEPASSRecord : Biff8RecordBase
	{
		#region Constants

		/// <summary>
		/// These are the two wEncryptionType values that the load switch accepts and the save
		/// helper writes.
		/// </summary>
		const ushort WEncryptionTypeXORObfuscation = 0;
		const ushort WEncryptionTypeRC4Encryption = 1;

		#endregion //Constants

		#region Methods

		#region Public

		#region Load
		public override void Load(WorkbookLoadManagerExcel2003 loadManager)
		{
			// The helper either assigns ReadRecordTransform or throws, so a null value afterwards
			// is what signals a failed password.
			FILEPASSRecordLoadHelper(loadManager);
			if (loadManager.ReadRecordTransform == null)
				loadManager.Workbook.ThrowInvalidPasswordException(); // Throw InvalidPasswordException if processed password did not meet criteria
		}
		#endregion //Load

		#region Save
		public override void Save(WorkbookSaveManagerExcel2003 saveManager)
		{
			FILEPASSRecordSaveHelper(saveManager);
		}
		
		#endregion //Save

		#endregion //Public

		#region Private

		private static void FILEPASSRecordLoadHelper(WorkbookLoadManagerExcel2003 loadManager)
		{
			byte[] openPasswordUnicode = loadManager.GetOpenPasswordUnicode();
			// The flag is set before verification, so it is true even when the password is
			// rejected below.
			loadManager.Workbook.WasOpenPasswordUsedOnLoad = true;

			ushort wEncryptionType = loadManager.CurrentRecordStream.ReadUInt16();
			switch (wEncryptionType)
			{
				case FILEPASSRecord.WEncryptionTypeXORObfuscation: // XOR
					ushort keyVerifier = loadManager.CurrentRecordStream.ReadUInt16();
					ushort verifier = loadManager.CurrentRecordStream.ReadUInt16();
					loadManager.ReadRecordTransform = InPlaceXorObfuscationTransform.VerifyPassword(openPasswordUnicode, keyVerifier, verifier);
					return;
				case FILEPASSRecord.WEncryptionTypeRC4Encryption: // RC4
					// Type 1 covers two layouts, told apart by the version. Any other version
					// breaks out of the switch to the unsupported-algorithm exception.
					CryptoVersion version = loadManager.CurrentRecordStream.ReadVersion();
					if (version.IsRC4)
					{
						byte[] salt = loadManager.CurrentRecordStream.ReadBytes(16); // 128-bit random number
						byte[] encryptedVerifier = loadManager.CurrentRecordStream.ReadBytes(16); // 128-bit 
						byte[] encryptedVerifierHash = loadManager.CurrentRecordStream.ReadBytes(16); // 128-bit
						loadManager.ReadRecordTransform = InPlaceRC4EncryptionTransform.VerifyPassword(openPasswordUnicode, salt, encryptedVerifier, encryptedVerifierHash);
						return;
					}
					else if (version.IsRC4CryptoAPI)
					{
						// The flags and the header size are read only to advance to the header.
						var flags = new EncryptionHeaderFlags(loadManager.CurrentRecordStream.ReadUInt32());
						uint sizeOfHeader = loadManager.CurrentRecordStream.ReadUInt32();
						var header = loadManager.CurrentRecordStream.ReadEncryptionHeader();
						var verifier2 = loadManager.CurrentRecordStream.ReadEncryptionVerifier(32);

						// A stored key size of 0 is treated as 40 before the key is derived.
						if (header.KeySize == 0)
							header.KeySize = 40;

						loadManager.ReadRecordTransform = InPlaceRC4CryptoAPIEncryptionTransform.VerifyPassword(openPasswordUnicode, verifier2.Salt, header.CreateEncryptionAlgorithm(), header.CreateHashAlgorithm(), header.KeySize, verifier2.EncryptedVerifier, verifier2.EncryptedVerifierHash);
						return;
					}
					break;
			}

			// Reached for any wEncryptionType other than 0 or 1, and for type 1 with a version
			// that is neither RC4 nor RC4 CryptoAPI.
			Workbook.ThrowEncryptionAlgorithmNotSupportedException();
		}

		private static void FILEPASSRecordSaveHelper(WorkbookSaveManagerExcel2003 saveManager)
		{
			byte[] openPasswordUnicode = saveManager.Workbook.GetOpenPasswordUnicode();
			InPlaceTransformEncryptionMode preferred2003EncryptionMode = saveManager.Workbook.Preferred2003EncryptionMode;
			switch (preferred2003EncryptionMode)
			{
				case InPlaceTransformEncryptionMode.Obfuscation:
					saveManager.CurrentRecordStream.Write(FILEPASSRecord.WEncryptionTypeXORObfuscation);
					ushort keyVerifier, verifier;
					// Create returns the transform together with the verifiers that Load later
					// passes to VerifyPassword. The transform is installed only after its header
					// fields are written.
					var t = InPlaceXorObfuscationTransform.Create(openPasswordUnicode, out keyVerifier, out verifier);
					saveManager.CurrentRecordStream.Write(keyVerifier);
					saveManager.CurrentRecordStream.Write(verifier);
					saveManager.WriteRecordTransform = t;
					break;

				case InPlaceTransformEncryptionMode.RC4: default: // defaults to RC4 too
					saveManager.CurrentRecordStream.Write(FILEPASSRecord.WEncryptionTypeRC4Encryption);
					// Writing CryptoVersion.RC4 makes Load take its IsRC4 branch and read the
					// three 16-byte fields that follow.
					saveManager.CurrentRecordStream.Write(CryptoVersion.RC4);
					byte[] encryptedVerifier, encryptedVerifierHash, salt;
					var rt = InPlaceRC4EncryptionTransform.Create(openPasswordUnicode, out encryptedVerifier, out encryptedVerifierHash, out salt);
					// Written as salt, verifier, then hash, the order Load reads them in.
					saveManager.CurrentRecordStream.Write(salt); // 128-bit random number
					saveManager.CurrentRecordStream.Write(encryptedVerifier); // 128-bit 
					saveManager.CurrentRecordStream.Write(encryptedVerifierHash); // 128-bit
					saveManager.WriteRecordTransform = rt;
					break;
			}
		}

		#endregion //Private

		#region BIFF8RecordBase members

		public override bool CanBeEncrypted { get { return false; } }
		public override BIFF8RecordType Type { get { return BIFF8RecordType.FILEPASS;  } }

		#endregion //BIFF8RecordBase members

		#endregion //Methods

		
	}
}
