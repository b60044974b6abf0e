/*
 * Enum with a fixed GUID choosing a price display style, numbered 0 to 8, with psStandard as the
 * zero default.
 */
using System.Runtime.InteropServices;

namespace STOCKCHARTXLib
{
	[Guid("F24289D5-3AD6-436D-9555-91EF3CCE00D6")]
	public enum PriceStyle
	{
		psStandard = 0,
		psPointAndFigure = 1,
		psRenko = 2,
		psKagi = 3,
		psThreeLineBreak = 4,
		psEquiVolume = 5,
		psEquiVolumeShadow = 6,
		psCandleVolume = 7,
		psHeikinAshi = 8,
	}
}
