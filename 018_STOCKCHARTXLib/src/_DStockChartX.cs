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
        
        [DispId(99)]
        void AppendValue([MarshalAs(UnmanagedType.BStr)] string Name, double JDate, double Value);
        
        [DispId(63)]
        void EditValue([MarshalAs(UnmanagedType.BStr)] string Name, double JDate, double Value);
        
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
        
        [DispId(70)]
        double GetValue([MarshalAs(UnmanagedType.BStr)] string Name, int Record);
        
        [DispId(71)]
        double GetValueByJDate([MarshalAs(UnmanagedType.BStr)] string Name, double JDate);
        
        [DispId(72)]
        double ToJulianDate(int nYear, int nMonth, int nDay, int nUHour, int nUMinute, int nUSecond);
        
        [DispId(73)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string FromJulianDate(double JulianDate);
        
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
        
        [DispId(86)]
        void AddSymbolObject(int Panel, double Value, int Record, SymbolType Type, [MarshalAs(UnmanagedType.BStr)] string Key, [MarshalAs(UnmanagedType.BStr)] string Text);
        
        [DispId(87)]
        void AddUserSymbolObject(SymbolType Type, [MarshalAs(UnmanagedType.BStr)] string Key, [MarshalAs(UnmanagedType.BStr)] string Text);
        
        [DispId(88)]
        void AddStaticText(int Panel, [MarshalAs(UnmanagedType.BStr)] string Text, [MarshalAs(UnmanagedType.BStr)] string Key, [ComAliasName("stdole.OLE_COLOR")] uint Color, bool Selectable, int X, int Y);
        
        [DispId(89)]
        void AddUserDefinedText([MarshalAs(UnmanagedType.BStr)] string Key);
        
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
        
        [DispId(156)]
        int get_PanelY1(int Panel);
        
        [DispId(156)]
        void set_PanelY1(int Panel, int p1);
        
        [DispId(157)]
        int get_PanelY2(int Panel);
        
        [DispId(157)]
        void set_PanelY2(int Panel, int p1);
        
        [return: ComAliasName("stdole.OLE_COLOR")]
        [DispId(158)]
        uint get_ObjectColor(ObjectType ObjectType, [MarshalAs(UnmanagedType.BStr)] string Key);
        
        [DispId(158)]
        void set_ObjectColor(ObjectType ObjectType, [MarshalAs(UnmanagedType.BStr)] string Key, [ComAliasName("stdole.OLE_COLOR")] uint p2);
        
        [DispId(159)]
        bool get_ObjectSelectable(ObjectType ObjectType, [MarshalAs(UnmanagedType.BStr)] string Key);
        
        [DispId(159)]
        void set_ObjectSelectable(ObjectType ObjectType, [MarshalAs(UnmanagedType.BStr)] string Key, bool p2);
        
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
        
        [DispId(166)]
        int get_SeriesColor([MarshalAs(UnmanagedType.BStr)] string Name);
        
        [DispId(166)]
        void set_SeriesColor([MarshalAs(UnmanagedType.BStr)] string Name, int p1);
        
        [DispId(96)]
        int GetYPixel(int Panel, double Value);
        
        [DispId(167)]
        int get_BarColor(int Record, [MarshalAs(UnmanagedType.BStr)] string Name);
        
        [DispId(167)]
        void set_BarColor(int Record, [MarshalAs(UnmanagedType.BStr)] string Name, int p2);
        
        [DispId(97)]
        void DrawTrendLine(int Panel, double LeftValue, int LeftRecord, double RightValue, int RightRecord, [MarshalAs(UnmanagedType.BStr)] string Key);
        
        [DispId(98)]
        bool AddIndicatorSeries(Indicator IndicatorType, [MarshalAs(UnmanagedType.BStr)] string Key, int Panel, bool UserParams);
        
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
        
        [DispId(119)]
        void SetSeriesUpDownColors([MarshalAs(UnmanagedType.BStr)] string Name, [ComAliasName("stdole.OLE_COLOR")] uint UpColor, [ComAliasName("stdole.OLE_COLOR")] uint DownColor);
        
        [DispId(120)]
        void SetObjectPosition(ObjectType ObjectType, [MarshalAs(UnmanagedType.BStr)] string Key, int StartRecord, double StartValue, int EndRecord, double EndValue);
        
        [DispId(172)]
        bool get_SeriesVisible([MarshalAs(UnmanagedType.BStr)] string Name);
        
        [DispId(172)]
        void set_SeriesVisible([MarshalAs(UnmanagedType.BStr)] string Name, bool p1);
        
        [DispId(121)]
        double GetYValueByPixel(int Pixel);
        
        [return: MarshalAs(UnmanagedType.BStr)]
        [DispId(173)]
        string get_SeriesName(int Index);
        
        [DispId(122)]
        int GetIndicatorCountByType(Indicator IndicatorType);
        
        [DispId(123)]
        void ResetBarColors();
        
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
        
        [DispId(144)]
        short AddCustomIndDlgIndPropStr([MarshalAs(UnmanagedType.BStr)] string IndicatorName, ParamType ParamType, [MarshalAs(UnmanagedType.BStr)] string DefValue);
        
        [DispId(145)]
        short AddCustomIndDlgIndPropInt([MarshalAs(UnmanagedType.BStr)] string IndicatorName, ParamType ParamType, int DefValue);
        
        [DispId(146)]
        short AddCustomIndDlgIndPropDbl([MarshalAs(UnmanagedType.BStr)] string IndicatorName, ParamType ParamType, double DefValue);
        
        [DispId(147)]
        int SetCustomIndicatorData([MarshalAs(UnmanagedType.BStr)] string IndicatorName, [MarshalAs(UnmanagedType.Struct)] object Data, bool Append);
        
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
        
        [DispId(-552)]
        void AboutBox();
        
        [DispId(177)]
        void Freeze(bool Freeze);
    }
}
