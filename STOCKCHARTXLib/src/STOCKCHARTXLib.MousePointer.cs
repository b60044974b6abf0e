/*
 * Enum with a fixed GUID naming three mouse pointer states.
 */
using System.Runtime.InteropServices;

namespace STOCKCHARTXLib
{
	[Guid("F24237D5-3AD4-436D-9251-94EF8CCE00D7")]
	public enum MousePointer
	{
		mpNormal = 0,
		mpHourGlass = 1,
		mpIndicator = 2,
	}
}
