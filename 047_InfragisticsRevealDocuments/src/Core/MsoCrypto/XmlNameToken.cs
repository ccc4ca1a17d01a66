/*
 * XML name tokens for encryption parameters, written in lower camel case so that each member's
 * ToString yields exactly that spelling.
 */
namespace Infragistics.Reveal.Documents.Core.MsoCrypto
{
	internal enum XmlNameToken
	{
		blockSize,
		keyBits,
		hashSize,
		saltSize,
		saltValue,
		cipherAlgorithm,
		cipherChaining,
		hashAlgorithm,
		encryptedHmacKey,
		encryptedHmacValue,
		uri,
		spinCount,
		encryptedVerifierHashInput,
		encryptedVerifierHashValue,
		encryptedKeyValue
	}
}
