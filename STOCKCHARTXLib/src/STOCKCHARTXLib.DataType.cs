/*
 * Enum marking a value as points or percent, plus a negative null sentinel.
 */
using System.Runtime.InteropServices;

namespace STOCKCHARTXLib
{
	[Guid("F24237D5-3AD4-436D-9555-94EF8CCE00D6")]
	public enum DataType
	{
		dtNullValue = -987654321,
		dtPoints = 1,
		dtPercent = 2,
	}
}
