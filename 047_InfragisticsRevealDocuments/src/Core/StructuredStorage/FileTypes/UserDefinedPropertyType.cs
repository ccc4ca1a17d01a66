/*
 * User-defined property ids; Locale sets the sign bit, so the unchecked cast makes it
 * int.MinValue, while Dictionary is zero.
 */
namespace Infragistics.Reveal.Documents.Core.StructuredStorage.FileTypes
{
    internal enum UserDefinedPropertyType
    {
        Dictionary = unchecked((int)0x00000000),
        SelfDefStructure = 0x01000002,
        StructureInstance = 0x01000004,
        Locale = unchecked((int)0x80000000),
    }
}
