/*
 * Supplies the cipher block size and builds an encrypt or decrypt transform from a per-block key.
 */
using System.Security.Cryptography;

namespace Infragistics.Reveal.Documents.Core.MsoCrypto
{
	internal interface ICipherProvider
	{
		int BlockBytes { get; }

		ICryptoTransform GetCryptoTransform(byte[] blockKey, bool isEncryption);
	}
}
