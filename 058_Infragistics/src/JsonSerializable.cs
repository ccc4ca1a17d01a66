/*
 * An object writes itself into a SerializationContext, optionally under a property name that
 * defaults to null.
 */
namespace Infragistics
{
    public interface JsonSerializable
    {
        void Serialize(SerializationContext writer, string propertyName = null);
    }
}
