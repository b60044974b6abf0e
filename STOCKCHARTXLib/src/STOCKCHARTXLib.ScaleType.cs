/*
 * Enum mixing scale kinds and alignments; the alignment names reuse values 1 and 2.
 */
using System.Runtime.InteropServices;

namespace STOCKCHARTXLib
{
	[Guid("F24289D5-3AD6-436D-7355-94EF8CCE00D6")]
	public enum ScaleType
	{
		stLinearScale = 1,
		stSemiLogScale = 2,
		stAlignLeft = 1,
		stAlignRight = 2,
	}
}
