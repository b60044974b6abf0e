/*
 * Declares a managed class that stands for a COM chart control, with no managed code of its own:
 * the runtime carries each extern member to the COM object created from the class GUID and
 * marshals strings as COM BSTRs. Values are stored in named series, and each call names its series
 * with the same Name string; they are read back by int record index or by a double date key. Drawn
 * objects such as trend lines, symbols, text and line studies are found by a string key, usually
 * with an ObjectType, and their settings are read and written through get_/set_ method pairs.
 * Events from the control reach managed handlers through the _DStockChartXEvents source interface,
 * which the class also implements.
 */
namespace STOCKCHARTXLib {
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    
    
    /// <summary>
    /// ComImport with the Guid makes new StockChartXClass() create the COM object registered under
    /// that class id, not a managed object. The TypeLibType flags mark the coclass as creatable,
    /// licensed and a control. ClassInterfaceType.None means no class interface is generated, so
    /// callers reach the members through the interfaces listed on the class. The
    /// ComSourceInterfaces string names the event interface and ends in two null characters, which
    /// that attribute's list format needs.
    /// </summary>
    [ComImport()]
    [Guid("89D9AAAF-DC4F-4F72-ACF3-D2EDB8644A44")]
    [ClassInterface(ClassInterfaceType.None)]
    [ComSourceInterfaces("STOCKCHARTXLib._DStockChartXEvents\0\0")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate | TypeLibTypeFlags.FLicensed | TypeLibTypeFlags.FControl)]
    public class StockChartXClass : _DStockChartX, StockChartX, _DStockChartXEvents_Event {
        
        /// <summary>
        /// None of these members has a managed body: InternalCall leaves the call to the runtime,
        /// which passes it to the COM object. In a late-bound dispatch call the DispId picks the
        /// member, not the method name. A member added here must therefore carry the same attribute
        /// pair and the id the component uses. AppendValue takes the series name, a double date key
        /// and the value; the name is a plain BSTR, so the compiler does not check it.
        /// </summary>
        [DispId(99)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void AppendValue([MarshalAs(UnmanagedType.BStr)] string Name, double JDate, double Value);
        
        /// <summary>
        /// Finds the point to change by its double date key, while EditValueByRecord takes the int
        /// record index instead. The two methods have the same shape (string, number, double), and
        /// an int record passed here would widen to double without a compiler error.
        /// </summary>
        [DispId(63)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void EditValue([MarshalAs(UnmanagedType.BStr)] string Name, double JDate, double Value);
        
        /// <summary>
        /// Takes a single series name, while ClearAllSeries takes no argument and covers every
        /// series together.
        /// </summary>
        [DispId(64)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void ClearValues([MarshalAs(UnmanagedType.BStr)] string Name);
        
        /// <summary>
        /// Takes no arguments and returns nothing, so the caller gets no sign of whether anything
        /// was redrawn.
        /// </summary>
        [DispId(65)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void Update();
        
        /// <summary>
        /// Removes one series by name, while RemoveAllSeries takes no name at all.
        /// </summary>
        [DispId(100)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void RemoveSeries([MarshalAs(UnmanagedType.BStr)] string Name);
        
        /// <summary>
        /// ScrollLeft and ScrollRight take a count of records, not pixels. The int count is sent to
        /// the control unchanged, with no range check on the managed side.
        /// </summary>
        [DispId(66)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void ScrollLeft(int Records);
        
        [DispId(67)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void ScrollRight(int Records);
        
        /// <summary>
        /// ZoomIn and ZoomOut also take a record count, and ResetZoom and ZoomUserDefined take
        /// none.
        /// </summary>
        [DispId(68)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void ZoomIn(int Records);
        
        [DispId(69)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void ZoomOut(int Records);
        
        /// <summary>
        /// Reads one value of the named series by int record index. GetValueByJDate reads by the
        /// double date key, and GetRecordByJDate turns a date key into the record index that this
        /// method needs.
        /// </summary>
        [DispId(70)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern double GetValue([MarshalAs(UnmanagedType.BStr)] string Name, int Record);
        
        [DispId(71)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern double GetValueByJDate([MarshalAs(UnmanagedType.BStr)] string Name, double JDate);
        
        /// <summary>
        /// Builds the double date key from six int parts. FromJulianDate returns a string, not
        /// those parts, so going back from a key means parsing that string. ToJulianDateEx adds a
        /// seventh part for milliseconds.
        /// </summary>
        [DispId(72)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern double ToJulianDate(int nYear, int nMonth, int nDay, int nUHour, int nUMinute, int nUSecond);
        
        [return: MarshalAs(UnmanagedType.BStr)]
        [DispId(73)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern string FromJulianDate(double JulianDate);
        
        /// <summary>
        /// Panel is an int index shared with the other panel-taking calls. The int result is the
        /// only value AddSeries hands back to the caller.
        /// </summary>
        [DispId(101)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern int AddSeries([MarshalAs(UnmanagedType.BStr)] string Name, SeriesType Type, int Panel);

        /// <summary>
        /// Takes no arguments and returns an int. Panels are addressed elsewhere only by int
        /// indexes like the one this call returns.
        /// </summary>
        [DispId(74)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern int AddChartPanel();
        
        [DispId(75)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void ResetZoom();
        
        [DispId(76)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void RemoveAllSeries();
        
        [DispId(77)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void ZoomUserDefined();
        
        /// <summary>
        /// SaveFile, LoadFile and the template calls further down return an int result, not void.
        /// That int is the caller's only direct feedback from each of those calls.
        /// </summary>
        [DispId(78)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern int SaveFile([MarshalAs(UnmanagedType.BStr)] string FileName);
        
        [DispId(79)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern int LoadFile([MarshalAs(UnmanagedType.BStr)] string FileName);
        
        [DispId(80)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void ClearDrawings();
        
        /// <summary>
        /// Takes a series name and a value, but no record or date key.
        /// </summary>
        [DispId(81)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void ShowLastTick([MarshalAs(UnmanagedType.BStr)] string Series, double Value);
        
        /// <summary>
        /// Works on one panel at a time, addressed by its int index.
        /// </summary>
        [DispId(82)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void ReDrawYScale(int Panel);
        
        /// <summary>
        /// Maps a series name to the int panel index that the panel-taking calls use. This lets a
        /// caller find a series' panel without tracking it from AddSeries.
        /// </summary>
        [DispId(83)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern int GetPanelBySeriesName([MarshalAs(UnmanagedType.BStr)] string Series);
        
        [DispId(84)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void PrintChart();
        
        /// <summary>
        /// Removes a symbol by the string Key given when it was added, so keys must be kept by the
        /// caller.
        /// </summary>
        [DispId(85)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void RemoveSymbolObject([MarshalAs(UnmanagedType.BStr)] string Key);
        
        /// <summary>
        /// Places a symbol at a panel, a double value and an int record. Value comes before Record,
        /// and an int record passed in the Value slot widens to double without error. A double
        /// passed in the Record slot does not compile without a cast. Key is how RemoveSymbolObject
        /// and the object accessors find the symbol later.
        /// </summary>
        [DispId(86)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void AddSymbolObject(
            int Panel, 
            double Value, 
            int Record, 
            SymbolType Type, 
            [MarshalAs(UnmanagedType.BStr)] string Key, 
            [MarshalAs(UnmanagedType.BStr)] string Text);
        
        /// <summary>
        /// Unlike AddSymbolObject, it takes no panel, value or record; only the type, key and text
        /// are sent.
        /// </summary>
        [DispId(87)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void AddUserSymbolObject(
            SymbolType Type, 
            [MarshalAs(UnmanagedType.BStr)] string Key, 
            [MarshalAs(UnmanagedType.BStr)] string Text);
        
        /// <summary>
        /// Color is a uint tagged with the stdole OLE_COLOR alias, and X and Y are int pixel
        /// positions, not a record and a value. Text comes before Key here, and both are strings,
        /// so swapping them compiles and passes the wrong string.
        /// </summary>
        [DispId(88)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void AddStaticText(
            int Panel, 
            [MarshalAs(UnmanagedType.BStr)] string Text, 
            [MarshalAs(UnmanagedType.BStr)] string Key, 
            [ComAliasName("stdole.OLE_COLOR")] uint Color, 
            bool Selectable, 
            int X, 
            int Y);
        
        [DispId(89)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void AddUserDefinedText([MarshalAs(UnmanagedType.BStr)] string Key);
        
        /// <summary>
        /// Removes an object by the pair of ObjectType and Key. The same key string under a
        /// different ObjectType is a different argument pair.
        /// </summary>
        [DispId(90)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void RemoveObject(ObjectType ObjectType, [MarshalAs(UnmanagedType.BStr)] string Key);
        
        [DispId(91)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void AddUserTrendLine([MarshalAs(UnmanagedType.BStr)] string Key);
        
        /// <summary>
        /// Takes only a file name and returns nothing, unlike SaveFile, which returns an int.
        /// </summary>
        [DispId(92)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void SaveChartBitmap([MarshalAs(UnmanagedType.BStr)] string FileName);
        
        /// <summary>
        /// Takes a series name and a record index and returns the double date key, the reverse of
        /// GetRecordByJDate.
        /// </summary>
        [DispId(93)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern double GetJDate([MarshalAs(UnmanagedType.BStr)] string Name, int Record);
        
        [DispId(94)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void ForcePaint();
        
        /// <summary>
        /// Takes only a record, while GetYPixel needs a panel as well as a value. Placing a point
        /// (Record, Value) on a panel therefore takes both calls.
        /// </summary>
        [DispId(95)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern int GetXPixel(int Record);
        
        /// <summary>
        /// C# cannot declare a named property with parameters, so this indexed COM property is
        /// split into get_/set_ methods. The methods carry SpecialName and share one DispId. In
        /// each setter the new value is the last parameter (p1 or p2), after the index arguments.
        /// The same pattern repeats for every get_/set_ pair below that shares a DispId.
        /// </summary>
        [SpecialName]
        [DispId(156)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern int get_PanelY1(int Panel);
        
        [SpecialName]
        [DispId(156)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void set_PanelY1(int Panel, int p1);
        
        [SpecialName]
        [DispId(157)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern int get_PanelY2(int Panel);
        
        [SpecialName]
        [DispId(157)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void set_PanelY2(int Panel, int p1);
        
        /// <summary>
        /// Object colors are uint values with the OLE_COLOR alias. The object is chosen by
        /// ObjectType first and Key second, the same order RemoveObject uses.
        /// </summary>
        [return: ComAliasName("stdole.OLE_COLOR")]
        [SpecialName]
        [DispId(158)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern uint get_ObjectColor(ObjectType ObjectType, [MarshalAs(UnmanagedType.BStr)] string Key);
        
        [SpecialName]
        [DispId(158)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void set_ObjectColor(ObjectType ObjectType, [MarshalAs(UnmanagedType.BStr)] string Key, [ComAliasName("stdole.OLE_COLOR")] uint p2);
        
        /// <summary>
        /// A per-object flag, found by ObjectType and Key like ObjectColor. AddStaticText takes a
        /// Selectable bool at creation, and this pair reads or changes that kind of flag later.
        /// </summary>
        [SpecialName]
        [DispId(159)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern bool get_ObjectSelectable(ObjectType ObjectType, [MarshalAs(UnmanagedType.BStr)] string Key);
        
        [SpecialName]
        [DispId(159)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void set_ObjectSelectable(ObjectType ObjectType, [MarshalAs(UnmanagedType.BStr)] string Key, bool p2);
        
        /// <summary>
        /// Indexed by series name. It takes the same SeriesType enum that AddSeries takes when the
        /// series is created.
        /// </summary>
        [SpecialName]
        [DispId(160)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern SeriesType get_SeriesType([MarshalAs(UnmanagedType.BStr)] string Name);
        
        [SpecialName]
        [DispId(160)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void set_SeriesType([MarshalAs(UnmanagedType.BStr)] string Name, SeriesType p1);
        
        /// <summary>
        /// Style is a plain int here, while object fill and z-order use the FillStyle and ZOrder
        /// enums.
        /// </summary>
        [SpecialName]
        [DispId(161)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern int get_SeriesStyle([MarshalAs(UnmanagedType.BStr)] string Name);
        
        [SpecialName]
        [DispId(161)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void set_SeriesStyle([MarshalAs(UnmanagedType.BStr)] string Name, int p1);
        
        /// <summary>
        /// Its string index parameter is named Name, but it comes in the same place as the Key that
        /// the other object accessors take after ObjectType.
        /// </summary>
        [return: MarshalAs(UnmanagedType.BStr)]
        [SpecialName]
        [DispId(162)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern string get_ObjectText(ObjectType ObjectType, [MarshalAs(UnmanagedType.BStr)] string Name);
        
        [SpecialName]
        [DispId(162)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void set_ObjectText(ObjectType ObjectType, [MarshalAs(UnmanagedType.BStr)] string Name, [MarshalAs(UnmanagedType.BStr)] string p2);
        
        /// <summary>
        /// ObjectWeight and ObjectStyle are int-valued indexed properties found by ObjectType and
        /// Name, with the new value last in the setter.
        /// </summary>
        [SpecialName]
        [DispId(163)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern int get_ObjectWeight(ObjectType ObjectType, [MarshalAs(UnmanagedType.BStr)] string Name);
        
        [SpecialName]
        [DispId(163)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void set_ObjectWeight(ObjectType ObjectType, [MarshalAs(UnmanagedType.BStr)] string Name, int p2);
        
        [SpecialName]
        [DispId(164)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern int get_ObjectStyle(ObjectType ObjectType, [MarshalAs(UnmanagedType.BStr)] string Name);
        
        [SpecialName]
        [DispId(164)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void set_ObjectStyle(ObjectType ObjectType, [MarshalAs(UnmanagedType.BStr)] string Name, int p2);
        
        /// <summary>
        /// A bool per series, addressed by its name.
        /// </summary>
        [SpecialName]
        [DispId(165)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern bool get_ShareScale([MarshalAs(UnmanagedType.BStr)] string Series);
        
        [SpecialName]
        [DispId(165)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void set_ShareScale([MarshalAs(UnmanagedType.BStr)] string Series, bool p1);
        
        /// <summary>
        /// Series color is typed int, not the OLE_COLOR uint used for object and up/down colors.
        /// Moving a color between the two kinds needs an explicit cast.
        /// </summary>
        [SpecialName]
        [DispId(166)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern int get_SeriesColor([MarshalAs(UnmanagedType.BStr)] string Name);
        
        [SpecialName]
        [DispId(166)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void set_SeriesColor([MarshalAs(UnmanagedType.BStr)] string Name, int p1);
        
        /// <summary>
        /// Takes a panel because a y position depends on that panel. GetYValueByPixel takes only a
        /// pixel and no panel.
        /// </summary>
        [DispId(96)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern int GetYPixel(int Panel, double Value);
        
        /// <summary>
        /// Indexed by Record first and Name second, the reverse of most calls, where the name
        /// leads. An int and a string cannot be swapped by mistake without a compile error, and the
        /// color is an int like SeriesColor.
        /// </summary>
        [SpecialName]
        [DispId(167)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern int get_BarColor(int Record, [MarshalAs(UnmanagedType.BStr)] string Name);
        
        [SpecialName]
        [DispId(167)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void set_BarColor(int Record, [MarshalAs(UnmanagedType.BStr)] string Name, int p2);
        
        /// <summary>
        /// Each end is given as a value and then a record. An int record passed where a double
        /// value is expected widens without error. SetObjectPosition takes record before value, so
        /// arguments copied between the two calls must be reordered.
        /// </summary>
        [DispId(97)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void DrawTrendLine(int Panel, double LeftValue, int LeftRecord, double RightValue, int RightRecord, [MarshalAs(UnmanagedType.BStr)] string Key);
        
        /// <summary>
        /// Returns a bool, unlike AddSeries, which returns an int. Key names the indicator for the
        /// IndProp accessors and ShowIndicatorDialog.
        /// </summary>
        [DispId(98)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern bool AddIndicatorSeries(Indicator IndicatorType, [MarshalAs(UnmanagedType.BStr)] string Key, int Panel, bool UserParams);
        
        /// <summary>
        /// IndPropStr, IndPropDbl and IndPropInt are indexed by Key and a short ParamNum. A
        /// constant such as 2 converts to short implicitly, but an int variable needs a cast.
        /// </summary>
        [return: MarshalAs(UnmanagedType.BStr)]
        [SpecialName]
        [DispId(168)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern string get_IndPropStr([MarshalAs(UnmanagedType.BStr)] string Key, short ParamNum);
        
        [SpecialName]
        [DispId(168)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void set_IndPropStr([MarshalAs(UnmanagedType.BStr)] string Key, short ParamNum, [MarshalAs(UnmanagedType.BStr)] string p2);
        
        [SpecialName]
        [DispId(169)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern double get_IndPropDbl([MarshalAs(UnmanagedType.BStr)] string Key, short ParamNum);
        
        [SpecialName]
        [DispId(169)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void set_IndPropDbl([MarshalAs(UnmanagedType.BStr)] string Key, short ParamNum, double p2);
        
        [SpecialName]
        [DispId(170)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern short get_IndPropInt([MarshalAs(UnmanagedType.BStr)] string Key, short ParamNum);
        
        [SpecialName]
        [DispId(170)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void set_IndPropInt([MarshalAs(UnmanagedType.BStr)] string Key, short ParamNum, short p2);
        
        /// <summary>
        /// Takes a help file name and an int topic number and returns nothing.
        /// </summary>
        [DispId(102)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void ShowHelp([MarshalAs(UnmanagedType.BStr)] string chmFileName, int helpTopic);
        
        [DispId(103)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void ShowIndicatorDialog([MarshalAs(UnmanagedType.BStr)] string Key);
        
        /// <summary>
        /// The line has no key. AddHorizontalLine and RemoveHorizontalLine both take only the
        /// (Panel, Value) pair, so removal passes the same panel and double value given when the
        /// line was added.
        /// </summary>
        [DispId(104)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void AddHorizontalLine(int Panel, double Value);
        
        [DispId(105)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void RemoveHorizontalLine(int Panel, double Value);
        
        /// <summary>
        /// An indexed double property by int Index, with no series or panel argument.
        /// </summary>
        [SpecialName]
        [DispId(171)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern double get_PriceStyleParam(int Index);
        
        [SpecialName]
        [DispId(171)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void set_PriceStyleParam(int Index, double p1);
        
        /// <summary>
        /// EnumIndicators, EnumPriceStyles and EnumSeries return void, so they return nothing to
        /// the caller.
        /// </summary>
        [DispId(106)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void EnumIndicators();
        
        /// <summary>
        /// Max comes before Min, and both are doubles, so swapping them still compiles. ResetYScale
        /// takes only the panel.
        /// </summary>
        [DispId(107)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void SetYScale(int Panel, double Max, double Min);
        
        [DispId(108)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void ResetYScale(int Panel);
        
        [DispId(109)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void EnumPriceStyles();
        
        /// <summary>
        /// GetMaxValue and GetMinValue take a series name. GetVisibleMaxValue and
        /// GetVisibleMinValue have the same signature under other names and DispIds.
        /// </summary>
        [DispId(110)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern double GetMaxValue([MarshalAs(UnmanagedType.BStr)] string Series);
        
        /// <summary>
        /// Has the same layout as AddSymbolObject, with a FileName string in place of the
        /// SymbolType. It now has three string arguments in a row (FileName, Key, Text), and
        /// swapping them compiles without error.
        /// </summary>
        [DispId(111)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void AddSymbolObjectFromFile(int Panel, double Value, int Record, [MarshalAs(UnmanagedType.BStr)] string FileName, [MarshalAs(UnmanagedType.BStr)] string Key, [MarshalAs(UnmanagedType.BStr)] string Text);
        
        [DispId(112)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern double GetMinValue([MarshalAs(UnmanagedType.BStr)] string Series);
        
        /// <summary>
        /// GetObjectStartRecord, GetObjectEndRecord, GetObjectStartValue and GetObjectEndValue each
        /// return one of the four numbers that SetObjectPosition takes. They use the same
        /// ObjectType and Key pair.
        /// </summary>
        [DispId(113)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern int GetObjectStartRecord(ObjectType ObjectType, [MarshalAs(UnmanagedType.BStr)] string Key);
        
        [DispId(114)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern int GetObjectEndRecord(ObjectType ObjectType, [MarshalAs(UnmanagedType.BStr)] string Key);
        
        [DispId(115)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern double GetObjectStartValue(ObjectType ObjectType, [MarshalAs(UnmanagedType.BStr)] string Key);
        
        [DispId(116)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern double GetObjectEndValue(ObjectType ObjectType, [MarshalAs(UnmanagedType.BStr)] string Key);
        
        /// <summary>
        /// Has exactly the signature of AppendValue under a different DispId, so the compiler
        /// cannot tell a call meant for one from a call meant for the other.
        /// </summary>
        [DispId(117)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void AppendValueAsTick([MarshalAs(UnmanagedType.BStr)] string Name, double JDate, double Value);
        
        /// <summary>
        /// Turns a double date key into the int record index that GetValue, GetJDate and the other
        /// record-based calls take.
        /// </summary>
        [DispId(118)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern int GetRecordByJDate(double JDate);
        
        /// <summary>
        /// Sets both colors in one call, each as an OLE_COLOR-aliased uint.
        /// </summary>
        [DispId(119)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void SetSeriesUpDownColors([MarshalAs(UnmanagedType.BStr)] string Name, [ComAliasName("stdole.OLE_COLOR")] uint UpColor, [ComAliasName("stdole.OLE_COLOR")] uint DownColor);
        
        /// <summary>
        /// Takes start and end positions as record then value, the reverse of DrawTrendLine. An int
        /// passed for a value widens without error, but a double passed for a record does not
        /// compile without a cast.
        /// </summary>
        [DispId(120)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void SetObjectPosition(ObjectType ObjectType, [MarshalAs(UnmanagedType.BStr)] string Key, int StartRecord, double StartValue, int EndRecord, double EndValue);
        
        /// <summary>
        /// A per-series bool, read and written by series name.
        /// </summary>
        [SpecialName]
        [DispId(172)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern bool get_SeriesVisible([MarshalAs(UnmanagedType.BStr)] string Name);
        
        [SpecialName]
        [DispId(172)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void set_SeriesVisible([MarshalAs(UnmanagedType.BStr)] string Name, bool p1);
        
        [DispId(121)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern double GetYValueByPixel(int Pixel);
        
        /// <summary>
        /// Has a getter and no setter. With an int Index it reads series names by position, and
        /// SeriesCount is the int property of the same name.
        /// </summary>
        [return: MarshalAs(UnmanagedType.BStr)]
        [SpecialName]
        [DispId(173)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern string get_SeriesName(int Index);
        
        /// <summary>
        /// Counts indicators of a given Indicator enum value; GetIndicatorType maps a series name
        /// back to that enum.
        /// </summary>
        [DispId(122)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern int GetIndicatorCountByType(Indicator IndicatorType);
        
        [DispId(123)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void ResetBarColors();
        
        /// <summary>
        /// The price-style values come in three numbered slots, each readable by int record or by
        /// double date key. Each of the six methods has its own DispId.
        /// </summary>
        [DispId(124)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern double GetPriceStyleValueByJDate2(double JDate);
        
        [DispId(125)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern double GetPriceStyleValue1(int Record);
        
        [DispId(126)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern double GetPriceStyleValue2(int Record);
        
        [DispId(127)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern double GetPriceStyleValueByJDate1(double JDate);
        
        [DispId(128)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern double GetPriceStyleValueByJDate3(double JDate);
        
        [DispId(129)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern double GetPriceStyleValue3(int Record);
        
        [DispId(130)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void EnumSeries();
        
        /// <summary>
        /// Takes both the source and the target panel, not just the target.
        /// </summary>
        [DispId(131)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void MoveSeries([MarshalAs(UnmanagedType.BStr)] string Name, int FromPanel, int ToPanel);
        
        /// <summary>
        /// Edits by int record index; EditValue edits by double date key.
        /// </summary>
        [DispId(132)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void EditValueByRecord([MarshalAs(UnmanagedType.BStr)] string Name, int Record, double Value);
        
        /// <summary>
        /// Takes no arguments and returns nothing.
        /// </summary>
        [DispId(133)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void RecalculateIndicators();
        
        /// <summary>
        /// Starts a line study of the given StudyType under Key. LineStudyParam later reads and
        /// writes its double parameters by that key and a short ParamNum.
        /// </summary>
        [DispId(134)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void DrawLineStudy(StudyType Type, [MarshalAs(UnmanagedType.BStr)] string Key);
        
        /// <summary>
        /// CrossOverRecord and CrossOverValue take a record and two series names. The two names are
        /// both strings, so swapping them compiles without error.
        /// </summary>
        [DispId(135)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern int CrossOverRecord(int Record, [MarshalAs(UnmanagedType.BStr)] string Series1, [MarshalAs(UnmanagedType.BStr)] string Series2);
        
        [DispId(136)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern double CrossOverValue(int Record, [MarshalAs(UnmanagedType.BStr)] string Series1, [MarshalAs(UnmanagedType.BStr)] string Series2);
        
        [SpecialName]
        [DispId(174)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern double get_LineStudyParam([MarshalAs(UnmanagedType.BStr)] string Key, short ParamNum);
        
        [SpecialName]
        [DispId(174)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void set_LineStudyParam([MarshalAs(UnmanagedType.BStr)] string Key, short ParamNum, double p2);
        
        /// <summary>
        /// Takes only a Key, with no ObjectType. The SelectedKey and SelectedType properties give
        /// the key together with its type.
        /// </summary>
        [DispId(137)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern bool IsSelected([MarshalAs(UnmanagedType.BStr)] string Key);
        
        [DispId(138)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern int SaveGeneralTemplate([MarshalAs(UnmanagedType.BStr)] string FileName);
        
        [DispId(139)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern int LoadGeneralTemplate([MarshalAs(UnmanagedType.BStr)] string FileName);
        
        [DispId(140)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern int SaveObjectTemplate([MarshalAs(UnmanagedType.BStr)] string FileName);
        
        [DispId(141)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern int LoadObjectTemplate([MarshalAs(UnmanagedType.BStr)] string FileName);
        
        /// <summary>
        /// Counts objects of one ObjectType.
        /// </summary>
        [DispId(142)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern int GetObjectCount(ObjectType Type);
        
        /// <summary>
        /// Takes no name and covers all series together.
        /// </summary>
        [DispId(143)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void ClearAllSeries();
        
        /// <summary>
        /// The AddCustomIndDlgIndProp calls differ only in the type of DefValue. Each returns a
        /// short, the same type that ParamNum uses in the IndProp accessors.
        /// </summary>
        [DispId(144)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern short AddCustomIndDlgIndPropStr([MarshalAs(UnmanagedType.BStr)] string IndicatorName, ParamType ParamType, [MarshalAs(UnmanagedType.BStr)] string DefValue);
        
        [DispId(145)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern short AddCustomIndDlgIndPropInt([MarshalAs(UnmanagedType.BStr)] string IndicatorName, ParamType ParamType, int DefValue);
        
        [DispId(146)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern short AddCustomIndDlgIndPropDbl([MarshalAs(UnmanagedType.BStr)] string IndicatorName, ParamType ParamType, double DefValue);
        
        /// <summary>
        /// UnmanagedType.Struct on an object parameter marshals it as a COM VARIANT. A managed
        /// array passed as Data therefore travels as a SAFEARRAY inside that VARIANT. Append is a
        /// plain bool.
        /// </summary>
        [DispId(147)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern int SetCustomIndicatorData([MarshalAs(UnmanagedType.BStr)] string IndicatorName, [MarshalAs(UnmanagedType.Struct)] object Data, bool Append);
        
        /// <summary>
        /// Key comes before ObjectType here, the reverse of ObjectColor and the other accessors. A
        /// string and an enum cannot be swapped without a compile error, but the order must be kept
        /// in mind when copying calls.
        /// </summary>
        [SpecialName]
        [DispId(175)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern ZOrder get_ObjectZOrder([MarshalAs(UnmanagedType.BStr)] string Key, ObjectType ObjectType);
        
        [SpecialName]
        [DispId(175)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void set_ObjectZOrder([MarshalAs(UnmanagedType.BStr)] string Key, ObjectType ObjectType, ZOrder p2);
        
        /// <summary>
        /// Uses the same Key-then-ObjectType order as ObjectZOrder, with a FillStyle enum value.
        /// </summary>
        [SpecialName]
        [DispId(176)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern FillStyle get_ObjectFillStyle([MarshalAs(UnmanagedType.BStr)] string Key, ObjectType ObjectType);
        
        [SpecialName]
        [DispId(176)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void set_ObjectFillStyle([MarshalAs(UnmanagedType.BStr)] string Key, ObjectType ObjectType, FillStyle p2);
        
        [DispId(148)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern double GetVisibleMaxValue([MarshalAs(UnmanagedType.BStr)] string Series);
        
        [DispId(149)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern double GetVisibleMinValue([MarshalAs(UnmanagedType.BStr)] string Series);
        
        /// <summary>
        /// AddTrendLineWatch and RemoveTrendLineWatch take the trend line key and then a series
        /// name. Both are strings, so swapping them compiles.
        /// </summary>
        [DispId(150)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void AddTrendLineWatch([MarshalAs(UnmanagedType.BStr)] string TrendLineName, [MarshalAs(UnmanagedType.BStr)] string SeriesName);
        
        [DispId(151)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void RemoveTrendLineWatch([MarshalAs(UnmanagedType.BStr)] string TrendLineName, [MarshalAs(UnmanagedType.BStr)] string SeriesName);
        
        /// <summary>
        /// Returns the Indicator enum for a series name, the same enum that AddIndicatorSeries
        /// takes.
        /// </summary>
        [DispId(152)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern Indicator GetIndicatorType([MarshalAs(UnmanagedType.BStr)] string SeriesName);
        
        /// <summary>
        /// Writes a new double date key at an int record, the reverse direction of GetJDate.
        /// </summary>
        [DispId(153)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void EditJDate(int Record, double JDate);
        
        /// <summary>
        /// Takes the six parts of ToJulianDate plus an int millisecond part, under a different
        /// DispId.
        /// </summary>
        [DispId(154)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern double ToJulianDateEx(int nYear, int nMonth, int nDay, int nUHour, int nUMinute, int nUSecond, int nUMilliSecond);
        
        /// <summary>
        /// Uses a negative DispId, outside the positive ids every other numbered member here uses.
        /// </summary>
        [DispId(-552)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void AboutBox();
        
        /// <summary>
        /// The bool parameter has the same name as the method, which C# allows.
        /// </summary>
        [DispId(177)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void Freeze(bool Freeze);

        // The members added to _DStockChartX for the AxStockChartX wrapper (AxSTOCKCHARTXLib).

        [DispId(1)]
        public virtual extern bool RealTimeXLabels { get; set; }

        /// <summary>
        /// These properties have no index parameter, so they are ordinary C# properties with extern
        /// accessors. Their DispIds cover 1 to 62 together, below the method ids that start at 63.
        /// </summary>
        [DispId(2)]
        public virtual extern int ScalePrecision { get; set; }

        /// <summary>
        /// UseLineSeriesUpDownColors, like UseVolumeUpDownColors, is a plain bool with both a
        /// getter and a setter.
        /// </summary>
        [DispId(3)]
        public virtual extern bool UseLineSeriesUpDownColors { get; set; }

        [DispId(4)]
        public virtual extern string ID { get; set; }

        /// <summary>
        /// Color properties are uint, the same type as the OLE_COLOR-aliased uint parameters, so
        /// values pass between them without a cast.
        /// </summary>
        [DispId(33)]
        public virtual extern uint ValuePanelColor { get; set; }

        [DispId(34)]
        public virtual extern uint ChartBackColor { get; set; }

        [DispId(35)]
        public virtual extern uint ChartForeColor { get; set; }

        [DispId(36)]
        public virtual extern uint Gridcolor { get; set; }

        /// <summary>
        /// Has the same name as its ScaleType enum type, which C# resolves by context.
        /// </summary>
        [DispId(37)]
        public virtual extern ScaleType ScaleType { get; set; }

        [DispId(38)]
        public virtual extern string Symbol { get; set; }

        [DispId(39)]
        public virtual extern uint UpColor { get; set; }

        [DispId(40)]
        public virtual extern uint DownColor { get; set; }

        [DispId(41)]
        public virtual extern int ScaleAlignment { get; set; }

        [DispId(42)]
        public virtual extern int WorkspaceRight { get; set; }

        [DispId(43)]
        public virtual extern int WorkspaceLeft { get; set; }

        [DispId(44)]
        public virtual extern bool Changed { get; set; }

        /// <summary>
        /// VisibleRecordCount, RecordCount, FirstVisibleRecord and LastVisibleRecord are int
        /// values, the same type as the Record arguments the methods take.
        /// </summary>
        [DispId(45)]
        public virtual extern int VisibleRecordCount { get; set; }

        [DispId(46)]
        public virtual extern int RecordCount { get; set; }

        [DispId(47)]
        public virtual extern int FirstVisibleRecord { get; set; }

        [DispId(48)]
        public virtual extern int LastVisibleRecord { get; set; }

        /// <summary>
        /// SeriesCount is an int, matching the int Index that get_SeriesName takes.
        /// </summary>
        [DispId(49)]
        public virtual extern int SeriesCount { get; set; }

        [DispId(50)]
        public virtual extern uint LineColor { get; set; }

        /// <summary>
        /// Declared as int, not IntPtr, so passing it to an API that expects a handle takes a
        /// conversion such as new IntPtr(value).
        /// </summary>
        [DispId(51)]
        public virtual extern int hWnd { get; set; }

        [DispId(52)]
        public virtual extern int RightDrawingSpacePixels { get; set; }

        [DispId(53)]
        public virtual extern bool DarvasBoxes { get; set; }

        [DispId(54)]
        public virtual extern double DarvasStopPercent { get; set; }

        [DispId(5)]
        public virtual extern bool HorizontalSeparators { get; set; }

        [DispId(6)]
        public virtual extern uint HorizontalSeparatorColor { get; set; }

        [DispId(7)]
        public virtual extern bool ShowRecordsForXLabels { get; set; }

        [DispId(8)]
        public virtual extern bool DisplayTitles { get; set; }

        [DispId(9)]
        public virtual extern bool DisplayTitleBorder { get; set; }

        [DispId(55)]
        public virtual extern int BarWidth { get; set; }

        [DispId(10)]
        public virtual extern string Version { get; set; }

        [DispId(11)]
        public virtual extern bool ThreeDStyle { get; set; }

        [DispId(12)]
        public virtual extern bool YGrid { get; set; }

        [DispId(13)]
        public virtual extern PriceStyle PriceStyle { get; set; }

        [DispId(14)]
        public virtual extern bool XGrid { get; set; }

        /// <summary>
        /// PanelCount is an int, the same type as the Panel arguments.
        /// </summary>
        [DispId(56)]
        public virtual extern int PanelCount { get; set; }

        [DispId(57)]
        public virtual extern int Alignment { get; set; }

        [DispId(58)]
        public virtual extern int BarInterval { get; set; }

        [DispId(15)]
        public virtual extern bool DisplayInfoText { get; set; }

        [DispId(16)]
        public virtual extern int MaxDisplayRecords { get; set; }

        [DispId(17)]
        public virtual extern bool IgnoreSeriesLengthErrors { get; set; }

        [DispId(18)]
        public virtual extern uint ValueViewGradientTop { get; set; }

        [DispId(19)]
        public virtual extern uint ValueViewGradientBottom { get; set; }

        [DispId(20)]
        public virtual extern bool CrossHairs { get; set; }

        [DispId(21)]
        public virtual extern uint BackGradientTop { get; set; }

        [DispId(22)]
        public virtual extern uint BackGradientBottom { get; set; }

        [DispId(23)]
        public virtual extern MousePointer MousePointer { get; set; }

        [DispId(24)]
        public virtual extern uint CandleDownOutlineColor { get; set; }

        [DispId(25)]
        public virtual extern uint CandleUpOutlineColor { get; set; }

        [DispId(59)]
        public virtual extern bool UserEditing { get; set; }

        [DispId(26)]
        public virtual extern bool UseVolumeUpDownColors { get; set; }

        [DispId(27)]
        public virtual extern double BarStartTime { get; set; }

        [DispId(28)]
        public virtual extern double YScaleMinTick { get; set; }

        /// <summary>
        /// SelectedKey and SelectedType together give the key and ObjectType pair that the object
        /// methods take.
        /// </summary>
        [DispId(60)]
        public virtual extern string SelectedKey { get; set; }

        [DispId(61)]
        public virtual extern ObjectType SelectedType { get; set; }

        [DispId(29)]
        public virtual extern int TextAreaFontSize { get; set; }

        [DispId(30)]
        public virtual extern string TextAreaFontName { get; set; }

        /// <summary>
        /// CurrentPanel is a short, while Panel arguments elsewhere are int. Reading it into an int
        /// widens without error, but assigning an int to it needs a cast.
        /// </summary>
        [DispId(62)]
        public virtual extern short CurrentPanel { get; set; }

        [DispId(31)]
        public virtual extern string VolumePostfixLetter { get; set; }

        [DispId(32)]
        public virtual extern bool ExtraTimePrecision { get; set; }

        /// <summary>
        /// Unlike the other indexed pairs above, get_SeriesWeight and set_SeriesWeight carry
        /// neither SpecialName nor a DispId. They are still called as ordinary methods, with the
        /// new weight as the setter's last parameter.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern int get_SeriesWeight([MarshalAs(UnmanagedType.BStr)] string Name);

        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void set_SeriesWeight([MarshalAs(UnmanagedType.BStr)] string Name, int p1);
    }
}
