/*
 * Enum with a fixed GUID choosing transparent or opaque filling.
 */
using System.Runtime.InteropServices;

namespace STOCKCHARTXLib
{
	[Guid("F14217D5-3AD4-436D-9535-74EF8CCE00D2")]
	public enum FillStyle
	{
		fsTransparent = 0,
		fsOpaque = 1,
	}
}
