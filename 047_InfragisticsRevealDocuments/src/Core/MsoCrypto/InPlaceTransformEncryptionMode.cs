/*
 * In-place encryption modes; Latest shares RC4's value of 2, so the two compare equal.
 */
namespace Infragistics.Reveal.Documents.Core.MsoCrypto
{
	internal enum InPlaceTransformEncryptionMode
	{
		XorObfuscation = 0,
		RC4CryptoApi = 1,
		RC4 = 2,
		Latest = 2
	}
}
