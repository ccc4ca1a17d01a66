/*
 * Converts an untyped value to T, returning whether it succeeded and handing the result back
 * through the out parameter.
 */
namespace Infragistics.Reveal.Documents.Core.CSS.Properties
{
	internal delegate bool TryParseValueDelegate<T>(object value, out T result);
}
