/*
 * Enum with a fixed GUID naming indicator parameter kinds; its 35 values run without gaps or
 * repeats from 0 to 34.
 */
using System.Runtime.InteropServices;

namespace STOCKCHARTXLib
{
	[Guid("1AC919F8-0FAB-4098-A289-878EF8B41F5F")]
	public enum ParamType
	{
		ptMAType = 0,
		ptPctDMAType = 1,
		ptSymbol = 2,
		ptSource = 3,
		ptSource1 = 4,
		ptSource2 = 5,
		ptSource3 = 6,
		ptVolume = 7,
		/// <summary>
		/// Pairs with the DataType enum's points and percent values.
		/// </summary>
		ptPointsOrPercent = 8,
		ptPeriods = 9,
		ptCycle1 = 10,
		ptCycle2 = 11,
		ptCycle3 = 12,
		ptShortTerm = 13,
		ptLongTerm = 14,
		ptRateOfChange = 15,
		ptPctKPeriods = 16,
		ptPctKSlowing = 17,
		ptPctDSmooth = 18,
		ptPctKSmooth = 19,
		ptPctDDblSmooth = 20,
		ptPctDPeriods = 21,
		ptPctKDblSmooth = 22,
		ptShortCycle = 23,
		ptLongCycle = 24,
		ptStandardDeviations = 25,
		ptR2Scale = 26,
		ptMinAF = 27,
		ptMaxAF = 28,
		ptShift = 29,
		ptFactor = 30,
		ptSignalPeriods = 31,
		ptLimitMoveValue = 32,
		ptMinTickVal = 33,
		ptLevels = 34,
	}
}
