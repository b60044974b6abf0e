/*
 * Enum of series chart kinds whose values match the ObjectType chart codes.
 */
using System.Runtime.InteropServices;

namespace STOCKCHARTXLib
{
	[Guid("F24289D5-3AD6-436D-9555-94EF8CCE00D6")]
	public enum SeriesType
	{
		stLineChart = 502,
		stVolumeChart = 503,
		stStockBarChart = 500,
		stStockBarChartHLC = 506,
		stCandleChart = 501,
	}
}
