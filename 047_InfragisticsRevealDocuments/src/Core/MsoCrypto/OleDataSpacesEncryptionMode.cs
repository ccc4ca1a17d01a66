/*
 * Data-space encryption modes; Latest shares Agile's value of 1, so the two compare equal.
 */
namespace Infragistics.Reveal.Documents.Core.MsoCrypto
{
	internal enum OleDataSpacesEncryptionMode
	{
		Standard = 0,
		Agile = 1,
		Latest = 1
	}
}
