/*
 * Seven adjustment priority values, None through Worst, numbered from zero.
 */
namespace Infragistics {
	enum AdjustmentPriority {
		None,
		Biggest,
		Smallest,
		Width,
		Height,
		Best,
		Worst
	}
}
