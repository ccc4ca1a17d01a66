/*
 * How an SGML attribute's value is supplied: default, fixed, required or implied.
 */
namespace Infragistics.Reveal.Documents.Core.Sgml
{
	internal enum AttributePresence
	{
		DEFAULT,
		FIXED,
		REQUIRED,
		IMPLIED,
	}
}
