/*
 * Declares three enums with explicit integer values and fixed GUIDs, giving stable codes and type
 * identities across COM interop for study drawing kinds, signal symbol kinds and a front/back
 * stacking choice.
 */
namespace STOCKCHARTXLib {
    
    
    [System.Runtime.InteropServices.GuidAttribute("F24289D1-3AD6-436D-7355-74EF8CCE07D7")]
    public enum StudyType {
        
        lsEllipse = 0,
        
        lsRectangle = 1,
        
        lsTrendLine = 2,
        
        lsSpeedLines = 3,
        
        lsGannFan = 4,
        
        lsFibonacciArcs = 5,
        
        lsFibonacciFan = 6,
        
        lsFibonacciRetracements = 7,
        
        lsFibonacciTimeZones = 8,
        
        lsTironeLevels = 9,
        
        lsQuadrantLines = 10,
        
        lsRaffRegression = 11,
        
        lsErrorChannel = 12,
        
        lsFreehand = 13,
    }
    
    [System.Runtime.InteropServices.GuidAttribute("F24289D5-3AD6-436D-9355-92EF8CCE00D1")]
    public enum SymbolType {
        
        /// <summary>
        /// Numbering starts at 1 and skips 4, so casting 4 gives no named member.
        /// </summary>
        soBuySymbolObject = 1,
        
        soSellSymbolObject = 2,
        
        soExitSymbolObject = 3,
        
        soExitLongSymbolObject = 5,
        
        soExitShortSymbolObject = 6,
        
        soSignalSymbolObject = 7,
    }
    
    [System.Runtime.InteropServices.GuidAttribute("F24217D5-3AD4-436D-9555-74EF8CCE00D6")]
    public enum ZOrder {
        
        zOrderFront = 1,
        
        /// <summary>
        /// Back is front negated, so the sign alone picks the side.
        /// </summary>
        zOrderBack = -1,
    }
}
