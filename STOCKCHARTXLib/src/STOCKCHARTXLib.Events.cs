namespace STOCKCHARTXLib
{
    /// <summary>
    /// The coclass interface that StockChartXClass implements.
    /// </summary>
    public interface StockChartX : _DStockChartX, _DStockChartXEvents_Event
    {
    }

    /// <summary>
    /// The event interface of the coclass; the wrapper (AxSTOCKCHARTXLib) takes the events through the sink below.
    /// </summary>
    public interface _DStockChartXEvents_Event
    {
    }

    /// <summary>
    /// The event sink the chart calls (AxStockChartXEventMulticaster in AxSTOCKCHARTXLib implements it): the
    /// events the chart raises and the hosts handle.
    /// </summary>
    public interface _DStockChartXEvents
    {
        void Click();

        void EnumIndicator(int indicatorID, string indicatorName);

        void HideDialog();

        void OnChar(int nChar);

        void OnKeyUp(int nChar);

        void Zoom();

        void Scroll();
    }
}
