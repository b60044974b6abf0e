/*
 * Enum of chart object kinds, with symbol codes 1-7, indicator and chart codes 497-510, and line
 * codes 601-604.
 */
using System.Runtime.InteropServices;

namespace STOCKCHARTXLib
{
	[Guid("F24289D5-3AD6-436D-9355-94EF8CCE00D6")]
	public enum ObjectType
	{
		otTextObject = 504,
		otStaticTextObject = 510,
		otSymbolObject = 505,
		otTrendLineObject = 604,
		/// <summary>
		/// Shares 604 with otTrendLineObject, so both names compare equal.
		/// </summary>
		otLineStudyObject = 604,
		otLineObject = 601,
		otBuySymbolObject = 1,
		otSellSymbolObject = 2,
		otExitSymbolObject = 3,
		otExitLongSymbolObject = 5,
		otExitShortSymbolObject = 6,
		otSignalSymbolObject = 7,
		otLineChart = 502,
		otVolumeChart = 503,
		otStockBarChart = 500,
		otStockBarChartHLC = 506,
		otCandleChart = 501,
		otIndicator = 497,
	}
}
