/*
 * Media features that media queries name, from Width to Grid, plus a trailing Unknown member.
 */
namespace Infragistics.Reveal.Documents.Core.CSS
{
	internal enum MediaFeature : byte
	{
		Width,
		Height,
		DeviceWidth,
		DeviceHeight,
		Orientation,
		AspectRatio,
		DeviceAspectRatio,
		Color,
		ColorIndex,
		Monochrome,
		Resolution,
		Scan,
		Grid,
		Unknown
	}
}
