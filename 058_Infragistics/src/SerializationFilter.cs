/*
 * Declares a predicate delegate taking a name and a property string.
 */
namespace Infragistics {
    public delegate bool SerializationFilter( string name, string property );
}
