/*
 * CSS media types from All through TV, plus a trailing Unknown member.
 */
namespace Infragistics.Reveal.Documents.Core.CSS
{
	internal enum MediaType : byte
	{
		All,
		Aural,
		Braille,
		Embossed,
		Handheld,
		Print,
		Projection,
		Screen,
		Speech,
		TTY,
		TV,
		Unknown
	}
}
