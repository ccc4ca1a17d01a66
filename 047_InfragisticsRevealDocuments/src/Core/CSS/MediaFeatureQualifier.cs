/*
 * The prefix on a media feature: none, min or max.
 */
namespace Infragistics.Reveal.Documents.Core.CSS
{
	internal enum MediaFeatureQualifier : byte
	{
		None,
		Min,
		Max
	}
}
