/*
 * Declares the late-bound COM dispatch interface through which managed code drives a stock-chart
 * control. Series are addressed by name strings, drawn objects by key strings, panels by integer
 * indexes, and points either by integer record index or by a double Julian date. Because the
 * interface is IDispatch-only, each call is routed by the member's DispId number rather than by
 * its C# name or declaration order, so those numbers must match the control's type library.
 * Indexed properties appear as get_/set_ method pairs that share one DispId, and plain properties
 * follow at the end.
 */
namespace STOCKCHARTXLib
{
    using System.Runtime.InteropServices;
    using System;
    

    /// <summary>
    /// _DStockChartX Interface
    /// 
    /// </summary>
    [ComImport()]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    [TypeLibType(4112)]
    [Guid("68A22D73-5C59-47A3-96A0-978E141AACA3")]
    public interface _DStockChartX
    {
        
        /// <summary>
        /// Adds a point to the series named by Name, which is marshalled as a BSTR, at the Julian
        /// date JDate. JDate is the double that ToJulianDate or ToJulianDateEx produce.
        /// AppendValueAsTick (DispId 117) takes the same three arguments under a separate dispatch
        /// member.
        /// </summary>
        [DispId(99)]
        void AppendValue([MarshalAs(UnmanagedType.BStr)] string Name, double JDate, double Value);
        
        /// <summary>
        /// Addresses the point by Julian date. EditValueByRecord (DispId 132) takes the same series
        /// name and value but locates the point by integer record index instead.
        /// </summary>
        [DispId(63)]
        void EditValue([MarshalAs(UnmanagedType.BStr)] string Name, double JDate, double Value);
        
        /// <summary>
        /// Takes only the series name. ClearAllSeries (DispId 143) and RemoveAllSeries (DispId 76)
        /// take no arguments at all.
        /// </summary>
        [DispId(64)]
        void ClearValues([MarshalAs(UnmanagedType.BStr)] string Name);
        
        [DispId(65)]
        void Update();
        
        [DispId(100)]
        void RemoveSeries([MarshalAs(UnmanagedType.BStr)] string Name);
        
        [DispId(66)]
        void ScrollLeft(int Records);
        
        [DispId(67)]
        void ScrollRight(int Records);
        
        [DispId(68)]
        void ZoomIn(int Records);
        
        [DispId(69)]
        void ZoomOut(int Records);
        
        /// <summary>
        /// Reads by integer record position. GetValueByJDate below reads the same series by Julian
        /// date, and GetRecordByJDate (DispId 118) and GetJDate (DispId 93) convert between the two
        /// ways of addressing a point.
        /// </summary>
        [DispId(70)]
        double GetValue([MarshalAs(UnmanagedType.BStr)] string Name, int Record);
        
        [DispId(71)]
        double GetValueByJDate([MarshalAs(UnmanagedType.BStr)] string Name, double JDate);
        
        /// <summary>
        /// Builds the double Julian date from six separate integer components. The date arguments
        /// elsewhere in this interface take that double. ToJulianDateEx (DispId 154) adds a
        /// millisecond component.
        /// </summary>
        [DispId(72)]
        double ToJulianDate(int nYear, int nMonth, int nDay, int nUHour, int nUMinute, int nUSecond);
        
        /// <summary>
        /// The inverse conversion returns a BSTR string, not the components, so callers must parse
        /// the text to recover the separate fields.
        /// </summary>
        [DispId(73)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string FromJulianDate(double JulianDate);
        
        /// <summary>
        /// SeriesType crosses the dispatch boundary as its underlying integer value. Panel is the
        /// integer panel index also used by AddChartPanel, MoveSeries and the panel-scoped members.
        /// </summary>
        [DispId(101)]
        int AddSeries([MarshalAs(UnmanagedType.BStr)] string Name, SeriesType Type, int Panel);
        
        [DispId(74)]
        int AddChartPanel();
        
        [DispId(75)]
        void ResetZoom();
        
        [DispId(76)]
        void RemoveAllSeries();
        
        [DispId(77)]
        void ZoomUserDefined();
        
        /// <summary>
        /// Returns an int; the declaration assigns no meaning to the value. LoadFile and the
        /// template save and load calls (DispIds 138 to 141) share this shape.
        /// </summary>
        [DispId(78)]
        int SaveFile([MarshalAs(UnmanagedType.BStr)] string FileName);
        
        [DispId(79)]
        int LoadFile([MarshalAs(UnmanagedType.BStr)] string FileName);
        
        [DispId(80)]
        void ClearDrawings();
        
        [DispId(81)]
        void ShowLastTick([MarshalAs(UnmanagedType.BStr)] string Series, double Value);
        
        [DispId(82)]
        void ReDrawYScale(int Panel);
        
        [DispId(83)]
        int GetPanelBySeriesName([MarshalAs(UnmanagedType.BStr)] string Series);
        
        [DispId(84)]
        void PrintChart();
        
        [DispId(85)]
        void RemoveSymbolObject([MarshalAs(UnmanagedType.BStr)] string Key);
        
        /// <summary>
        /// Places a symbol at a panel, a value and a record. Key is the string later passed to
        /// RemoveSymbolObject and to the ObjectType-keyed accessors.
        /// </summary>
        [DispId(86)]
        void AddSymbolObject(int Panel, double Value, int Record, SymbolType Type, [MarshalAs(UnmanagedType.BStr)] string Key, [MarshalAs(UnmanagedType.BStr)] string Text);
        
        [DispId(87)]
        void AddUserSymbolObject(SymbolType Type, [MarshalAs(UnmanagedType.BStr)] string Key, [MarshalAs(UnmanagedType.BStr)] string Text);
        
        /// <summary>
        /// Color is declared as uint with the stdole OLE_COLOR alias. ComAliasName only records the
        /// alias for tools; the value still marshals as a plain 32-bit unsigned integer.
        /// </summary>
        [DispId(88)]
        void AddStaticText(int Panel, [MarshalAs(UnmanagedType.BStr)] string Text, [MarshalAs(UnmanagedType.BStr)] string Key, [ComAliasName("stdole.OLE_COLOR")] uint Color, bool Selectable, int X, int Y);
        
        [DispId(89)]
        void AddUserDefinedText([MarshalAs(UnmanagedType.BStr)] string Key);
        
        /// <summary>
        /// Most object accessors put ObjectType before Key. ObjectZOrder and ObjectFillStyle
        /// reverse that order, so arguments must be checked per member.
        /// </summary>
        [DispId(90)]
        void RemoveObject(ObjectType ObjectType, [MarshalAs(UnmanagedType.BStr)] string Key);
        
        [DispId(91)]
        void AddUserTrendLine([MarshalAs(UnmanagedType.BStr)] string Key);
        
        [DispId(92)]
        void SaveChartBitmap([MarshalAs(UnmanagedType.BStr)] string FileName);
        
        [DispId(93)]
        double GetJDate([MarshalAs(UnmanagedType.BStr)] string Name, int Record);
        
        [DispId(94)]
        void ForcePaint();
        
        [DispId(95)]
        int GetXPixel(int Record);
        
        /// <summary>
        /// C# cannot declare a named property with arguments, so each indexed property becomes two
        /// methods that share one DispId. In each setter the leading parameters are the index
        /// arguments and the trailing p1 or p2 is the new value; for example, set_PanelY1(2, 40)
        /// writes 40 for panel 2.
        /// </summary>
        [DispId(156)]
        int get_PanelY1(int Panel);
        
        [DispId(156)]
        void set_PanelY1(int Panel, int p1);
        
        [DispId(157)]
        int get_PanelY2(int Panel);
        
        [DispId(157)]
        void set_PanelY2(int Panel, int p1);
        
        /// <summary>
        /// The two attributes may appear in any order. The return value is a 32-bit OLE_COLOR.
        /// </summary>
        [return: ComAliasName("stdole.OLE_COLOR")]
        [DispId(158)]
        uint get_ObjectColor(ObjectType ObjectType, [MarshalAs(UnmanagedType.BStr)] string Key);
        
        [DispId(158)]
        void set_ObjectColor(ObjectType ObjectType, [MarshalAs(UnmanagedType.BStr)] string Key, [ComAliasName("stdole.OLE_COLOR")] uint p2);
        
        [DispId(159)]
        bool get_ObjectSelectable(ObjectType ObjectType, [MarshalAs(UnmanagedType.BStr)] string Key);
        
        [DispId(159)]
        void set_ObjectSelectable(ObjectType ObjectType, [MarshalAs(UnmanagedType.BStr)] string Key, bool p2);
        
        /// <summary>
        /// The getter and setter use the same SeriesType enum as AddSeries, so a value read here
        /// can be written back unchanged.
        /// </summary>
        [DispId(160)]
        SeriesType get_SeriesType([MarshalAs(UnmanagedType.BStr)] string Name);
        
        [DispId(160)]
        void set_SeriesType([MarshalAs(UnmanagedType.BStr)] string Name, SeriesType p1);
        
        [DispId(161)]
        int get_SeriesStyle([MarshalAs(UnmanagedType.BStr)] string Name);
        
        [DispId(161)]
        void set_SeriesStyle([MarshalAs(UnmanagedType.BStr)] string Name, int p1);
        
        [return: MarshalAs(UnmanagedType.BStr)]
        [DispId(162)]
        string get_ObjectText(ObjectType ObjectType, [MarshalAs(UnmanagedType.BStr)] string Name);
        
        [DispId(162)]
        void set_ObjectText(ObjectType ObjectType, [MarshalAs(UnmanagedType.BStr)] string Name, [MarshalAs(UnmanagedType.BStr)] string p2);
        
        [DispId(163)]
        int get_ObjectWeight(ObjectType ObjectType, [MarshalAs(UnmanagedType.BStr)] string Name);
        
        [DispId(163)]
        void set_ObjectWeight(ObjectType ObjectType, [MarshalAs(UnmanagedType.BStr)] string Name, int p2);
        
        [DispId(164)]
        int get_ObjectStyle(ObjectType ObjectType, [MarshalAs(UnmanagedType.BStr)] string Name);
        
        [DispId(164)]
        void set_ObjectStyle(ObjectType ObjectType, [MarshalAs(UnmanagedType.BStr)] string Name, int p2);
        
        [DispId(165)]
        bool get_ShareScale([MarshalAs(UnmanagedType.BStr)] string Series);
        
        [DispId(165)]
        void set_ShareScale([MarshalAs(UnmanagedType.BStr)] string Series, bool p1);
        
        /// <summary>
        /// SeriesColor uses int, while ValuePanelColor, UpColor and similar properties use uint
        /// OLE_COLOR. Moving a value between them needs an explicit cast in C#, and an unchecked
        /// one when the high bit is set.
        /// </summary>
        [DispId(166)]
        int get_SeriesColor([MarshalAs(UnmanagedType.BStr)] string Name);
        
        [DispId(166)]
        void set_SeriesColor([MarshalAs(UnmanagedType.BStr)] string Name, int p1);
        
        [DispId(96)]
        int GetYPixel(int Panel, double Value);
        
        /// <summary>
        /// The arguments come record first and series name second, the reverse of EditValueByRecord
        /// and GetValue.
        /// </summary>
        [DispId(167)]
        int get_BarColor(int Record, [MarshalAs(UnmanagedType.BStr)] string Name);
        
        [DispId(167)]
        void set_BarColor(int Record, [MarshalAs(UnmanagedType.BStr)] string Name, int p2);
        
        /// <summary>
        /// A line is given by two (value, record) endpoints on one panel. GetObjectStartRecord
        /// through GetObjectEndValue (DispIds 113 to 116) read the four coordinates back one at a
        /// time, and SetObjectPosition writes all four at once.
        /// </summary>
        [DispId(97)]
        void DrawTrendLine(int Panel, double LeftValue, int LeftRecord, double RightValue, int RightRecord, [MarshalAs(UnmanagedType.BStr)] string Key);
        
        /// <summary>
        /// The bool return crosses the boundary as a VARIANT_BOOL, the default for bool in a
        /// dispatch interface.
        /// </summary>
        [DispId(98)]
        bool AddIndicatorSeries(Indicator IndicatorType, [MarshalAs(UnmanagedType.BStr)] string Key, int Panel, bool UserParams);
        
        /// <summary>
        /// Three typed views of indicator parameters share the key-plus-ParamNum index but use
        /// distinct DispIds 168, 169 and 170. ParamNum is a 16-bit short, and the Int variant also
        /// carries its value as short, so integer values beyond the short range cannot be expressed
        /// through it.
        /// </summary>
        [return: MarshalAs(UnmanagedType.BStr)]
        [DispId(168)]
        string get_IndPropStr([MarshalAs(UnmanagedType.BStr)] string Key, short ParamNum);
        
        [DispId(168)]
        void set_IndPropStr([MarshalAs(UnmanagedType.BStr)] string Key, short ParamNum, [MarshalAs(UnmanagedType.BStr)] string p2);
        
        [DispId(169)]
        double get_IndPropDbl([MarshalAs(UnmanagedType.BStr)] string Key, short ParamNum);
        
        [DispId(169)]
        void set_IndPropDbl([MarshalAs(UnmanagedType.BStr)] string Key, short ParamNum, double p2);
        
        [DispId(170)]
        short get_IndPropInt([MarshalAs(UnmanagedType.BStr)] string Key, short ParamNum);
        
        [DispId(170)]
        void set_IndPropInt([MarshalAs(UnmanagedType.BStr)] string Key, short ParamNum, short p2);
        
        [DispId(102)]
        void ShowHelp([MarshalAs(UnmanagedType.BStr)] string chmFileName, int helpTopic);
        
        [DispId(103)]
        void ShowIndicatorDialog([MarshalAs(UnmanagedType.BStr)] string Key);
        
        [DispId(104)]
        void AddHorizontalLine(int Panel, double Value);
        
        [DispId(105)]
        void RemoveHorizontalLine(int Panel, double Value);
        
        /// <summary>
        /// Indexed by a bare integer rather than by a series name or key.
        /// </summary>
        [DispId(171)]
        double get_PriceStyleParam(int Index);
        
        [DispId(171)]
        void set_PriceStyleParam(int Index, double p1);
        
        [DispId(106)]
        void EnumIndicators();
        
        [DispId(107)]
        void SetYScale(int Panel, double Max, double Min);
        
        [DispId(108)]
        void ResetYScale(int Panel);
        
        [DispId(109)]
        void EnumPriceStyles();
        
        [DispId(110)]
        double GetMaxValue([MarshalAs(UnmanagedType.BStr)] string Series);
        
        [DispId(111)]
        void AddSymbolObjectFromFile(int Panel, double Value, int Record, [MarshalAs(UnmanagedType.BStr)] string FileName, [MarshalAs(UnmanagedType.BStr)] string Key, [MarshalAs(UnmanagedType.BStr)] string Text);
        
        [DispId(112)]
        double GetMinValue([MarshalAs(UnmanagedType.BStr)] string Series);
        
        [DispId(113)]
        int GetObjectStartRecord(ObjectType ObjectType, [MarshalAs(UnmanagedType.BStr)] string Key);
        
        [DispId(114)]
        int GetObjectEndRecord(ObjectType ObjectType, [MarshalAs(UnmanagedType.BStr)] string Key);
        
        [DispId(115)]
        double GetObjectStartValue(ObjectType ObjectType, [MarshalAs(UnmanagedType.BStr)] string Key);
        
        [DispId(116)]
        double GetObjectEndValue(ObjectType ObjectType, [MarshalAs(UnmanagedType.BStr)] string Key);
        
        [DispId(117)]
        void AppendValueAsTick([MarshalAs(UnmanagedType.BStr)] string Name, double JDate, double Value);
        
        [DispId(118)]
        int GetRecordByJDate(double JDate);
        
        /// <summary>
        /// Both colors are OLE_COLOR uints, unlike set_SeriesColor, which takes an int.
        /// </summary>
        [DispId(119)]
        void SetSeriesUpDownColors([MarshalAs(UnmanagedType.BStr)] string Name, [ComAliasName("stdole.OLE_COLOR")] uint UpColor, [ComAliasName("stdole.OLE_COLOR")] uint DownColor);
        
        /// <summary>
        /// Sets both endpoints in one call, in the order start record, start value, end record, end
        /// value, which interleaves the types as int, double, int, double.
        /// </summary>
        [DispId(120)]
        void SetObjectPosition(ObjectType ObjectType, [MarshalAs(UnmanagedType.BStr)] string Key, int StartRecord, double StartValue, int EndRecord, double EndValue);
        
        [DispId(172)]
        bool get_SeriesVisible([MarshalAs(UnmanagedType.BStr)] string Name);
        
        [DispId(172)]
        void set_SeriesVisible([MarshalAs(UnmanagedType.BStr)] string Name, bool p1);
        
        [DispId(121)]
        double GetYValueByPixel(int Pixel);
        
        /// <summary>
        /// Has only a getter, so series names are readable by index but not assignable through it.
        /// </summary>
        [return: MarshalAs(UnmanagedType.BStr)]
        [DispId(173)]
        string get_SeriesName(int Index);
        
        [DispId(122)]
        int GetIndicatorCountByType(Indicator IndicatorType);
        
        [DispId(123)]
        void ResetBarColors();
        
        /// <summary>
        /// The numeric suffix pairs the record-based and date-based variants: GetPriceStyleValue1
        /// matches GetPriceStyleValueByJDate1. The DispIds themselves run 124 to 129 in an order
        /// that does not follow the suffixes.
        /// </summary>
        [DispId(124)]
        double GetPriceStyleValueByJDate2(double JDate);
        
        [DispId(125)]
        double GetPriceStyleValue1(int Record);
        
        [DispId(126)]
        double GetPriceStyleValue2(int Record);
        
        [DispId(127)]
        double GetPriceStyleValueByJDate1(double JDate);
        
        [DispId(128)]
        double GetPriceStyleValueByJDate3(double JDate);
        
        [DispId(129)]
        double GetPriceStyleValue3(int Record);
        
        [DispId(130)]
        void EnumSeries();
        
        [DispId(131)]
        void MoveSeries([MarshalAs(UnmanagedType.BStr)] string Name, int FromPanel, int ToPanel);
        
        [DispId(132)]
        void EditValueByRecord([MarshalAs(UnmanagedType.BStr)] string Name, int Record, double Value);
        
        [DispId(133)]
        void RecalculateIndicators();
        
        [DispId(134)]
        void DrawLineStudy(StudyType Type, [MarshalAs(UnmanagedType.BStr)] string Key);
        
        /// <summary>
        /// Takes a starting record and two series names. CrossOverValue below has the identical
        /// signature but returns a double instead of an int.
        /// </summary>
        [DispId(135)]
        int CrossOverRecord(int Record, [MarshalAs(UnmanagedType.BStr)] string Series1, [MarshalAs(UnmanagedType.BStr)] string Series2);
        
        [DispId(136)]
        double CrossOverValue(int Record, [MarshalAs(UnmanagedType.BStr)] string Series1, [MarshalAs(UnmanagedType.BStr)] string Series2);
        
        [DispId(174)]
        double get_LineStudyParam([MarshalAs(UnmanagedType.BStr)] string Key, short ParamNum);
        
        [DispId(174)]
        void set_LineStudyParam([MarshalAs(UnmanagedType.BStr)] string Key, short ParamNum, double p2);
        
        [DispId(137)]
        bool IsSelected([MarshalAs(UnmanagedType.BStr)] string Key);
        
        [DispId(138)]
        int SaveGeneralTemplate([MarshalAs(UnmanagedType.BStr)] string FileName);
        
        [DispId(139)]
        int LoadGeneralTemplate([MarshalAs(UnmanagedType.BStr)] string FileName);
        
        [DispId(140)]
        int SaveObjectTemplate([MarshalAs(UnmanagedType.BStr)] string FileName);
        
        [DispId(141)]
        int LoadObjectTemplate([MarshalAs(UnmanagedType.BStr)] string FileName);
        
        [DispId(142)]
        int GetObjectCount(ObjectType Type);
        
        [DispId(143)]
        void ClearAllSeries();
        
        /// <summary>
        /// The three AddCustomIndDlgIndProp variants differ only in the default value's type and
        /// each returns a short.
        /// </summary>
        [DispId(144)]
        short AddCustomIndDlgIndPropStr([MarshalAs(UnmanagedType.BStr)] string IndicatorName, ParamType ParamType, [MarshalAs(UnmanagedType.BStr)] string DefValue);
        
        [DispId(145)]
        short AddCustomIndDlgIndPropInt([MarshalAs(UnmanagedType.BStr)] string IndicatorName, ParamType ParamType, int DefValue);
        
        [DispId(146)]
        short AddCustomIndDlgIndPropDbl([MarshalAs(UnmanagedType.BStr)] string IndicatorName, ParamType ParamType, double DefValue);
        
        /// <summary>
        /// Data is marshalled as a VARIANT, so a managed array passed here travels as a SAFEARRAY
        /// inside that VARIANT. Append is a VARIANT_BOOL.
        /// </summary>
        [DispId(147)]
        int SetCustomIndicatorData([MarshalAs(UnmanagedType.BStr)] string IndicatorName, [MarshalAs(UnmanagedType.Struct)] object Data, bool Append);
        
        /// <summary>
        /// Key comes before ObjectType here and in ObjectFillStyle, the reverse of get_ObjectColor
        /// and the other object accessors.
        /// </summary>
        [DispId(175)]
        ZOrder get_ObjectZOrder([MarshalAs(UnmanagedType.BStr)] string Key, ObjectType ObjectType);
        
        [DispId(175)]
        void set_ObjectZOrder([MarshalAs(UnmanagedType.BStr)] string Key, ObjectType ObjectType, ZOrder p2);
        
        [DispId(176)]
        FillStyle get_ObjectFillStyle([MarshalAs(UnmanagedType.BStr)] string Key, ObjectType ObjectType);
        
        [DispId(176)]
        void set_ObjectFillStyle([MarshalAs(UnmanagedType.BStr)] string Key, ObjectType ObjectType, FillStyle p2);
        
        [DispId(148)]
        double GetVisibleMaxValue([MarshalAs(UnmanagedType.BStr)] string Series);
        
        [DispId(149)]
        double GetVisibleMinValue([MarshalAs(UnmanagedType.BStr)] string Series);
        
        /// <summary>
        /// Links a trend-line key to a series name. RemoveTrendLineWatch takes the same pair to
        /// undo the link.
        /// </summary>
        [DispId(150)]
        void AddTrendLineWatch([MarshalAs(UnmanagedType.BStr)] string TrendLineName, [MarshalAs(UnmanagedType.BStr)] string SeriesName);
        
        [DispId(151)]
        void RemoveTrendLineWatch([MarshalAs(UnmanagedType.BStr)] string TrendLineName, [MarshalAs(UnmanagedType.BStr)] string SeriesName);
        
        [DispId(152)]
        Indicator GetIndicatorType([MarshalAs(UnmanagedType.BStr)] string SeriesName);
        
        [DispId(153)]
        void EditJDate(int Record, double JDate);
        
        [DispId(154)]
        double ToJulianDateEx(int nYear, int nMonth, int nDay, int nUHour, int nUMinute, int nUSecond, int nUMilliSecond);
        
        /// <summary>
        /// -552 is the standard OLE dispatch identifier reserved for a control's AboutBox method.
        /// </summary>
        [DispId(-552)]
        void AboutBox();
        
        /// <summary>
        /// The parameter shares the method's name, which C# allows because they live in different
        /// scopes.
        /// </summary>
        [DispId(177)]
        void Freeze(bool Freeze);

        // The properties and SeriesWeight that the AxStockChartX wrapper (AxSTOCKCHARTXLib) reads and writes.

        [DispId(1)]
        bool RealTimeXLabels { get; set; }

        [DispId(2)]
        int ScalePrecision { get; set; }

        [DispId(3)]
        bool UseLineSeriesUpDownColors { get; set; }

        /// <summary>
        /// Strings without an explicit MarshalAs still travel as BSTR, the default for a dispatch
        /// interface. Each property's getter and setter share the single DispId shown.
        /// </summary>
        [DispId(4)]
        string ID { get; set; }

        /// <summary>
        /// Colors in the property block are uint OLE_COLOR values, matching the color method
        /// parameters except SeriesColor and BarColor.
        /// </summary>
        [DispId(33)]
        uint ValuePanelColor { get; set; }

        [DispId(34)]
        uint ChartBackColor { get; set; }

        [DispId(35)]
        uint ChartForeColor { get; set; }

        [DispId(36)]
        uint Gridcolor { get; set; }

        [DispId(37)]
        ScaleType ScaleType { get; set; }

        [DispId(38)]
        string Symbol { get; set; }

        [DispId(39)]
        uint UpColor { get; set; }

        [DispId(40)]
        uint DownColor { get; set; }

        [DispId(41)]
        int ScaleAlignment { get; set; }

        [DispId(42)]
        int WorkspaceRight { get; set; }

        [DispId(43)]
        int WorkspaceLeft { get; set; }

        [DispId(44)]
        bool Changed { get; set; }

        [DispId(45)]
        int VisibleRecordCount { get; set; }

        /// <summary>
        /// A setter is declared for RecordCount and the other counters; this declaration alone does
        /// not show what the control does with a written value.
        /// </summary>
        [DispId(46)]
        int RecordCount { get; set; }

        [DispId(47)]
        int FirstVisibleRecord { get; set; }

        [DispId(48)]
        int LastVisibleRecord { get; set; }

        [DispId(49)]
        int SeriesCount { get; set; }

        [DispId(50)]
        uint LineColor { get; set; }

        [DispId(51)]
        int hWnd { get; set; }

        [DispId(52)]
        int RightDrawingSpacePixels { get; set; }

        [DispId(53)]
        bool DarvasBoxes { get; set; }

        [DispId(54)]
        double DarvasStopPercent { get; set; }

        [DispId(5)]
        bool HorizontalSeparators { get; set; }

        [DispId(6)]
        uint HorizontalSeparatorColor { get; set; }

        [DispId(7)]
        bool ShowRecordsForXLabels { get; set; }

        [DispId(8)]
        bool DisplayTitles { get; set; }

        [DispId(9)]
        bool DisplayTitleBorder { get; set; }

        [DispId(55)]
        int BarWidth { get; set; }

        [DispId(10)]
        string Version { get; set; }

        [DispId(11)]
        bool ThreeDStyle { get; set; }

        [DispId(12)]
        bool YGrid { get; set; }

        /// <summary>
        /// PriceStyle is an enum exchanged as its integer value. Its per-style numbers are reached
        /// through get_PriceStyleParam and set_PriceStyleParam.
        /// </summary>
        [DispId(13)]
        PriceStyle PriceStyle { get; set; }

        [DispId(14)]
        bool XGrid { get; set; }

        [DispId(56)]
        int PanelCount { get; set; }

        [DispId(57)]
        int Alignment { get; set; }

        [DispId(58)]
        int BarInterval { get; set; }

        [DispId(15)]
        bool DisplayInfoText { get; set; }

        [DispId(16)]
        int MaxDisplayRecords { get; set; }

        [DispId(17)]
        bool IgnoreSeriesLengthErrors { get; set; }

        [DispId(18)]
        uint ValueViewGradientTop { get; set; }

        [DispId(19)]
        uint ValueViewGradientBottom { get; set; }

        [DispId(20)]
        bool CrossHairs { get; set; }

        [DispId(21)]
        uint BackGradientTop { get; set; }

        [DispId(22)]
        uint BackGradientBottom { get; set; }

        [DispId(23)]
        MousePointer MousePointer { get; set; }

        [DispId(24)]
        uint CandleDownOutlineColor { get; set; }

        [DispId(25)]
        uint CandleUpOutlineColor { get; set; }

        [DispId(59)]
        bool UserEditing { get; set; }

        [DispId(26)]
        bool UseVolumeUpDownColors { get; set; }

        [DispId(27)]
        double BarStartTime { get; set; }

        [DispId(28)]
        double YScaleMinTick { get; set; }

        [DispId(60)]
        string SelectedKey { get; set; }

        [DispId(61)]
        ObjectType SelectedType { get; set; }

        [DispId(29)]
        int TextAreaFontSize { get; set; }

        [DispId(30)]
        string TextAreaFontName { get; set; }

        /// <summary>
        /// CurrentPanel is a short, while panel parameters elsewhere are int. Passing it to those
        /// members widens implicitly, but assigning an int panel back needs an explicit cast.
        /// </summary>
        [DispId(62)]
        short CurrentPanel { get; set; }

        [DispId(31)]
        string VolumePostfixLetter { get; set; }

        [DispId(32)]
        bool ExtraTimePrecision { get; set; }

        /// <summary>
        /// Unlike every other member here, this pair carries no DispId attribute, so its dispatch
        /// identifier is not pinned by this declaration.
        /// </summary>
        int get_SeriesWeight([MarshalAs(UnmanagedType.BStr)] string Name);

        void set_SeriesWeight([MarshalAs(UnmanagedType.BStr)] string Name, int p1);
    }
}
