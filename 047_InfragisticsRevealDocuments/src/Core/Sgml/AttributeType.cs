/*
 * SGML attribute declared value types, from DEFAULT at zero through NOTATION and ENUMERATION.
 */
namespace Infragistics.Reveal.Documents.Core.Sgml
{
	internal enum AttributeType
	{
		DEFAULT,
		CDATA,
		ENTITY,
		ENTITIES,
		ID,
		IDREF,
		IDREFS,
		NAME,
		NAMES,
		NMTOKEN,
		NMTOKENS,
		NUMBER,
		NUMBERS,
		NUTOKEN,
		NUTOKENS,
		NOTATION,
		ENUMERATION
	}
}
