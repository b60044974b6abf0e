// The event arguments, their delegates and the event sink of AxStockChartX (as aximp makes them
// beside the wrapper): the fields the hosts read, and the events the chart raises.
using System;

namespace AxSTOCKCHARTXLib
{
	/// <summary>
	/// Each delegate here takes the sender and one argument object of the class that follows it;
	/// host handlers subscribe with these signatures.
	/// </summary>
	public delegate void _DStockChartXEvents_CustomIndicatorNeedDataEventHandler(object sender, _DStockChartXEvents_CustomIndicatorNeedDataEvent e);

	public class _DStockChartXEvents_CustomIndicatorNeedDataEvent
	{
	}

	public delegate void _DStockChartXEvents_DeleteSeriesEventHandler(object sender, _DStockChartXEvents_DeleteSeriesEvent e);

	public class _DStockChartXEvents_DeleteSeriesEvent
	{
	}

	public delegate void _DStockChartXEvents_EnumIndicatorEventHandler(object sender, _DStockChartXEvents_EnumIndicatorEvent e);

	/// <summary>
	/// Built once per EnumIndicator callback by the multicaster, which copies the two sink
	/// arguments into it unchanged.
	/// </summary>
	public class _DStockChartXEvents_EnumIndicatorEvent
	{
		/// <summary>
		/// Public fields, as in the other argument classes here, so a handler reads them directly
		/// and may overwrite them; nothing in this file reads them back after raising.
		/// </summary>
		public int indicatorID;
		public string indicatorName;

		public _DStockChartXEvents_EnumIndicatorEvent(int indicatorID, string indicatorName)
		{
			this.indicatorID = indicatorID;
			this.indicatorName = indicatorName;
		}
	}

	public delegate void _DStockChartXEvents_EnumPriceStyleEventHandler(object sender, _DStockChartXEvents_EnumPriceStyleEvent e);

	public class _DStockChartXEvents_EnumPriceStyleEvent
	{
	}

	public delegate void _DStockChartXEvents_EnumSeriesEventHandler(object sender, _DStockChartXEvents_EnumSeriesEvent e);

	public class _DStockChartXEvents_EnumSeriesEvent
	{
	}

	public delegate void _DStockChartXEvents_ItemDoubleClickEventHandler(object sender, _DStockChartXEvents_ItemDoubleClickEvent e);

	public class _DStockChartXEvents_ItemDoubleClickEvent
	{
	}

	public delegate void _DStockChartXEvents_ItemLeftClickEventHandler(object sender, _DStockChartXEvents_ItemLeftClickEvent e);

	public class _DStockChartXEvents_ItemLeftClickEvent
	{
		/// <summary>
		/// ObjectType is the library's enum; the constructor stores both values as given.
		/// </summary>
		public STOCKCHARTXLib.ObjectType objectType;
		public string name;

		public _DStockChartXEvents_ItemLeftClickEvent(STOCKCHARTXLib.ObjectType objectType, string name)
		{
			this.objectType = objectType;
			this.name = name;
		}
	}

	public delegate void _DStockChartXEvents_ItemMouseMoveEventHandler(object sender, _DStockChartXEvents_ItemMouseMoveEvent e);

	public class _DStockChartXEvents_ItemMouseMoveEvent
	{
	}

	public delegate void _DStockChartXEvents_ItemRightClickEventHandler(object sender, _DStockChartXEvents_ItemRightClickEvent e);

	public class _DStockChartXEvents_ItemRightClickEvent
	{
	}

	public delegate void _DStockChartXEvents_MouseMoveEventHandler(object sender, _DStockChartXEvents_MouseMoveEvent e);

	public class _DStockChartXEvents_MouseMoveEvent
	{
	}

	public delegate void _DStockChartXEvents_OnCharEventHandler(object sender, _DStockChartXEvents_OnCharEvent e);

	public class _DStockChartXEvents_OnCharEvent
	{
		/// <summary>
		/// The character code from the chart's OnChar callback, kept as the int it arrives as.
		/// </summary>
		public int nChar;

		public _DStockChartXEvents_OnCharEvent(int nChar)
		{
			this.nChar = nChar;
		}
	}

	public delegate void _DStockChartXEvents_OnErrorEventHandler(object sender, _DStockChartXEvents_OnErrorEvent e);

	public class _DStockChartXEvents_OnErrorEvent
	{
		public string description;

		public _DStockChartXEvents_OnErrorEvent(string description)
		{
			this.description = description;
		}
	}

	public delegate void _DStockChartXEvents_OnKeyUpEventHandler(object sender, _DStockChartXEvents_OnKeyUpEvent e);

	public class _DStockChartXEvents_OnKeyUpEvent
	{
		public int nChar;

		public _DStockChartXEvents_OnKeyUpEvent(int nChar)
		{
			this.nChar = nChar;
		}
	}

	public delegate void _DStockChartXEvents_PaintEventHandler(object sender, _DStockChartXEvents_PaintEvent e);

	public class _DStockChartXEvents_PaintEvent
	{
	}

	public delegate void _DStockChartXEvents_SelectSeriesEventHandler(object sender, _DStockChartXEvents_SelectSeriesEvent e);

	public class _DStockChartXEvents_SelectSeriesEvent
	{
		public string name;

		public _DStockChartXEvents_SelectSeriesEvent(string name)
		{
			this.name = name;
		}
	}

	public delegate void _DStockChartXEvents_SeriesMovedEventHandler(object sender, _DStockChartXEvents_SeriesMovedEvent e);

	public class _DStockChartXEvents_SeriesMovedEvent
	{
	}

	public delegate void _DStockChartXEvents_TrendLinePenetrationEventHandler(object sender, _DStockChartXEvents_TrendLinePenetrationEvent e);

	public class _DStockChartXEvents_TrendLinePenetrationEvent
	{
	}

	public delegate void _DStockChartXEvents_UserDrawingCompleteEventHandler(object sender, _DStockChartXEvents_UserDrawingCompleteEvent e);

	public class _DStockChartXEvents_UserDrawingCompleteEvent
	{
	}

	/// <summary>
	/// Implements the chart's event sink and turns each callback into a call on the owning
	/// AxStockChartX. Callbacks without data pass EventArgs.Empty, the others wrap their arguments
	/// in the matching class above, and every method passes the parent itself as sender, so host
	/// handlers see the wrapper control rather than this sink.
	/// </summary>
	public class AxStockChartXEventMulticaster : STOCKCHARTXLib._DStockChartXEvents
	{
		/// <summary>
		/// Set once in the constructor and never changed; every sink method dereferences it, so the
		/// parent must not be null.
		/// </summary>
		private AxStockChartX parent;

		public AxStockChartXEventMulticaster(AxStockChartX parent)
		{
			this.parent = parent;
		}

		/// <summary>
		/// Virtual, so a subclass can run code before a callback is forwarded or forward it
		/// differently.
		/// </summary>
		public virtual void Click()
		{
			this.parent.RaiseOnClickEvent(this.parent, EventArgs.Empty);
		}

		public virtual void EnumIndicator(int indicatorID, string indicatorName)
		{
			this.parent.RaiseOnEnumIndicator(this.parent, new _DStockChartXEvents_EnumIndicatorEvent(indicatorID, indicatorName));
		}

		public virtual void HideDialog()
		{
			this.parent.RaiseOnHideDialog(this.parent, EventArgs.Empty);
		}

		public virtual void OnChar(int nChar)
		{
			// nChar is passed through unchanged; OnKeyUp below does the same with its own argument
			// class, so handlers of the two events receive different types for the same kind of
			// value.
			this.parent.RaiseOnOnChar(this.parent, new _DStockChartXEvents_OnCharEvent(nChar));
		}

		public virtual void OnKeyUp(int nChar)
		{
			this.parent.RaiseOnOnKeyUp(this.parent, new _DStockChartXEvents_OnKeyUpEvent(nChar));
		}

		public virtual void Zoom()
		{
			this.parent.RaiseOnZoom(this.parent, EventArgs.Empty);
		}

		public virtual void Scroll()
		{
			this.parent.RaiseOnScroll(this.parent, EventArgs.Empty);
		}
	}
}
