/*
 * How often table headers are spoken: once or always.
 */
namespace Infragistics.Reveal.Documents.Core.CSS.Values
{
	internal enum CSSSpeakHeader : byte
	{
		Once,
		Always
	}
}
