/*
 * Wraps a hosted stock chart as a .NET control, where the name AxHost resolves through a using
 * alias to StockChartX.AxHost. The base class, exception type, class-id attribute and color
 * helpers all come from that alias. AttachInterfaces casts the object returned by GetOcx into the
 * ocx field. Every property and method then checks that field and forwards the call, throwing
 * InvalidActiveXStateException while it is null. CreateSink builds an
 * AxStockChartXEventMulticaster around this control and connects it to ocx through a
 * ConnectionPointCookie, and DetachSink disconnects it; both swallow any exception. The internal
 * RaiseOn methods fire the public events and do nothing when no handler is attached.
 */
using System;
using System.Runtime.InteropServices;
using System.ComponentModel;
using AxHost=StockChartX.AxHost; // no COM here: the StockChartX stand-in hosts the chart

namespace AxSTOCKCHARTXLib
{
	/// <summary>
	/// This class contains the ActiveX container control code for STOCKCHARTXLib.StockChartX
	/// </summary>
	[ DesignTimeVisible(true), DefaultEvent("SelectSeries"), AxHost.ClsidAttribute("{89d9aaaf-dc4f-4f72-acf3-d2edb8644a44}")]
	public class AxStockChartX : AxHost 
	{
		/// <summary>
		/// Typed reference to the hosted chart, and the only place chart state is reached from. It
		/// stays null until AttachInterfaces succeeds. Every member below tests it first, so a call
		/// made before attachment, or after a failed cast, surfaces as InvalidActiveXStateException
		/// rather than as a NullReferenceException.
		/// </summary>
		private STOCKCHARTXLib._DStockChartX  ocx = null;
		/// <summary>
		/// Sink object created in CreateSink with this control as its argument. The field keeps it
		/// referenced for as long as the connection made with it stays open.
		/// </summary>
		private AxStockChartXEventMulticaster eventMulticaster = null;
		/// <summary>
		/// Connection handle from CreateSink, later passed to Disconnect by DetachSink. It stays
		/// null if CreateSink threw before the assignment, and it is never reset after
		/// disconnecting.
		/// </summary>
		private AxHost.ConnectionPointCookie cookie = null;

		/// <summary>
		/// The id passed here is the ClsidAttribute value without its braces, so the attribute and
		/// the constructor name the same class; edit both together.
		/// </summary>
		public AxStockChartX() : base("89d9aaaf-dc4f-4f72-acf3-d2edb8644a44")
		{
			// Registers AboutBox as the about-box callback. Only the delegate is built now;
			// AboutBox reaches the chart when it is invoked, so an about-box request before
			// attachment throws like any other member.
			this.SetAboutBoxDelegate(new AxHost.AboutBoxDelegate(AboutBox));
		}


		/// <summary>
		/// DispId(1) binds this property to dispatch member 1 of the chart interface. The ids run
		/// from 1 to 62, each used once, in an order unrelated to the declaration order here.
		/// Hidden serialization keeps the designer from writing the value into generated form code.
		/// </summary>
		[ DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(1) ]
		public virtual bool RealTimeXLabels
		{
			// The wrapper has no backing field: each read is a fresh call on ocx, so two reads can
			// differ if the chart changed the value in between.
			get
			{
			  // The exception names both the member and the access kind, so a failed get can be
			  // told apart from a failed set of the same property.
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("RealTimeXLabels", AxHost.ActiveXInvokeKind.PropertyGet));
				return ocx.RealTimeXLabels;
			}
			set
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("RealTimeXLabels", AxHost.ActiveXInvokeKind.PropertySet));
				// The value goes to the chart unchanged. No validation happens at this layer, so
				// any limit on the value is enforced, or not, by the chart alone.
				ocx.RealTimeXLabels = value;
			}
		}


		/// <summary>
		/// A plain int passed straight through in both directions. Negative or very large
		/// precisions are not rejected here.
		/// </summary>
		[ DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(2) ]
		public virtual int ScalePrecision
		{
			get
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("ScalePrecision", AxHost.ActiveXInvokeKind.PropertyGet));
				return ocx.ScalePrecision;
			}
			set
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("ScalePrecision", AxHost.ActiveXInvokeKind.PropertySet));
				ocx.ScalePrecision = value;
			}
		}


		/// <summary>
		/// A bool forwarded as is. Like every flag in this class, its state lives only in the
		/// chart.
		/// </summary>
		[ DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(3) ]
		public virtual bool UseLineSeriesUpDownColors
		{
			get
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("UseLineSeriesUpDownColors", AxHost.ActiveXInvokeKind.PropertyGet));
				return ocx.UseLineSeriesUpDownColors;
			}
			set
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("UseLineSeriesUpDownColors", AxHost.ActiveXInvokeKind.PropertySet));
				ocx.UseLineSeriesUpDownColors = value;
			}
		}


		/// <summary>
		/// A string forwarded without a null or empty check; whether the chart accepts null is
		/// decided on its side.
		/// </summary>
		[ DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(4) ]
		public virtual string ID
		{
			get
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("ID", AxHost.ActiveXInvokeKind.PropertyGet));
				return ocx.ID;
			}
			set
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("ID", AxHost.ActiveXInvokeKind.PropertySet));
				ocx.ID = value;
			}
		}


		/// <summary>
		/// ComAliasName records that the chart property is a uint color although this wrapper
		/// exposes System.Drawing.Color. The getter and setter convert at the boundary, and the
		/// same pair of conversions is repeated for every color property below.
		/// </summary>
		[ DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(33), ComAliasName("System.UInt32") ]
		public virtual System.Drawing.Color ValuePanelColor
		{
			get
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("ValuePanelColor", AxHost.ActiveXInvokeKind.PropertyGet));
				// Converts the chart's uint to a Color with the AxHost helper on every read, so
				// the Color is rebuilt each time instead of stored.
				return AxHost.GetColorFromOleColor(ocx.ValuePanelColor);
			}
			set
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("ValuePanelColor", AxHost.ActiveXInvokeKind.PropertySet));
				// The helper's result is cast to uint because the chart property is unsigned. In
				// C#'s default unchecked context this cast keeps the bit pattern even when the
				// source is a signed int.
				ocx.ValuePanelColor = (uint)AxHost.GetOleColorFromColor(value);
			}
		}


		/// <summary>
		/// A Color read back after a set is rebuilt from the chart's uint by GetColorFromOleColor.
		/// Compare such colors by their A, R, G and B components, because Color equality also
		/// compares names, and Color.Red does not equal Color.FromArgb(255, 0, 0).
		/// </summary>
		[ DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(34), ComAliasName("System.UInt32") ]
		public virtual System.Drawing.Color ChartBackColor
		{
			get
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("ChartBackColor", AxHost.ActiveXInvokeKind.PropertyGet));
				return AxHost.GetColorFromOleColor(ocx.ChartBackColor);
			}
			set
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("ChartBackColor", AxHost.ActiveXInvokeKind.PropertySet));
				ocx.ChartBackColor = (uint)AxHost.GetOleColorFromColor(value);
			}
		}


		/// <summary>
		/// Same conversion pair as ChartBackColor. Each set is its own chart call with no batching,
		/// so setting five colors in a row means five separate round trips.
		/// </summary>
		[ DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(35), ComAliasName("System.UInt32") ]
		public virtual System.Drawing.Color ChartForeColor
		{
			get
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("ChartForeColor", AxHost.ActiveXInvokeKind.PropertyGet));
				return AxHost.GetColorFromOleColor(ocx.ChartForeColor);
			}
			set
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("ChartForeColor", AxHost.ActiveXInvokeKind.PropertySet));
				ocx.ChartForeColor = (uint)AxHost.GetOleColorFromColor(value);
			}
		}


		/// <summary>
		/// Converted and forwarded like the other colors. The member used on the chart side is
		/// ocx.Gridcolor, spelled exactly as here.
		/// </summary>
		[ DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(36), ComAliasName("System.UInt32") ]
		public virtual System.Drawing.Color Gridcolor
		{
			get
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("Gridcolor", AxHost.ActiveXInvokeKind.PropertyGet));
				return AxHost.GetColorFromOleColor(ocx.Gridcolor);
			}
			set
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("Gridcolor", AxHost.ActiveXInvokeKind.PropertySet));
				ocx.Gridcolor = (uint)AxHost.GetOleColorFromColor(value);
			}
		}


		/// <summary>
		/// An enum passed through without conversion, unlike the colors. C# enums accept any value
		/// of their underlying integer type, so a cast number outside the named values would also
		/// reach the chart.
		/// </summary>
		[ DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(37) ]
		public virtual STOCKCHARTXLib.ScaleType ScaleType
		{
			get
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("ScaleType", AxHost.ActiveXInvokeKind.PropertyGet));
				return ocx.ScaleType;
			}
			set
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("ScaleType", AxHost.ActiveXInvokeKind.PropertySet));
				ocx.ScaleType = value;
			}
		}


		/// <summary>
		/// String forwarded both ways with no trimming or case change.
		/// </summary>
		[ DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(38) ]
		public virtual string Symbol
		{
			get
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("Symbol", AxHost.ActiveXInvokeKind.PropertyGet));
				return ocx.Symbol;
			}
			set
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("Symbol", AxHost.ActiveXInvokeKind.PropertySet));
				ocx.Symbol = value;
			}
		}


		/// <summary>
		/// UpColor and DownColor are separate properties with separate chart calls. Setting both
		/// takes two round trips, and a read made between them sees only the first change.
		/// </summary>
		[ DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(39), ComAliasName("System.UInt32") ]
		public virtual System.Drawing.Color UpColor
		{
			get
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("UpColor", AxHost.ActiveXInvokeKind.PropertyGet));
				return AxHost.GetColorFromOleColor(ocx.UpColor);
			}
			set
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("UpColor", AxHost.ActiveXInvokeKind.PropertySet));
				ocx.UpColor = (uint)AxHost.GetOleColorFromColor(value);
			}
		}


		/// <summary>
		/// Converted like UpColor. For per-series colors, SetSeriesUpDownColors takes raw uint
		/// values instead of Color.
		/// </summary>
		[ DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(40), ComAliasName("System.UInt32") ]
		public virtual System.Drawing.Color DownColor
		{
			get
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("DownColor", AxHost.ActiveXInvokeKind.PropertyGet));
				return AxHost.GetColorFromOleColor(ocx.DownColor);
			}
			set
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("DownColor", AxHost.ActiveXInvokeKind.PropertySet));
				ocx.DownColor = (uint)AxHost.GetOleColorFromColor(value);
			}
		}


		/// <summary>
		/// Exposed as an int rather than an enum, so the wrapper says nothing about which values
		/// are valid; any number is forwarded.
		/// </summary>
		[ DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(41) ]
		public virtual int ScaleAlignment
		{
			get
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("ScaleAlignment", AxHost.ActiveXInvokeKind.PropertyGet));
				return ocx.ScaleAlignment;
			}
			set
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("ScaleAlignment", AxHost.ActiveXInvokeKind.PropertySet));
				ocx.ScaleAlignment = value;
			}
		}


		/// <summary>
		/// WorkspaceRight and WorkspaceLeft are independent ints with independent calls. Setting
		/// one does not read or adjust the other here.
		/// </summary>
		[ DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(42) ]
		public virtual int WorkspaceRight
		{
			get
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("WorkspaceRight", AxHost.ActiveXInvokeKind.PropertyGet));
				return ocx.WorkspaceRight;
			}
			set
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("WorkspaceRight", AxHost.ActiveXInvokeKind.PropertySet));
				ocx.WorkspaceRight = value;
			}
		}


		[ DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(43) ]
		public virtual int WorkspaceLeft
		{
			get
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("WorkspaceLeft", AxHost.ActiveXInvokeKind.PropertyGet));
				return ocx.WorkspaceLeft;
			}
			set
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("WorkspaceLeft", AxHost.ActiveXInvokeKind.PropertySet));
				ocx.WorkspaceLeft = value;
			}
		}


		/// <summary>
		/// Settable as well as readable; writes are forwarded like any other bool, so the wrapper
		/// keeps no change tracking of its own.
		/// </summary>
		[ DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(44) ]
		public virtual bool Changed
		{
			get
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("Changed", AxHost.ActiveXInvokeKind.PropertyGet));
				return ocx.Changed;
			}
			set
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("Changed", AxHost.ActiveXInvokeKind.PropertySet));
				ocx.Changed = value;
			}
		}


		/// <summary>
		/// VisibleRecordCount, RecordCount, FirstVisibleRecord and LastVisibleRecord are each
		/// fetched with their own call. Reading several in a row gives no consistent snapshot if
		/// the chart changes in between.
		/// </summary>
		[ DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(45) ]
		public virtual int VisibleRecordCount
		{
			get
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("VisibleRecordCount", AxHost.ActiveXInvokeKind.PropertyGet));
				return ocx.VisibleRecordCount;
			}
			set
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("VisibleRecordCount", AxHost.ActiveXInvokeKind.PropertySet));
				ocx.VisibleRecordCount = value;
			}
		}


		/// <summary>
		/// RecordCount has a setter too, and writes pass straight to the chart; nothing here
		/// compares the new count with the data already held.
		/// </summary>
		[ DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(46) ]
		public virtual int RecordCount
		{
			get
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("RecordCount", AxHost.ActiveXInvokeKind.PropertyGet));
				return ocx.RecordCount;
			}
			set
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("RecordCount", AxHost.ActiveXInvokeKind.PropertySet));
				ocx.RecordCount = value;
			}
		}


		/// <summary>
		/// Setting FirstVisibleRecord and LastVisibleRecord takes two calls, and the chart receives
		/// them one at a time. For example, moving a view of records 0 to 99 to 200 to 299 by
		/// setting First first briefly sends First 200 while Last is still 99.
		/// </summary>
		[ DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(47) ]
		public virtual int FirstVisibleRecord
		{
			get
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("FirstVisibleRecord", AxHost.ActiveXInvokeKind.PropertyGet));
				return ocx.FirstVisibleRecord;
			}
			set
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("FirstVisibleRecord", AxHost.ActiveXInvokeKind.PropertySet));
				ocx.FirstVisibleRecord = value;
			}
		}


		/// <summary>
		/// The record number is an int, read and written as is; no check against RecordCount is
		/// made in this wrapper.
		/// </summary>
		[ DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(48) ]
		public virtual int LastVisibleRecord
		{
			get
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("LastVisibleRecord", AxHost.ActiveXInvokeKind.PropertyGet));
				return ocx.LastVisibleRecord;
			}
			set
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("LastVisibleRecord", AxHost.ActiveXInvokeKind.PropertySet));
				ocx.LastVisibleRecord = value;
			}
		}


		/// <summary>
		/// SeriesCount is writable through this wrapper. The value set here is independent of
		/// series added with AddSeries as far as this class is concerned.
		/// </summary>
		[ DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(49) ]
		public virtual int SeriesCount
		{
			get
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("SeriesCount", AxHost.ActiveXInvokeKind.PropertyGet));
				return ocx.SeriesCount;
			}
			set
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("SeriesCount", AxHost.ActiveXInvokeKind.PropertySet));
				ocx.SeriesCount = value;
			}
		}


		/// <summary>
		/// Same Color and uint bridging as the other color properties; nothing distinguishes this
		/// one in the wrapper.
		/// </summary>
		[ DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(50), ComAliasName("System.UInt32") ]
		public virtual System.Drawing.Color LineColor
		{
			get
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("LineColor", AxHost.ActiveXInvokeKind.PropertyGet));
				return AxHost.GetColorFromOleColor(ocx.LineColor);
			}
			set
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("LineColor", AxHost.ActiveXInvokeKind.PropertySet));
				ocx.LineColor = (uint)AxHost.GetOleColorFromColor(value);
			}
		}


		/// <summary>
		/// Browsable(false) keeps this out of the Properties window. ComAliasName records the chart
		/// side as Int32, matching the int exposed here, so the handle is never widened or narrowed
		/// by the wrapper.
		/// </summary>
		[ DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(51), Browsable(false), ComAliasName("System.Int32") ]
		public virtual int hWnd
		{
			get
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("hWnd", AxHost.ActiveXInvokeKind.PropertyGet));
				return ocx.hWnd;
			}
			set
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("hWnd", AxHost.ActiveXInvokeKind.PropertySet));
				ocx.hWnd = value;
			}
		}


		/// <summary>
		/// A pixel count forwarded as an int; zero and negative values are not filtered.
		/// </summary>
		[ DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(52) ]
		public virtual int RightDrawingSpacePixels
		{
			get
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("RightDrawingSpacePixels", AxHost.ActiveXInvokeKind.PropertyGet));
				return ocx.RightDrawingSpacePixels;
			}
			set
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("RightDrawingSpacePixels", AxHost.ActiveXInvokeKind.PropertySet));
				ocx.RightDrawingSpacePixels = value;
			}
		}


		/// <summary>
		/// DarvasBoxes is a bool switch and DarvasStopPercent is a double; each is forwarded
		/// separately with no link between them in this code.
		/// </summary>
		[ DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(53) ]
		public virtual bool DarvasBoxes
		{
			get
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("DarvasBoxes", AxHost.ActiveXInvokeKind.PropertyGet));
				return ocx.DarvasBoxes;
			}
			set
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("DarvasBoxes", AxHost.ActiveXInvokeKind.PropertySet));
				ocx.DarvasBoxes = value;
			}
		}


		/// <summary>
		/// The double is not scaled here, so whether 5 or 0.05 means five percent is decided by the
		/// chart, not the wrapper.
		/// </summary>
		[ DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(54) ]
		public virtual double DarvasStopPercent
		{
			get
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("DarvasStopPercent", AxHost.ActiveXInvokeKind.PropertyGet));
				return ocx.DarvasStopPercent;
			}
			set
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("DarvasStopPercent", AxHost.ActiveXInvokeKind.PropertySet));
				ocx.DarvasStopPercent = value;
			}
		}


		/// <summary>
		/// HorizontalSeparators is a flag while HorizontalSeparatorColor carries the color; the two
		/// are set and read independently.
		/// </summary>
		[ DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(5) ]
		public virtual bool HorizontalSeparators
		{
			get
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("HorizontalSeparators", AxHost.ActiveXInvokeKind.PropertyGet));
				return ocx.HorizontalSeparators;
			}
			set
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("HorizontalSeparators", AxHost.ActiveXInvokeKind.PropertySet));
				ocx.HorizontalSeparators = value;
			}
		}


		/// <summary>
		/// Converted through the AxHost color helpers like the other Color properties.
		/// </summary>
		[ DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(6), ComAliasName("System.UInt32") ]
		public virtual System.Drawing.Color HorizontalSeparatorColor
		{
			get
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("HorizontalSeparatorColor", AxHost.ActiveXInvokeKind.PropertyGet));
				return AxHost.GetColorFromOleColor(ocx.HorizontalSeparatorColor);
			}
			set
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("HorizontalSeparatorColor", AxHost.ActiveXInvokeKind.PropertySet));
				ocx.HorizontalSeparatorColor = (uint)AxHost.GetOleColorFromColor(value);
			}
		}


		/// <summary>
		/// Bool forwarded as is; its effect on x labels depends on the chart, not on code here.
		/// </summary>
		[ DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(7) ]
		public virtual bool ShowRecordsForXLabels
		{
			get
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("ShowRecordsForXLabels", AxHost.ActiveXInvokeKind.PropertyGet));
				return ocx.ShowRecordsForXLabels;
			}
			set
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("ShowRecordsForXLabels", AxHost.ActiveXInvokeKind.PropertySet));
				ocx.ShowRecordsForXLabels = value;
			}
		}


		/// <summary>
		/// DisplayTitles and DisplayTitleBorder are separate flags, each with its own dispatch id
		/// and its own call.
		/// </summary>
		[ DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(8) ]
		public virtual bool DisplayTitles
		{
			get
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("DisplayTitles", AxHost.ActiveXInvokeKind.PropertyGet));
				return ocx.DisplayTitles;
			}
			set
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("DisplayTitles", AxHost.ActiveXInvokeKind.PropertySet));
				ocx.DisplayTitles = value;
			}
		}


		[ DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(9) ]
		public virtual bool DisplayTitleBorder
		{
			get
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("DisplayTitleBorder", AxHost.ActiveXInvokeKind.PropertyGet));
				return ocx.DisplayTitleBorder;
			}
			set
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("DisplayTitleBorder", AxHost.ActiveXInvokeKind.PropertySet));
				ocx.DisplayTitleBorder = value;
			}
		}


		/// <summary>
		/// Bar width as an int, with no range check in the wrapper.
		/// </summary>
		[ DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(55) ]
		public virtual int BarWidth
		{
			get
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("BarWidth", AxHost.ActiveXInvokeKind.PropertyGet));
				return ocx.BarWidth;
			}
			set
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("BarWidth", AxHost.ActiveXInvokeKind.PropertySet));
				ocx.BarWidth = value;
			}
		}


		/// <summary>
		/// Even this property has a setter; writes are forwarded, and whether the chart keeps them
		/// is outside this code.
		/// </summary>
		[ DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(10) ]
		public virtual string Version
		{
			get
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("Version", AxHost.ActiveXInvokeKind.PropertyGet));
				return ocx.Version;
			}
			set
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("Version", AxHost.ActiveXInvokeKind.PropertySet));
				ocx.Version = value;
			}
		}


		/// <summary>
		/// Bool forwarded both ways; the wrapper caches nothing, so reading it right after a set
		/// asks the chart again.
		/// </summary>
		[ DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(11) ]
		public virtual bool ThreeDStyle
		{
			get
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("ThreeDStyle", AxHost.ActiveXInvokeKind.PropertyGet));
				return ocx.ThreeDStyle;
			}
			set
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("ThreeDStyle", AxHost.ActiveXInvokeKind.PropertySet));
				ocx.ThreeDStyle = value;
			}
		}


		/// <summary>
		/// YGrid and XGrid are two independent flags with their own dispatch ids, 12 and 14.
		/// </summary>
		[ DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(12) ]
		public virtual bool YGrid
		{
			get
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("YGrid", AxHost.ActiveXInvokeKind.PropertyGet));
				return ocx.YGrid;
			}
			set
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("YGrid", AxHost.ActiveXInvokeKind.PropertySet));
				ocx.YGrid = value;
			}
		}


		/// <summary>
		/// The enum type comes from STOCKCHARTXLib. Numeric parameters for the selected style go
		/// through get_PriceStyleParam and set_PriceStyleParam, which index them by int.
		/// </summary>
		[ DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(13) ]
		public virtual STOCKCHARTXLib.PriceStyle PriceStyle
		{
			get
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("PriceStyle", AxHost.ActiveXInvokeKind.PropertyGet));
				return ocx.PriceStyle;
			}
			set
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("PriceStyle", AxHost.ActiveXInvokeKind.PropertySet));
				ocx.PriceStyle = value;
			}
		}


		[ DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(14) ]
		public virtual bool XGrid
		{
			get
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("XGrid", AxHost.ActiveXInvokeKind.PropertyGet));
				return ocx.XGrid;
			}
			set
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("XGrid", AxHost.ActiveXInvokeKind.PropertySet));
				ocx.XGrid = value;
			}
		}


		/// <summary>
		/// PanelCount can be read or written directly, while AddChartPanel adds one panel and
		/// returns an int. Both reach the chart by separate calls.
		/// </summary>
		[ DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(56) ]
		public virtual int PanelCount
		{
			get
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("PanelCount", AxHost.ActiveXInvokeKind.PropertyGet));
				return ocx.PanelCount;
			}
			set
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("PanelCount", AxHost.ActiveXInvokeKind.PropertySet));
				ocx.PanelCount = value;
			}
		}


		/// <summary>
		/// Like ScaleAlignment, this is a bare int with no enum to document its values.
		/// </summary>
		[ DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(57) ]
		public virtual int Alignment
		{
			get
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("Alignment", AxHost.ActiveXInvokeKind.PropertyGet));
				return ocx.Alignment;
			}
			set
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("Alignment", AxHost.ActiveXInvokeKind.PropertySet));
				ocx.Alignment = value;
			}
		}


		/// <summary>
		/// BarInterval is an int while BarStartTime is a double; neither is converted, so their
		/// units are whatever the chart uses.
		/// </summary>
		[ DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(58) ]
		public virtual int BarInterval
		{
			get
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("BarInterval", AxHost.ActiveXInvokeKind.PropertyGet));
				return ocx.BarInterval;
			}
			set
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("BarInterval", AxHost.ActiveXInvokeKind.PropertySet));
				ocx.BarInterval = value;
			}
		}


		/// <summary>
		/// Flag forwarded without change.
		/// </summary>
		[ DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(15) ]
		public virtual bool DisplayInfoText
		{
			get
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("DisplayInfoText", AxHost.ActiveXInvokeKind.PropertyGet));
				return ocx.DisplayInfoText;
			}
			set
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("DisplayInfoText", AxHost.ActiveXInvokeKind.PropertySet));
				ocx.DisplayInfoText = value;
			}
		}


		/// <summary>
		/// An int limit passed straight to the chart. A zero or negative limit is not rejected
		/// here.
		/// </summary>
		[ DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(16) ]
		public virtual int MaxDisplayRecords
		{
			get
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("MaxDisplayRecords", AxHost.ActiveXInvokeKind.PropertyGet));
				return ocx.MaxDisplayRecords;
			}
			set
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("MaxDisplayRecords", AxHost.ActiveXInvokeKind.PropertySet));
				ocx.MaxDisplayRecords = value;
			}
		}


		/// <summary>
		/// Only forwarded; it does not change how this wrapper treats errors, since the wrapper
		/// itself never checks series lengths.
		/// </summary>
		[ DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(17) ]
		public virtual bool IgnoreSeriesLengthErrors
		{
			get
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("IgnoreSeriesLengthErrors", AxHost.ActiveXInvokeKind.PropertyGet));
				return ocx.IgnoreSeriesLengthErrors;
			}
			set
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("IgnoreSeriesLengthErrors", AxHost.ActiveXInvokeKind.PropertySet));
				ocx.IgnoreSeriesLengthErrors = value;
			}
		}


		/// <summary>
		/// The top and bottom gradient colors are separate properties, each converted on its own.
		/// </summary>
		[ DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(18), ComAliasName("System.UInt32") ]
		public virtual System.Drawing.Color ValueViewGradientTop
		{
			get
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("ValueViewGradientTop", AxHost.ActiveXInvokeKind.PropertyGet));
				return AxHost.GetColorFromOleColor(ocx.ValueViewGradientTop);
			}
			set
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("ValueViewGradientTop", AxHost.ActiveXInvokeKind.PropertySet));
				ocx.ValueViewGradientTop = (uint)AxHost.GetOleColorFromColor(value);
			}
		}


		[ DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(19), ComAliasName("System.UInt32") ]
		public virtual System.Drawing.Color ValueViewGradientBottom
		{
			get
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("ValueViewGradientBottom", AxHost.ActiveXInvokeKind.PropertyGet));
				return AxHost.GetColorFromOleColor(ocx.ValueViewGradientBottom);
			}
			set
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("ValueViewGradientBottom", AxHost.ActiveXInvokeKind.PropertySet));
				ocx.ValueViewGradientBottom = (uint)AxHost.GetOleColorFromColor(value);
			}
		}


		/// <summary>
		/// Bool forwarded as is.
		/// </summary>
		[ DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(20) ]
		public virtual bool CrossHairs
		{
			get
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("CrossHairs", AxHost.ActiveXInvokeKind.PropertyGet));
				return ocx.CrossHairs;
			}
			set
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("CrossHairs", AxHost.ActiveXInvokeKind.PropertySet));
				ocx.CrossHairs = value;
			}
		}


		/// <summary>
		/// BackGradientTop and BackGradientBottom pair the same way as the value-view gradient
		/// colors, with one call each.
		/// </summary>
		[ DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(21), ComAliasName("System.UInt32") ]
		public virtual System.Drawing.Color BackGradientTop
		{
			get
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("BackGradientTop", AxHost.ActiveXInvokeKind.PropertyGet));
				return AxHost.GetColorFromOleColor(ocx.BackGradientTop);
			}
			set
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("BackGradientTop", AxHost.ActiveXInvokeKind.PropertySet));
				ocx.BackGradientTop = (uint)AxHost.GetOleColorFromColor(value);
			}
		}


		[ DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(22), ComAliasName("System.UInt32") ]
		public virtual System.Drawing.Color BackGradientBottom
		{
			get
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("BackGradientBottom", AxHost.ActiveXInvokeKind.PropertyGet));
				return AxHost.GetColorFromOleColor(ocx.BackGradientBottom);
			}
			set
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("BackGradientBottom", AxHost.ActiveXInvokeKind.PropertySet));
				ocx.BackGradientBottom = (uint)AxHost.GetOleColorFromColor(value);
			}
		}


		/// <summary>
		/// The chart's own MousePointer enum. It is passed through unchanged and is not mapped to a
		/// .NET Cursor.
		/// </summary>
		[ DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(23) ]
		public virtual STOCKCHARTXLib.MousePointer MousePointer
		{
			get
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("MousePointer", AxHost.ActiveXInvokeKind.PropertyGet));
				return ocx.MousePointer;
			}
			set
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("MousePointer", AxHost.ActiveXInvokeKind.PropertySet));
				ocx.MousePointer = value;
			}
		}


		/// <summary>
		/// Outline colors for down and up candles, converted the same way as the other Color
		/// properties.
		/// </summary>
		[ DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(24), ComAliasName("System.UInt32") ]
		public virtual System.Drawing.Color CandleDownOutlineColor
		{
			get
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("CandleDownOutlineColor", AxHost.ActiveXInvokeKind.PropertyGet));
				return AxHost.GetColorFromOleColor(ocx.CandleDownOutlineColor);
			}
			set
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("CandleDownOutlineColor", AxHost.ActiveXInvokeKind.PropertySet));
				ocx.CandleDownOutlineColor = (uint)AxHost.GetOleColorFromColor(value);
			}
		}


		[ DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(25), ComAliasName("System.UInt32") ]
		public virtual System.Drawing.Color CandleUpOutlineColor
		{
			get
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("CandleUpOutlineColor", AxHost.ActiveXInvokeKind.PropertyGet));
				return AxHost.GetColorFromOleColor(ocx.CandleUpOutlineColor);
			}
			set
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("CandleUpOutlineColor", AxHost.ActiveXInvokeKind.PropertySet));
				ocx.CandleUpOutlineColor = (uint)AxHost.GetOleColorFromColor(value);
			}
		}


		/// <summary>
		/// Bool forwarded both ways with no other effect in this class.
		/// </summary>
		[ DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(59) ]
		public virtual bool UserEditing
		{
			get
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("UserEditing", AxHost.ActiveXInvokeKind.PropertyGet));
				return ocx.UserEditing;
			}
			set
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("UserEditing", AxHost.ActiveXInvokeKind.PropertySet));
				ocx.UserEditing = value;
			}
		}


		/// <summary>
		/// Flag forwarded unchanged, independent of UseLineSeriesUpDownColors in this code.
		/// </summary>
		[ DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(26) ]
		public virtual bool UseVolumeUpDownColors
		{
			get
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("UseVolumeUpDownColors", AxHost.ActiveXInvokeKind.PropertyGet));
				return ocx.UseVolumeUpDownColors;
			}
			set
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("UseVolumeUpDownColors", AxHost.ActiveXInvokeKind.PropertySet));
				ocx.UseVolumeUpDownColors = value;
			}
		}


		/// <summary>
		/// A double forwarded unchanged; its units are not converted in this code.
		/// </summary>
		[ DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(27) ]
		public virtual double BarStartTime
		{
			get
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("BarStartTime", AxHost.ActiveXInvokeKind.PropertyGet));
				return ocx.BarStartTime;
			}
			set
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("BarStartTime", AxHost.ActiveXInvokeKind.PropertySet));
				ocx.BarStartTime = value;
			}
		}


		/// <summary>
		/// A double tick size, forwarded; zero or negative values are not filtered.
		/// </summary>
		[ DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(28) ]
		public virtual double YScaleMinTick
		{
			get
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("YScaleMinTick", AxHost.ActiveXInvokeKind.PropertyGet));
				return ocx.YScaleMinTick;
			}
			set
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("YScaleMinTick", AxHost.ActiveXInvokeKind.PropertySet));
				ocx.YScaleMinTick = value;
			}
		}


		/// <summary>
		/// SelectedKey and SelectedType are fetched by separate calls, so reading both gives no
		/// atomic pair if the selection changes in between.
		/// </summary>
		[ DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(60) ]
		public virtual string SelectedKey
		{
			get
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("SelectedKey", AxHost.ActiveXInvokeKind.PropertyGet));
				return ocx.SelectedKey;
			}
			set
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("SelectedKey", AxHost.ActiveXInvokeKind.PropertySet));
				ocx.SelectedKey = value;
			}
		}


		/// <summary>
		/// Both directions are forwarded, so a caller can also write the selected type; IsSelected
		/// answers per key with its own call.
		/// </summary>
		[ DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(61) ]
		public virtual STOCKCHARTXLib.ObjectType SelectedType
		{
			get
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("SelectedType", AxHost.ActiveXInvokeKind.PropertyGet));
				return ocx.SelectedType;
			}
			set
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("SelectedType", AxHost.ActiveXInvokeKind.PropertySet));
				ocx.SelectedType = value;
			}
		}


		/// <summary>
		/// TextAreaFontSize and TextAreaFontName are set independently; changing the name does not
		/// resend the size.
		/// </summary>
		[ DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(29) ]
		public virtual int TextAreaFontSize
		{
			get
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("TextAreaFontSize", AxHost.ActiveXInvokeKind.PropertyGet));
				return ocx.TextAreaFontSize;
			}
			set
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("TextAreaFontSize", AxHost.ActiveXInvokeKind.PropertySet));
				ocx.TextAreaFontSize = value;
			}
		}


		[ DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(30) ]
		public virtual string TextAreaFontName
		{
			get
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("TextAreaFontName", AxHost.ActiveXInvokeKind.PropertyGet));
				return ocx.TextAreaFontName;
			}
			set
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("TextAreaFontName", AxHost.ActiveXInvokeKind.PropertySet));
				ocx.TextAreaFontName = value;
			}
		}


		/// <summary>
		/// Typed short, while panel arguments of methods such as AddSeries and SetYScale are int.
		/// Passing an int panel here needs an explicit cast, and no panel above 32767 can be
		/// expressed.
		/// </summary>
		[ DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(62) ]
		public virtual short CurrentPanel
		{
			get
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("CurrentPanel", AxHost.ActiveXInvokeKind.PropertyGet));
				return ocx.CurrentPanel;
			}
			set
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("CurrentPanel", AxHost.ActiveXInvokeKind.PropertySet));
				ocx.CurrentPanel = value;
			}
		}


		/// <summary>
		/// A full string, not a char; nothing here limits it to one character.
		/// </summary>
		[ DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(31) ]
		public virtual string VolumePostfixLetter
		{
			get
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("VolumePostfixLetter", AxHost.ActiveXInvokeKind.PropertyGet));
				return ocx.VolumePostfixLetter;
			}
			set
			{
			  if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("VolumePostfixLetter", AxHost.ActiveXInvokeKind.PropertySet));
				ocx.VolumePostfixLetter = value;
			}
		}


		/// <summary>
		/// Bool forwarded both ways like the other flags.
		/// </summary>
		[ DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(32) ]
		public virtual bool ExtraTimePrecision
		{
			get
			{
			    if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("ExtraTimePrecision", AxHost.ActiveXInvokeKind.PropertyGet));
				return ocx.ExtraTimePrecision;
			}
			set
			{
			    if (this.ocx==null)
			    throw(new AxHost.InvalidActiveXStateException("ExtraTimePrecision", AxHost.ActiveXInvokeKind.PropertySet));
				ocx.ExtraTimePrecision = value;
			}
		}


		/// <summary>
		/// The enum is default-initialised and then overwritten by the chart's answer. The default
		/// value is never returned, because the null check has already thrown if the chart is
		/// missing.
		/// </summary>
		public virtual STOCKCHARTXLib.Indicator GetIndicatorType(string seriesName)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("GetIndicatorType", AxHost.ActiveXInvokeKind.MethodInvoke));
			STOCKCHARTXLib.Indicator eReturnValue = new STOCKCHARTXLib.Indicator();
			eReturnValue = ocx.GetIndicatorType(seriesName);
			return eReturnValue;
		}

		/// <summary>
		/// Record index and date go to the chart as given; no bounds test against RecordCount is
		/// made here.
		/// </summary>
		public virtual void EditJDate(int record, double jDate)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("EditJDate", AxHost.ActiveXInvokeKind.MethodInvoke));
			ocx.EditJDate(record, jDate);
		}

		/// <summary>
		/// Same arguments as ToJulianDate plus milliseconds. The conversion happens in the chart,
		/// so no date can be computed through this wrapper while ocx is null.
		/// </summary>
		public virtual double ToJulianDateEx(int nYear, int nMonth, int nDay, int nUHour, int nUMinute, int nUSecond, int nUMilliSecond)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("ToJulianDateEx", AxHost.ActiveXInvokeKind.MethodInvoke));
			double dReturnValue;
			dReturnValue = (double)ocx.ToJulianDateEx(nYear, nMonth, nDay, nUHour, nUMinute, nUSecond, nUMilliSecond);
			return dReturnValue;
		}

		/// <summary>
		/// Also the target of the delegate registered in the constructor, so an about-box request
		/// before attachment throws InvalidActiveXStateException.
		/// </summary>
		public virtual void AboutBox()
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("AboutBox", AxHost.ActiveXInvokeKind.MethodInvoke));
			ocx.AboutBox();
		}

		/// <summary>
		/// GetPriceStyleValue1, 2 and 3 take a record index, and the ByJDate1, 2 and 3 variants
		/// take a date. The digit only selects which chart member is called; nothing else differs
		/// in the wrapper.
		/// </summary>
		public virtual double GetPriceStyleValue2(int record)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("GetPriceStyleValue2", AxHost.ActiveXInvokeKind.MethodInvoke));
			double dReturnValue;
			dReturnValue = (double)ocx.GetPriceStyleValue2(record);
			return dReturnValue;
		}

		/// <summary>
		/// Looks the value up by date instead of by record; the date is passed as a double with no
		/// rounding.
		/// </summary>
		public virtual double GetPriceStyleValueByJDate1(double jDate)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("GetPriceStyleValueByJDate1", AxHost.ActiveXInvokeKind.MethodInvoke));
			double dReturnValue;
			dReturnValue = (double)ocx.GetPriceStyleValueByJDate1(jDate);
			return dReturnValue;
		}

		public virtual double GetPriceStyleValueByJDate3(double jDate)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("GetPriceStyleValueByJDate3", AxHost.ActiveXInvokeKind.MethodInvoke));
			double dReturnValue;
			dReturnValue = (double)ocx.GetPriceStyleValueByJDate3(jDate);
			return dReturnValue;
		}

		/// <summary>
		/// Record-based counterpart of GetPriceStyleValueByJDate3.
		/// </summary>
		public virtual double GetPriceStyleValue3(int record)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("GetPriceStyleValue3", AxHost.ActiveXInvokeKind.MethodInvoke));
			double dReturnValue;
			dReturnValue = (double)ocx.GetPriceStyleValue3(record);
			return dReturnValue;
		}

		/// <summary>
		/// Returns void. If the chart reports its series through EnumSeriesEvent, those calls reach
		/// handlers only when the connection made in CreateSink succeeded.
		/// </summary>
		public virtual void EnumSeries()
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("EnumSeries", AxHost.ActiveXInvokeKind.MethodInvoke));
			ocx.EnumSeries();
		}

		/// <summary>
		/// Both panel numbers come from the caller; the wrapper does not look up where the series
		/// is now. GetPanelBySeriesName can supply fromPanel.
		/// </summary>
		public virtual void MoveSeries(string name, int fromPanel, int toPanel)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("MoveSeries", AxHost.ActiveXInvokeKind.MethodInvoke));
			ocx.MoveSeries(name, fromPanel, toPanel);
		}

		/// <summary>
		/// Edits by record index, while EditValue edits by date; both take the series name first
		/// and the new value last.
		/// </summary>
		public virtual void EditValueByRecord(string name, int record, double value)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("EditValueByRecord", AxHost.ActiveXInvokeKind.MethodInvoke));
			ocx.EditValueByRecord(name, record, value);
		}

		/// <summary>
		/// Forwarded with no arguments. Edits made through EditValue or EditValueByRecord do not
		/// trigger this call from the wrapper.
		/// </summary>
		public virtual void RecalculateIndicators()
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("RecalculateIndicators", AxHost.ActiveXInvokeKind.MethodInvoke));
			ocx.RecalculateIndicators();
		}

		public virtual void DrawLineStudy(STOCKCHARTXLib.StudyType type, string key)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("DrawLineStudy", AxHost.ActiveXInvokeKind.MethodInvoke));
			ocx.DrawLineStudy(type, key);
		}

		/// <summary>
		/// CrossOverRecord and CrossOverValue take the same three arguments in the same order but
		/// are separate chart calls, one returning a record and one a value.
		/// </summary>
		public virtual int CrossOverRecord(int record, string series1, string series2)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("CrossOverRecord", AxHost.ActiveXInvokeKind.MethodInvoke));
			int iReturnValue;
			iReturnValue = ocx.CrossOverRecord(record, series1, series2);
			return iReturnValue;
		}

		public virtual double CrossOverValue(int record, string series1, string series2)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("CrossOverValue", AxHost.ActiveXInvokeKind.MethodInvoke));
			double dReturnValue;
			dReturnValue = (double)ocx.CrossOverValue(record, series1, series2);
			return dReturnValue;
		}

		/// <summary>
		/// C# cannot declare named indexed properties, so the chart's parameterised properties
		/// appear as get_ and set_ method pairs. This pair is keyed by a string and a short
		/// parameter number.
		/// </summary>
		public virtual double get_LineStudyParam(string key, short paramNum)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("get_LineStudyParam", AxHost.ActiveXInvokeKind.MethodInvoke));
			double dReturnValue;
			dReturnValue = (double)ocx.get_LineStudyParam(key, paramNum);
			return dReturnValue;
		}

		/// <summary>
		/// The new value comes last as param0, after the key and parameter number used by the
		/// getter.
		/// </summary>
		public virtual void set_LineStudyParam(string key, short paramNum, double param0)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("set_LineStudyParam", AxHost.ActiveXInvokeKind.MethodInvoke));
			ocx.set_LineStudyParam(key, paramNum, param0);
		}

		/// <summary>
		/// Answers for one key with its own call; it is not derived from SelectedKey here.
		/// </summary>
		public virtual bool IsSelected(string key)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("IsSelected", AxHost.ActiveXInvokeKind.MethodInvoke));
			bool bReturnValue;
			bReturnValue = ocx.IsSelected(key);
			return bReturnValue;
		}

		/// <summary>
		/// The chart's int result is returned unchanged. The wrapper never turns it into an
		/// exception, so any status it carries has to be checked by the caller.
		/// </summary>
		public virtual int SaveGeneralTemplate(string fileName)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("SaveGeneralTemplate", AxHost.ActiveXInvokeKind.MethodInvoke));
			int iReturnValue;
			iReturnValue = ocx.SaveGeneralTemplate(fileName);
			return iReturnValue;
		}

		/// <summary>
		/// The file name passes through untouched; no path resolution or existence check happens
		/// here.
		/// </summary>
		public virtual int LoadGeneralTemplate(string fileName)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("LoadGeneralTemplate", AxHost.ActiveXInvokeKind.MethodInvoke));
			int iReturnValue;
			iReturnValue = ocx.LoadGeneralTemplate(fileName);
			return iReturnValue;
		}

		/// <summary>
		/// Object templates use their own save and load pair, separate from the general templates
		/// above, each returning the chart's int.
		/// </summary>
		public virtual int SaveObjectTemplate(string fileName)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("SaveObjectTemplate", AxHost.ActiveXInvokeKind.MethodInvoke));
			int iReturnValue;
			iReturnValue = ocx.SaveObjectTemplate(fileName);
			return iReturnValue;
		}

		public virtual int LoadObjectTemplate(string fileName)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("LoadObjectTemplate", AxHost.ActiveXInvokeKind.MethodInvoke));
			int iReturnValue;
			iReturnValue = ocx.LoadObjectTemplate(fileName);
			return iReturnValue;
		}

		/// <summary>
		/// Counts objects of one ObjectType per call; there is no total across types in this
		/// wrapper.
		/// </summary>
		public virtual int GetObjectCount(STOCKCHARTXLib.ObjectType type)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("GetObjectCount", AxHost.ActiveXInvokeKind.MethodInvoke));
			int iReturnValue;
			iReturnValue = ocx.GetObjectCount(type);
			return iReturnValue;
		}

		/// <summary>
		/// ClearAllSeries and RemoveAllSeries are distinct chart members; each is forwarded to its
		/// own call, and the wrapper does not relate them.
		/// </summary>
		public virtual void ClearAllSeries()
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("ClearAllSeries", AxHost.ActiveXInvokeKind.MethodInvoke));
			ocx.ClearAllSeries();
		}

		/// <summary>
		/// Three methods with distinct names, one per default-value type: string, int and double.
		/// Each returns the chart's short result unchanged.
		/// </summary>
		public virtual short AddCustomIndDlgIndPropStr(string indicatorName, STOCKCHARTXLib.ParamType paramType, string defValue)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("AddCustomIndDlgIndPropStr", AxHost.ActiveXInvokeKind.MethodInvoke));
			short iReturnValue;
			iReturnValue = ocx.AddCustomIndDlgIndPropStr(indicatorName, paramType, defValue);
			return iReturnValue;
		}

		public virtual short AddCustomIndDlgIndPropInt(string indicatorName, STOCKCHARTXLib.ParamType paramType, int defValue)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("AddCustomIndDlgIndPropInt", AxHost.ActiveXInvokeKind.MethodInvoke));
			short iReturnValue;
			iReturnValue = ocx.AddCustomIndDlgIndPropInt(indicatorName, paramType, defValue);
			return iReturnValue;
		}

		public virtual short AddCustomIndDlgIndPropDbl(string indicatorName, STOCKCHARTXLib.ParamType paramType, double defValue)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("AddCustomIndDlgIndPropDbl", AxHost.ActiveXInvokeKind.MethodInvoke));
			short iReturnValue;
			iReturnValue = ocx.AddCustomIndDlgIndPropDbl(indicatorName, paramType, defValue);
			return iReturnValue;
		}

		/// <summary>
		/// The data goes over as a plain object with no shape check here, so producing whatever
		/// array layout the chart accepts is the caller's job. The append flag is forwarded as
		/// given.
		/// </summary>
		public virtual int SetCustomIndicatorData(string indicatorName, System.Object data, bool append)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("SetCustomIndicatorData", AxHost.ActiveXInvokeKind.MethodInvoke));
			int iReturnValue;
			iReturnValue = ocx.SetCustomIndicatorData(indicatorName, data, append);
			return iReturnValue;
		}

		/// <summary>
		/// The enum is default-initialised and then replaced by the chart's value, as in
		/// GetIndicatorType.
		/// </summary>
		public virtual STOCKCHARTXLib.ZOrder get_ObjectZOrder(string key, STOCKCHARTXLib.ObjectType objectType)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("get_ObjectZOrder", AxHost.ActiveXInvokeKind.MethodInvoke));
			STOCKCHARTXLib.ZOrder eReturnValue = new STOCKCHARTXLib.ZOrder();
			eReturnValue = ocx.get_ObjectZOrder(key, objectType);
			return eReturnValue;
		}

		/// <summary>
		/// Objects are addressed by the key and ObjectType pair; the same key under another type
		/// names a different object.
		/// </summary>
		public virtual void set_ObjectZOrder(string key, STOCKCHARTXLib.ObjectType objectType, STOCKCHARTXLib.ZOrder param0)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("set_ObjectZOrder", AxHost.ActiveXInvokeKind.MethodInvoke));
			ocx.set_ObjectZOrder(key, objectType, param0);
		}

		/// <summary>
		/// Getter and setter use the same key and type pair; the setter takes the new style last.
		/// </summary>
		public virtual STOCKCHARTXLib.FillStyle get_ObjectFillStyle(string key, STOCKCHARTXLib.ObjectType objectType)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("get_ObjectFillStyle", AxHost.ActiveXInvokeKind.MethodInvoke));
			STOCKCHARTXLib.FillStyle eReturnValue = new STOCKCHARTXLib.FillStyle();
			eReturnValue = ocx.get_ObjectFillStyle(key, objectType);
			return eReturnValue;
		}

		public virtual void set_ObjectFillStyle(string key, STOCKCHARTXLib.ObjectType objectType, STOCKCHARTXLib.FillStyle param0)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("set_ObjectFillStyle", AxHost.ActiveXInvokeKind.MethodInvoke));
			ocx.set_ObjectFillStyle(key, objectType, param0);
		}

		/// <summary>
		/// GetVisibleMaxValue and GetVisibleMinValue differ from GetMaxValue and GetMinValue only
		/// in which chart member is called. The wrapper has no notion of the visible range itself.
		/// </summary>
		public virtual double GetVisibleMaxValue(string series)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("GetVisibleMaxValue", AxHost.ActiveXInvokeKind.MethodInvoke));
			double dReturnValue;
			dReturnValue = (double)ocx.GetVisibleMaxValue(series);
			return dReturnValue;
		}

		public virtual double GetVisibleMinValue(string series)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("GetVisibleMinValue", AxHost.ActiveXInvokeKind.MethodInvoke));
			double dReturnValue;
			dReturnValue = (double)ocx.GetVisibleMinValue(series);
			return dReturnValue;
		}

		/// <summary>
		/// The wrapper keeps no list of watches, so RemoveTrendLineWatch must be given the same two
		/// names that were used to add one.
		/// </summary>
		public virtual void AddTrendLineWatch(string trendLineName, string seriesName)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("AddTrendLineWatch", AxHost.ActiveXInvokeKind.MethodInvoke));
			ocx.AddTrendLineWatch(trendLineName, seriesName);
		}

		public virtual void RemoveTrendLineWatch(string trendLineName, string seriesName)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("RemoveTrendLineWatch", AxHost.ActiveXInvokeKind.MethodInvoke));
			ocx.RemoveTrendLineWatch(trendLineName, seriesName);
		}

		/// <summary>
		/// set_IndPropDbl sits here while get_IndPropDbl is further down. Both reach the chart with
		/// the same key and short parameter number, so their position in the file does not matter.
		/// </summary>
		public virtual void set_IndPropDbl(string key, short paramNum, double param0)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("set_IndPropDbl", AxHost.ActiveXInvokeKind.MethodInvoke));
			ocx.set_IndPropDbl(key, paramNum, param0);
		}

		/// <summary>
		/// Both the parameter number and the returned value are short.
		/// </summary>
		public virtual short get_IndPropInt(string key, short paramNum)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("get_IndPropInt", AxHost.ActiveXInvokeKind.MethodInvoke));
			short iReturnValue;
			iReturnValue = ocx.get_IndPropInt(key, paramNum);
			return iReturnValue;
		}

		/// <summary>
		/// The value is a short like paramNum, so integer parameters set this way are limited to
		/// -32768 through 32767.
		/// </summary>
		public virtual void set_IndPropInt(string key, short paramNum, short param0)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("set_IndPropInt", AxHost.ActiveXInvokeKind.MethodInvoke));
			ocx.set_IndPropInt(key, paramNum, param0);
		}

		/// <summary>
		/// The help file name and topic id are forwarded unchanged; this class does nothing to
		/// locate the file.
		/// </summary>
		public virtual void ShowHelp(string chmFileName, int helpTopic)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("ShowHelp", AxHost.ActiveXInvokeKind.MethodInvoke));
			ocx.ShowHelp(chmFileName, helpTopic);
		}

		/// <summary>
		/// Opens the chart's dialog for one key. The ShowDialog, HideDialog and DialogCancel events
		/// below are raised only through their RaiseOn methods.
		/// </summary>
		public virtual void ShowIndicatorDialog(string key)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("ShowIndicatorDialog", AxHost.ActiveXInvokeKind.MethodInvoke));
			ocx.ShowIndicatorDialog(key);
		}

		/// <summary>
		/// If the chart matches lines by exact value, pass the same double to RemoveHorizontalLine.
		/// A recomputed value such as 0.1 + 0.2 is not equal to 0.3 in double arithmetic.
		/// </summary>
		public virtual void AddHorizontalLine(int panel, double value)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("AddHorizontalLine", AxHost.ActiveXInvokeKind.MethodInvoke));
			ocx.AddHorizontalLine(panel, value);
		}

		public virtual void RemoveHorizontalLine(int panel, double value)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("RemoveHorizontalLine", AxHost.ActiveXInvokeKind.MethodInvoke));
			ocx.RemoveHorizontalLine(panel, value);
		}

		/// <summary>
		/// Indexed by int, unlike the indicator and line-study parameters, which use short numbers.
		/// </summary>
		public virtual double get_PriceStyleParam( int index)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("get_PriceStyleParam", AxHost.ActiveXInvokeKind.MethodInvoke));
			double dReturnValue;
			dReturnValue = (double)ocx.get_PriceStyleParam(index);
			return dReturnValue;
		}

		public virtual void set_PriceStyleParam(int index, double param0)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("set_PriceStyleParam", AxHost.ActiveXInvokeKind.MethodInvoke));
			ocx.set_PriceStyleParam(index, param0);
		}

		/// <summary>
		/// Returns nothing itself; EnumIndicator handlers run only when the sink connection from
		/// CreateSink exists.
		/// </summary>
		public virtual void EnumIndicators()
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("EnumIndicators", AxHost.ActiveXInvokeKind.MethodInvoke));
			ocx.EnumIndicators();
		}

		/// <summary>
		/// The argument order is panel, max, then min. Swapping the last two sends a range with max
		/// below min, and nothing here checks for it.
		/// </summary>
		public virtual void SetYScale(int panel, double max, double min)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("SetYScale", AxHost.ActiveXInvokeKind.MethodInvoke));
			ocx.SetYScale(panel, max, min);
		}

		/// <summary>
		/// Only the panel is passed; it undoes SetYScale only if the chart treats it so, since the
		/// wrapper keeps no saved scale.
		/// </summary>
		public virtual void ResetYScale(int panel)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("ResetYScale", AxHost.ActiveXInvokeKind.MethodInvoke));
			ocx.ResetYScale(panel);
		}

		/// <summary>
		/// Like EnumIndicators, results can only arrive by event; the call itself returns void.
		/// </summary>
		public virtual void EnumPriceStyles()
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("EnumPriceStyles", AxHost.ActiveXInvokeKind.MethodInvoke));
			ocx.EnumPriceStyles();
		}

		/// <summary>
		/// Max over the named series, computed by the chart; an unknown name is not detected here.
		/// </summary>
		public virtual double GetMaxValue(string series)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("GetMaxValue", AxHost.ActiveXInvokeKind.MethodInvoke));
			double dReturnValue;
			dReturnValue = (double)ocx.GetMaxValue(series);
			return dReturnValue;
		}

		/// <summary>
		/// Same positional arguments as AddSymbolObject, except that a file name replaces the
		/// SymbolType. Note that value comes before record in both.
		/// </summary>
		public virtual void AddSymbolObjectFromFile(int panel, double value, int record, string fileName, string key, string text)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("AddSymbolObjectFromFile", AxHost.ActiveXInvokeKind.MethodInvoke));
			ocx.AddSymbolObjectFromFile(panel, value, record, fileName, key, text);
		}

		/// <summary>
		/// Min counterpart of GetMaxValue, with the same single series argument.
		/// </summary>
		public virtual double GetMinValue(string series)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("GetMinValue", AxHost.ActiveXInvokeKind.MethodInvoke));
			double dReturnValue;
			dReturnValue = (double)ocx.GetMinValue(series);
			return dReturnValue;
		}

		/// <summary>
		/// Four getters read an object's two end points, one call each. SetObjectPosition writes
		/// all four in a single call.
		/// </summary>
		public virtual int GetObjectStartRecord(STOCKCHARTXLib.ObjectType objectType, string key)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("GetObjectStartRecord", AxHost.ActiveXInvokeKind.MethodInvoke));
			int iReturnValue;
			iReturnValue = ocx.GetObjectStartRecord(objectType, key);
			return iReturnValue;
		}

		public virtual int GetObjectEndRecord(STOCKCHARTXLib.ObjectType objectType, string key)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("GetObjectEndRecord", AxHost.ActiveXInvokeKind.MethodInvoke));
			int iReturnValue;
			iReturnValue = ocx.GetObjectEndRecord(objectType, key);
			return iReturnValue;
		}

		public virtual double GetObjectStartValue(STOCKCHARTXLib.ObjectType objectType, string key)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("GetObjectStartValue", AxHost.ActiveXInvokeKind.MethodInvoke));
			double dReturnValue;
			dReturnValue = (double)ocx.GetObjectStartValue(objectType, key);
			return dReturnValue;
		}

		/// <summary>
		/// The object type comes first and the key second here, the reverse of get_ObjectZOrder and
		/// get_ObjectFillStyle.
		/// </summary>
		public virtual double GetObjectEndValue(STOCKCHARTXLib.ObjectType objectType, string key)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("GetObjectEndValue", AxHost.ActiveXInvokeKind.MethodInvoke));
			double dReturnValue;
			dReturnValue = (double)ocx.GetObjectEndValue(objectType, key);
			return dReturnValue;
		}

		/// <summary>
		/// Takes the same name, date and value triple as AppendValue but calls a different chart
		/// member.
		/// </summary>
		public virtual void AppendValueAsTick(string name, double jDate, double value)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("AppendValueAsTick", AxHost.ActiveXInvokeKind.MethodInvoke));
			ocx.AppendValueAsTick(name, jDate, value);
		}

		/// <summary>
		/// If the chart reported a fractional value such as 12.9, the int cast would truncate it to
		/// 12, because C# casts from floating point round toward zero.
		/// </summary>
		public virtual int GetRecordByJDate(double jDate)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("GetRecordByJDate", AxHost.ActiveXInvokeKind.MethodInvoke));
			int iReturnValue;
			iReturnValue = (int)ocx.GetRecordByJDate(jDate);
			return iReturnValue;
		}

		/// <summary>
		/// Takes raw uint colors, not Color as UpColor does. To pass a Color, convert it with
		/// AxHost.GetOleColorFromColor and cast to uint, as the color setters above do.
		/// </summary>
		public virtual void SetSeriesUpDownColors(string name, uint upColor, uint downColor)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("SetSeriesUpDownColors", AxHost.ActiveXInvokeKind.MethodInvoke));
			ocx.SetSeriesUpDownColors(name, upColor, downColor);
		}

		/// <summary>
		/// Order here is start record, start value, end record, end value: record before value at
		/// each end.
		/// </summary>
		public virtual void SetObjectPosition(STOCKCHARTXLib.ObjectType objectType, string key, int startRecord, double startValue, int endRecord, double endValue)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("SetObjectPosition", AxHost.ActiveXInvokeKind.MethodInvoke));
			ocx.SetObjectPosition(objectType, key, startRecord, startValue, endRecord, endValue);
		}

		/// <summary>
		/// Visibility is read and written per series name; the setter takes the flag last as
		/// param0.
		/// </summary>
		public virtual bool get_SeriesVisible(string name)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("get_SeriesVisible", AxHost.ActiveXInvokeKind.MethodInvoke));
			bool bReturnValue;
			bReturnValue = ocx.get_SeriesVisible(name);
			return bReturnValue;
		}

		public virtual void set_SeriesVisible(string name, bool param0)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("set_SeriesVisible", AxHost.ActiveXInvokeKind.MethodInvoke));
			ocx.set_SeriesVisible(name, param0);
		}

		/// <summary>
		/// Takes only a pixel, with no panel argument; which panel is meant is left to the chart.
		/// </summary>
		public virtual double GetYValueByPixel(int pixel)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("GetYValueByPixel", AxHost.ActiveXInvokeKind.MethodInvoke));
			double dReturnValue;
			dReturnValue = (double)ocx.GetYValueByPixel(pixel);
			return dReturnValue;
		}

		/// <summary>
		/// Index-based name lookup. Combined with SeriesCount it lets a caller walk the series, but
		/// the wrapper does not fix whether indices start at 0 or 1.
		/// </summary>
		public virtual string get_SeriesName(int index)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("get_SeriesName", AxHost.ActiveXInvokeKind.MethodInvoke));
			string strReturnValue;
			strReturnValue = ocx.get_SeriesName(index);
			return strReturnValue;
		}

		/// <summary>
		/// Counts series of one Indicator type in a single call; the total number of series comes
		/// from SeriesCount.
		/// </summary>
		public virtual int GetIndicatorCountByType(STOCKCHARTXLib.Indicator indicatorType)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("GetIndicatorCountByType", AxHost.ActiveXInvokeKind.MethodInvoke));
			int iReturnValue;
			iReturnValue = ocx.GetIndicatorCountByType(indicatorType);
			return iReturnValue;
		}

		/// <summary>
		/// Forwarded with no arguments; it affects colors set through set_BarColor only as far as
		/// the chart does so.
		/// </summary>
		public virtual void ResetBarColors()
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("ResetBarColors", AxHost.ActiveXInvokeKind.MethodInvoke));
			ocx.ResetBarColors();
		}

		public virtual double GetPriceStyleValueByJDate2(double jDate)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("GetPriceStyleValueByJDate2", AxHost.ActiveXInvokeKind.MethodInvoke));
			double dReturnValue;
			dReturnValue = (double)ocx.GetPriceStyleValueByJDate2(jDate);
			return dReturnValue;
		}

		public virtual double GetPriceStyleValue1(int record)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("GetPriceStyleValue1", AxHost.ActiveXInvokeKind.MethodInvoke));
			double dReturnValue;
			dReturnValue = (double)ocx.GetPriceStyleValue1(record);
			return dReturnValue;
		}

		/// <summary>
		/// The chart's value is cast to int before it is returned; the setter passes an int without
		/// a cast.
		/// </summary>
		public virtual int get_SeriesWeight(string name)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("get_SeriesWeight", AxHost.ActiveXInvokeKind.MethodInvoke));
			int iReturnValue;
			iReturnValue = (int)ocx.get_SeriesWeight(name);
			return iReturnValue;
		}

		public virtual void set_SeriesWeight(string name, int param0)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("set_SeriesWeight", AxHost.ActiveXInvokeKind.MethodInvoke));
			ocx.set_SeriesWeight(name, param0);
		}

		/// <summary>
		/// Panel coordinates are read and written per panel, with Y1 and Y2 as separate members.
		/// Setting both takes two calls, and the chart sees the first change on its own.
		/// </summary>
		public virtual int get_PanelY1(int panel)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("get_PanelY1", AxHost.ActiveXInvokeKind.MethodInvoke));
			int iReturnValue;
			iReturnValue = (int)ocx.get_PanelY1(panel);
			return iReturnValue;
		}

		public virtual void set_PanelY1(int panel, int param0)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("set_PanelY1", AxHost.ActiveXInvokeKind.MethodInvoke));
			ocx.set_PanelY1(panel, param0);
		}

		public virtual int get_PanelY2(int panel)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("get_PanelY2", AxHost.ActiveXInvokeKind.MethodInvoke));
			int iReturnValue;
			iReturnValue = (int)ocx.get_PanelY2(panel);
			return iReturnValue;
		}

		public virtual void set_PanelY2(int panel, int param0)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("set_PanelY2", AxHost.ActiveXInvokeKind.MethodInvoke));
			ocx.set_PanelY2(panel, param0);
		}

		/// <summary>
		/// Converts to Color like the color properties, but set_ObjectColor below takes a raw uint.
		/// A value read here has to be converted back with GetOleColorFromColor before it can be
		/// passed to the setter.
		/// </summary>
		public virtual System.Drawing.Color get_ObjectColor(STOCKCHARTXLib.ObjectType objectType, string key)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("get_ObjectColor", AxHost.ActiveXInvokeKind.MethodInvoke));
			uint pReturnValue;
			pReturnValue = ocx.get_ObjectColor(objectType, key);
			return AxHost.GetColorFromOleColor(pReturnValue);
		}

		public virtual void set_ObjectColor(STOCKCHARTXLib.ObjectType objectType, string key, uint param0)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("set_ObjectColor", AxHost.ActiveXInvokeKind.MethodInvoke));
			ocx.set_ObjectColor(objectType, key, param0);
		}

		/// <summary>
		/// A selectability flag per object, addressed by type and key.
		/// </summary>
		public virtual bool get_ObjectSelectable(STOCKCHARTXLib.ObjectType objectType, string key)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("get_ObjectSelectable", AxHost.ActiveXInvokeKind.MethodInvoke));
			bool bReturnValue;
			bReturnValue = ocx.get_ObjectSelectable(objectType, key);
			return bReturnValue;
		}

		public virtual void set_ObjectSelectable(STOCKCHARTXLib.ObjectType objectType, string key, bool param0)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("set_ObjectSelectable", AxHost.ActiveXInvokeKind.MethodInvoke));
			ocx.set_ObjectSelectable(objectType, key, param0);
		}

		/// <summary>
		/// The enum default is overwritten by the chart's answer, as in the other enum getters.
		/// </summary>
		public virtual STOCKCHARTXLib.SeriesType get_SeriesType(string name)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("get_SeriesType", AxHost.ActiveXInvokeKind.MethodInvoke));
			STOCKCHARTXLib.SeriesType eReturnValue = new STOCKCHARTXLib.SeriesType();
			eReturnValue = ocx.get_SeriesType(name);
			return eReturnValue;
		}

		public virtual void set_SeriesType(string name, STOCKCHARTXLib.SeriesType param0)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("set_SeriesType", AxHost.ActiveXInvokeKind.MethodInvoke));
			ocx.set_SeriesType(name, param0);
		}

		/// <summary>
		/// Style is a bare int here, while the series type uses an enum.
		/// </summary>
		public virtual int get_SeriesStyle(string name)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("get_SeriesStyle", AxHost.ActiveXInvokeKind.MethodInvoke));
			int iReturnValue;
			iReturnValue = ocx.get_SeriesStyle(name);
			return iReturnValue;
		}

		public virtual void set_SeriesStyle(string name, int param0)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("set_SeriesStyle", AxHost.ActiveXInvokeKind.MethodInvoke));
			ocx.set_SeriesStyle(name, param0);
		}

		/// <summary>
		/// The parameter is called name here but plays the same role as key in the other object
		/// members.
		/// </summary>
		public virtual string get_ObjectText(STOCKCHARTXLib.ObjectType objectType, string name)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("get_ObjectText", AxHost.ActiveXInvokeKind.MethodInvoke));
			string strReturnValue;
			strReturnValue = ocx.get_ObjectText(objectType, name);
			return strReturnValue;
		}

		public virtual void set_ObjectText(STOCKCHARTXLib.ObjectType objectType, string name, string param0)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("set_ObjectText", AxHost.ActiveXInvokeKind.MethodInvoke));
			ocx.set_ObjectText(objectType, name, param0);
		}

		/// <summary>
		/// Object weight and style are both bare ints passed without range checks.
		/// </summary>
		public virtual int get_ObjectWeight(STOCKCHARTXLib.ObjectType objectType, string name)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("get_ObjectWeight", AxHost.ActiveXInvokeKind.MethodInvoke));
			int iReturnValue;
			iReturnValue = ocx.get_ObjectWeight(objectType, name);
			return iReturnValue;
		}

		public virtual void set_ObjectWeight(STOCKCHARTXLib.ObjectType objectType, string name, int param0)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("set_ObjectWeight", AxHost.ActiveXInvokeKind.MethodInvoke));
			ocx.set_ObjectWeight(objectType, name, param0);
		}

		public virtual int get_ObjectStyle(STOCKCHARTXLib.ObjectType objectType, string name)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("get_ObjectStyle", AxHost.ActiveXInvokeKind.MethodInvoke));
			int iReturnValue;
			iReturnValue = ocx.get_ObjectStyle(objectType, name);
			return iReturnValue;
		}

		public virtual void set_ObjectStyle(STOCKCHARTXLib.ObjectType objectType, string name, int param0)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("set_ObjectStyle", AxHost.ActiveXInvokeKind.MethodInvoke));
			ocx.set_ObjectStyle(objectType, name, param0);
		}

		/// <summary>
		/// One flag per series name, read and written through separate calls.
		/// </summary>
		public virtual bool get_ShareScale(string series)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("get_ShareScale", AxHost.ActiveXInvokeKind.MethodInvoke));
			bool bReturnValue;
			bReturnValue = ocx.get_ShareScale(series);
			return bReturnValue;
		}

		public virtual void set_ShareScale(string series, bool param0)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("set_ShareScale", AxHost.ActiveXInvokeKind.MethodInvoke));
			ocx.set_ShareScale(series, param0);
		}

		/// <summary>
		/// Returns a plain int with no conversion, unlike get_ObjectColor, which converts to Color,
		/// and SetSeriesUpDownColors, which takes uint.
		/// </summary>
		public virtual int get_SeriesColor(string name)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("get_SeriesColor", AxHost.ActiveXInvokeKind.MethodInvoke));
			int iReturnValue;
			iReturnValue = ocx.get_SeriesColor(name);
			return iReturnValue;
		}

		public virtual void set_SeriesColor(string name, int param0)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("set_SeriesColor", AxHost.ActiveXInvokeKind.MethodInvoke));
			ocx.set_SeriesColor(name, param0);
		}

		/// <summary>
		/// Exposes one argument but calls the chart with two, always sending 0 first; a caller
		/// cannot choose that first argument through this method.
		/// </summary>
		public virtual int GetYPixel(double value)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("GetYPixel", AxHost.ActiveXInvokeKind.MethodInvoke));
			int iReturnValue;
			iReturnValue = (int)ocx.GetYPixel(0, value);
			return iReturnValue;
		}

		/// <summary>
		/// Bar colors are ints per record and series name. Nothing here converts them to Color.
		/// </summary>
		public virtual int get_BarColor(int record, string name)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("get_BarColor", AxHost.ActiveXInvokeKind.MethodInvoke));
			int iReturnValue;
			iReturnValue = ocx.get_BarColor(record, name);
			return iReturnValue;
		}

		public virtual void set_BarColor(int record, string name, int param0)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("set_BarColor", AxHost.ActiveXInvokeKind.MethodInvoke));
			ocx.set_BarColor(record, name, param0);
		}

		/// <summary>
		/// Arguments go panel, then left value and record, then right value and record, then key,
		/// which puts value before record. SetObjectPosition puts record before value, so copying
		/// arguments between the two calls must reorder them.
		/// </summary>
		public virtual void DrawTrendLine(int panel, double leftValue, int leftRecord, double rightValue, int rightRecord, string key)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("DrawTrendLine", AxHost.ActiveXInvokeKind.MethodInvoke));
			ocx.DrawTrendLine(panel, leftValue, leftRecord, rightValue, rightRecord, key);
		}

		/// <summary>
		/// Returns the chart's bool result unchanged; a false result is not turned into an
		/// exception.
		/// </summary>
		public virtual bool AddIndicatorSeries(STOCKCHARTXLib.Indicator indicatorType, string key, int panel, bool userParams)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("AddIndicatorSeries", AxHost.ActiveXInvokeKind.MethodInvoke));
			bool bReturnValue;
			bReturnValue = ocx.AddIndicatorSeries(indicatorType, key, panel, userParams);
			return bReturnValue;
		}

		/// <summary>
		/// String-valued indicator parameter, addressed by the same key and short number as the int
		/// and double variants.
		/// </summary>
		public virtual string get_IndPropStr(string key, short paramNum)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("get_IndPropStr", AxHost.ActiveXInvokeKind.MethodInvoke));
			string strReturnValue;
			strReturnValue = ocx.get_IndPropStr(key, paramNum);
			return strReturnValue;
		}

		public virtual void set_IndPropStr(string key, short paramNum, string param0)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("set_IndPropStr", AxHost.ActiveXInvokeKind.MethodInvoke));
			ocx.set_IndPropStr(key, paramNum, param0);
		}

		/// <summary>
		/// The return value is cast to double, matching the other double getters.
		/// </summary>
		public virtual double get_IndPropDbl(string key, short paramNum)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("get_IndPropDbl", AxHost.ActiveXInvokeKind.MethodInvoke));
			double dReturnValue;
			dReturnValue = (double)ocx.get_IndPropDbl(key, paramNum);
			return dReturnValue;
		}

		/// <summary>
		/// Removes by name alone, with no panel argument; the wrapper does not check that the
		/// series exists.
		/// </summary>
		public virtual void RemoveSeries(string name)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("RemoveSeries", AxHost.ActiveXInvokeKind.MethodInvoke));
			ocx.RemoveSeries(name);
		}

		/// <summary>
		/// The count is passed unchanged. A negative count is not rejected here, and it is not
		/// clamped against RecordCount.
		/// </summary>
		public virtual void ScrollLeft(int records)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("ScrollLeft", AxHost.ActiveXInvokeKind.MethodInvoke));
			ocx.ScrollLeft(records);
		}

		public virtual void ScrollRight(int records)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("ScrollRight", AxHost.ActiveXInvokeKind.MethodInvoke));
			ocx.ScrollRight(records);
		}

		/// <summary>
		/// ZoomIn and ZoomOut take a record count like the scroll methods; ResetZoom takes none.
		/// </summary>
		public virtual void ZoomIn(int records)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("ZoomIn", AxHost.ActiveXInvokeKind.MethodInvoke));
			ocx.ZoomIn(records);
		}

		public virtual void ZoomOut(int records)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("ZoomOut", AxHost.ActiveXInvokeKind.MethodInvoke));
			ocx.ZoomOut(records);
		}

		/// <summary>
		/// GetValue looks up by record index and GetValueByJDate by date; both take the series name
		/// first.
		/// </summary>
		public virtual double GetValue(string name, int record)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("GetValue", AxHost.ActiveXInvokeKind.MethodInvoke));
			double dReturnValue;
			dReturnValue = (double)ocx.GetValue(name, record);
			return dReturnValue;
		}

		public virtual double GetValueByJDate(string name, double jDate)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("GetValueByJDate", AxHost.ActiveXInvokeKind.MethodInvoke));
			double dReturnValue;
			dReturnValue = (double)ocx.GetValueByJDate(name, jDate);
			return dReturnValue;
		}

		/// <summary>
		/// The six-part form of ToJulianDateEx, without milliseconds. FromJulianDate turns a date
		/// double back into a string, not into numbers, so a round trip goes through text.
		/// </summary>
		public virtual double ToJulianDate(int nYear, int nMonth, int nDay, int nUHour, int nUMinute, int nUSecond)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("ToJulianDate", AxHost.ActiveXInvokeKind.MethodInvoke));
			double dReturnValue;
			dReturnValue = (double)ocx.ToJulianDate(nYear, nMonth, nDay, nUHour, nUMinute, nUSecond);
			return dReturnValue;
		}

		/// <summary>
		/// The returned string comes straight from the chart; its format is not parsed or checked
		/// here.
		/// </summary>
		public virtual string FromJulianDate(double julianDate)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("FromJulianDate", AxHost.ActiveXInvokeKind.MethodInvoke));
			string strReturnValue;
			strReturnValue = ocx.FromJulianDate(julianDate);
			return strReturnValue;
		}

		/// <summary>
		/// The int result is returned unchanged. The panel argument is an int, unlike the short
		/// CurrentPanel.
		/// </summary>
		public virtual int AddSeries(string name, STOCKCHARTXLib.SeriesType type, int panel)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("AddSeries", AxHost.ActiveXInvokeKind.MethodInvoke));
			int iReturnValue;
			iReturnValue = ocx.AddSeries(name, type, panel);
			return iReturnValue;
		}

		/// <summary>
		/// No arguments; the returned int comes from the chart and is not stored here.
		/// </summary>
		public virtual int AddChartPanel()
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("AddChartPanel", AxHost.ActiveXInvokeKind.MethodInvoke));
			int iReturnValue;
			iReturnValue = ocx.AddChartPanel();
			return iReturnValue;
		}

		public virtual void ResetZoom()
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("ResetZoom", AxHost.ActiveXInvokeKind.MethodInvoke));
			ocx.ResetZoom();
		}

		public virtual void RemoveAllSeries()
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("RemoveAllSeries", AxHost.ActiveXInvokeKind.MethodInvoke));
			ocx.RemoveAllSeries();
		}

		/// <summary>
		/// No arguments are passed; any zoom range must come from the chart side.
		/// </summary>
		public virtual void ZoomUserDefined()
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("ZoomUserDefined", AxHost.ActiveXInvokeKind.MethodInvoke));
			ocx.ZoomUserDefined();
		}

		/// <summary>
		/// SaveFile and LoadFile return the chart's int unchanged. SaveChartBitmap, by contrast,
		/// returns nothing.
		/// </summary>
		public virtual int SaveFile(string fileName)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("SaveFile", AxHost.ActiveXInvokeKind.MethodInvoke));
			int iReturnValue;
			iReturnValue = ocx.SaveFile(fileName);
			return iReturnValue;
		}

		public virtual int LoadFile(string fileName)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("LoadFile", AxHost.ActiveXInvokeKind.MethodInvoke));
			int iReturnValue;
			iReturnValue = ocx.LoadFile(fileName);
			return iReturnValue;
		}

		/// <summary>
		/// Removes drawings in one call; removing a single object uses RemoveObject with a type and
		/// key.
		/// </summary>
		public virtual void ClearDrawings()
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("ClearDrawings", AxHost.ActiveXInvokeKind.MethodInvoke));
			ocx.ClearDrawings();
		}

		/// <summary>
		/// Takes a series name and a value with no record or date.
		/// </summary>
		public virtual void ShowLastTick(string series, double value)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("ShowLastTick", AxHost.ActiveXInvokeKind.MethodInvoke));
			ocx.ShowLastTick(series, value);
		}

		/// <summary>
		/// Redraws one panel's y scale. ForcePaint and Update take no panel.
		/// </summary>
		public virtual void ReDrawYScale(int panel)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("ReDrawYScale", AxHost.ActiveXInvokeKind.MethodInvoke));
			ocx.ReDrawYScale(panel);
		}

		/// <summary>
		/// Returns the panel of a named series; useful for supplying fromPanel to MoveSeries.
		/// </summary>
		public virtual int GetPanelBySeriesName(string series)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("GetPanelBySeriesName", AxHost.ActiveXInvokeKind.MethodInvoke));
			int iReturnValue;
			iReturnValue = ocx.GetPanelBySeriesName(series);
			return iReturnValue;
		}

		/// <summary>
		/// No printer or page settings pass through this wrapper; the call takes no arguments.
		/// </summary>
		public virtual void PrintChart()
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("PrintChart", AxHost.ActiveXInvokeKind.MethodInvoke));
			ocx.PrintChart();
		}

		/// <summary>
		/// RemoveSymbolObject takes only a key, while RemoveObject also takes an ObjectType.
		/// </summary>
		public virtual void RemoveSymbolObject(string key)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("RemoveSymbolObject", AxHost.ActiveXInvokeKind.MethodInvoke));
			ocx.RemoveSymbolObject(key);
		}

		/// <summary>
		/// Panel, value and record place the symbol, followed by the type, the key and the text
		/// shown with it.
		/// </summary>
		public virtual void AddSymbolObject(int panel, double value, int record, STOCKCHARTXLib.SymbolType type, string key, string text)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("AddSymbolObject", AxHost.ActiveXInvokeKind.MethodInvoke));
			ocx.AddSymbolObject(panel, value, record, type, key, text);
		}

		/// <summary>
		/// Unlike AddSymbolObject, no panel, value or record is given; only the type, key and text
		/// are passed.
		/// </summary>
		public virtual void AddUserSymbolObject(STOCKCHARTXLib.SymbolType type, string key, string text)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("AddUserSymbolObject", AxHost.ActiveXInvokeKind.MethodInvoke));
			ocx.AddUserSymbolObject(type, key, text);
		}

		/// <summary>
		/// Takes the color as a raw uint and the position as x and y ints. Convert a Color before
		/// passing it, as for SetSeriesUpDownColors.
		/// </summary>
		public virtual void AddStaticText(int panel, string text, string key, uint color, bool selectable, int x, int y)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("AddStaticText", AxHost.ActiveXInvokeKind.MethodInvoke));
			ocx.AddStaticText(panel, text, key, color, selectable, x, y);
		}

		/// <summary>
		/// Only a key is passed here; no text or position comes from the wrapper.
		/// </summary>
		public virtual void AddUserDefinedText(string key)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("AddUserDefinedText", AxHost.ActiveXInvokeKind.MethodInvoke));
			ocx.AddUserDefinedText(key);
		}

		public virtual void RemoveObject(STOCKCHARTXLib.ObjectType objectType, string key)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("RemoveObject", AxHost.ActiveXInvokeKind.MethodInvoke));
			ocx.RemoveObject(objectType, key);
		}

		/// <summary>
		/// Like AddUserDefinedText, only a key is passed, whereas DrawTrendLine gives full
		/// coordinates.
		/// </summary>
		public virtual void AddUserTrendLine(string key)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("AddUserTrendLine", AxHost.ActiveXInvokeKind.MethodInvoke));
			ocx.AddUserTrendLine(key);
		}

		/// <summary>
		/// Returns void, so any failure to write the bitmap is not reported through a return value
		/// here.
		/// </summary>
		public virtual void SaveChartBitmap(string fileName)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("SaveChartBitmap", AxHost.ActiveXInvokeKind.MethodInvoke));
			ocx.SaveChartBitmap(fileName);
		}

		/// <summary>
		/// Reads the date stored for one record of a named series; GetRecordByJDate goes the other
		/// way and takes no series name.
		/// </summary>
		public virtual double GetJDate(string name, int record)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("GetJDate", AxHost.ActiveXInvokeKind.MethodInvoke));
			double dReturnValue;
			dReturnValue = (double)ocx.GetJDate(name, record);
			return dReturnValue;
		}

		/// <summary>
		/// ForcePaint and Update are separate chart members with no arguments; this class never
		/// calls either on its own.
		/// </summary>
		public virtual void ForcePaint()
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("ForcePaint", AxHost.ActiveXInvokeKind.MethodInvoke));
			ocx.ForcePaint();
		}

		/// <summary>
		/// Converts a record to an x pixel. The y direction uses GetYPixel with its fixed first
		/// argument.
		/// </summary>
		public virtual int GetXPixel(int record)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("GetXPixel", AxHost.ActiveXInvokeKind.MethodInvoke));
			int iReturnValue;
			iReturnValue = ocx.GetXPixel(record);
			return iReturnValue;
		}

		/// <summary>
		/// AppendValue, EditValue and ClearValues all address a series by name. EditValue picks the
		/// record by date, while EditValueByRecord picks it by index.
		/// </summary>
		public virtual void AppendValue(string name, double jDate, double value)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("AppendValue", AxHost.ActiveXInvokeKind.MethodInvoke));
			ocx.AppendValue(name, jDate, value);
		}

		public virtual void EditValue(string name, double jDate, double value)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("EditValue", AxHost.ActiveXInvokeKind.MethodInvoke));
			ocx.EditValue(name, jDate, value);
		}

		public virtual void ClearValues(string name)
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("ClearValues", AxHost.ActiveXInvokeKind.MethodInvoke));
			ocx.ClearValues(name);
		}

		/// <summary>
		/// Forwarded with no arguments, so any redraw after data changes has to be requested by the
		/// caller.
		/// </summary>
		public virtual void Update()
		{
		  if (this.ocx==null)
		    throw(new AxHost.InvalidActiveXStateException("Update", AxHost.ActiveXInvokeKind.MethodInvoke));
			ocx.Update();
		}

		/// <summary>
		/// Named by DefaultEvent on the class, so double-clicking the control in the designer wires
		/// a handler to this event.
		/// </summary>
		public event _DStockChartXEvents_SelectSeriesEventHandler SelectSeries;

		public event _DStockChartXEvents_DeleteSeriesEventHandler DeleteSeries;

		/// <summary>
		/// Uses the chart's own argument type rather than MouseEventArgs, so handlers read the
		/// chart's fields.
		/// </summary>
		public event _DStockChartXEvents_MouseMoveEventHandler MouseMoveEvent;

		public event _DStockChartXEvents_PaintEventHandler PaintEvent;

		/// <summary>
		/// Carries plain EventArgs, so the arguments hold no chart data.
		/// </summary>
		public event EventHandler Scroll;

		public event _DStockChartXEvents_ItemRightClickEventHandler ItemRightClick;

		public event _DStockChartXEvents_ItemLeftClickEventHandler ItemLeftClick;

		public event _DStockChartXEvents_ItemDoubleClickEventHandler ItemDoubleClick;

		public event _DStockChartXEvents_ItemMouseMoveEventHandler ItemMouseMove;

		/// <summary>
		/// Handlers receive the chart's error args. Errors raised by the wrapper itself, such as
		/// InvalidActiveXStateException, are thrown instead and never come through here.
		/// </summary>
		public event _DStockChartXEvents_OnErrorEventHandler OnError;

		public event EventHandler MouseEnterEvent;

		public event EventHandler MouseExit;

		public event EventHandler ShowInfoPanel;

		public event EventHandler Zoom;

		public event EventHandler OnLButtonDown;

		public event EventHandler OnLButtonUp;

		public event EventHandler ShowDialog;

		public event EventHandler HideDialog;

		/// <summary>
		/// EnumIndicator, EnumPriceStyle and EnumSeriesEvent can only fire while the sink
		/// connection exists, and the matching Enum methods return nothing themselves.
		/// </summary>
		public event _DStockChartXEvents_EnumIndicatorEventHandler EnumIndicator;

		public event _DStockChartXEvents_EnumPriceStyleEventHandler EnumPriceStyle;

		public event EventHandler ClickEvent;

		public event EventHandler OnRButtonDown;

		public event EventHandler OnRButtonUp;

		public event _DStockChartXEvents_OnCharEventHandler OnChar;

		public event _DStockChartXEvents_OnKeyUpEventHandler OnKeyUp;

		public event _DStockChartXEvents_EnumSeriesEventHandler EnumSeriesEvent;

		public event EventHandler DialogCancel;

		public event _DStockChartXEvents_SeriesMovedEventHandler SeriesMoved;

		public event EventHandler DoubleClickEvent;

		/// <summary>
		/// Uses a chart-specific args type, so handlers read whatever fields that type defines.
		/// </summary>
		public event _DStockChartXEvents_UserDrawingCompleteEventHandler UserDrawingComplete;

		/// <summary>
		/// Uses a chart-specific args type; SetCustomIndicatorData is the method that sends custom
		/// data to the chart.
		/// </summary>
		public event _DStockChartXEvents_CustomIndicatorNeedDataEventHandler CustomIndicatorNeedData;

		public event _DStockChartXEvents_TrendLinePenetrationEventHandler TrendLinePenetration;

		/// <summary>
		/// Builds the sink around this control, then connects it to ocx for the _DStockChartXEvents
		/// interface. Because it reads ocx, it depends on AttachInterfaces having set that field
		/// first. Any exception is swallowed without a report, leaving cookie null.
		/// </summary>
		protected override void CreateSink()
		{
			try 
			{
				this.eventMulticaster = new AxStockChartXEventMulticaster(this);
				// The cookie ties the sink to ocx for the given event interface; if this line
				// throws, eventMulticaster is set but cookie stays null.
				this.cookie = new AxHost.ConnectionPointCookie(this.ocx, this.eventMulticaster, typeof(STOCKCHARTXLib._DStockChartXEvents));
			}
			catch
			{
			}
		}

		/// <summary>
		/// Disconnects the cookie made in CreateSink. If that method failed, cookie is null and the
		/// resulting NullReferenceException is caught here like any other exception.
		/// </summary>
		protected override void DetachSink()
		{
			try
			{
				// cookie is not cleared afterwards, so a second DetachSink calls Disconnect on the
				// same cookie again, and the catch absorbs whatever that does.
				this.cookie.Disconnect();
			}
			catch 
			{
			}
		}

		/// <summary>
		/// Casts the object from GetOcx to the chart interface. A failed call or cast is swallowed
		/// and leaves ocx null, after which every member throws InvalidActiveXStateException, the
		/// only visible sign that attaching failed.
		/// </summary>
		protected override void AttachInterfaces()
		{
			try
			{
				this.ocx = (STOCKCHARTXLib._DStockChartX)this.GetOcx();
			}
			catch
			{
			}
		}

		#region Event Delegation
		/// <summary>
		/// Internal, so only code in this assembly can fire the event. With no subscriber the call
		/// returns silently, and the sender is forwarded unchanged rather than replaced by this
		/// control.
		/// </summary>
		internal void RaiseOnSelectSeries(object sender, _DStockChartXEvents_SelectSeriesEvent e)
		{
			if (this.SelectSeries != null)
				this.SelectSeries(sender, e);
		}

		/// <summary>
		/// Multicast handlers run in subscription order. An exception in one handler stops the rest
		/// and propagates to whoever called this method.
		/// </summary>
		internal void RaiseOnDeleteSeries(object sender, _DStockChartXEvents_DeleteSeriesEvent e)
		{
			if (this.DeleteSeries != null)
				this.DeleteSeries(sender, e);
		}

		/// <summary>
		/// Forwards the chart's mouse args object itself, so every handler sees the same instance
		/// and any changes earlier handlers made to it.
		/// </summary>
		internal void RaiseOnMouseMoveEvent(object sender, _DStockChartXEvents_MouseMoveEvent e)
		{
			if (this.MouseMoveEvent != null)
				this.MouseMoveEvent(sender, e);
		}

		/// <summary>
		/// Same null-test-then-invoke pattern; nothing is queued when no handler is attached, so an
		/// event with no subscriber is lost.
		/// </summary>
		internal void RaiseOnPaintEvent(object sender, _DStockChartXEvents_PaintEvent e)
		{
			if (this.PaintEvent != null)
				this.PaintEvent(sender, e);
		}

		/// <summary>
		/// Plain EventArgs pass through untouched; the caller decides which instance is sent.
		/// </summary>
		internal void RaiseOnScroll(object sender, EventArgs e)
		{
			if (this.Scroll != null)
				this.Scroll(sender, e);
		}

		/// <summary>
		/// The item click events, right, left and double, each have their own args type and their
		/// own raise method.
		/// </summary>
		internal void RaiseOnItemRightClick(object sender, _DStockChartXEvents_ItemRightClickEvent e)
		{
			if (this.ItemRightClick != null)
				this.ItemRightClick(sender, e);
		}

		internal void RaiseOnItemLeftClick(object sender, _DStockChartXEvents_ItemLeftClickEvent e)
		{
			if (this.ItemLeftClick != null)
				this.ItemLeftClick(sender, e);
		}

		internal void RaiseOnItemDoubleClick(object sender, _DStockChartXEvents_ItemDoubleClickEvent e)
		{
			if (this.ItemDoubleClick != null)
				this.ItemDoubleClick(sender, e);
		}

		internal void RaiseOnItemMouseMove(object sender, _DStockChartXEvents_ItemMouseMoveEvent e)
		{
			if (this.ItemMouseMove != null)
				this.ItemMouseMove(sender, e);
		}

		/// <summary>
		/// Handlers get the chart's error args; nothing here logs or rethrows when no handler is
		/// attached.
		/// </summary>
		internal void RaiseOnOnError(object sender, _DStockChartXEvents_OnErrorEvent e)
		{
			if (this.OnError != null)
				this.OnError(sender, e);
		}

		/// <summary>
		/// MouseEnterEvent and MouseExit are separate events with separate raise methods, and the
		/// wrapper does not pair them.
		/// </summary>
		internal void RaiseOnMouseEnterEvent(object sender, EventArgs e)
		{
			if (this.MouseEnterEvent != null)
				this.MouseEnterEvent(sender, e);
		}

		internal void RaiseOnMouseExit(object sender, EventArgs e)
		{
			if (this.MouseExit != null)
				this.MouseExit(sender, e);
		}

		internal void RaiseOnShowInfoPanel(object sender, EventArgs e)
		{
			if (this.ShowInfoPanel != null)
				this.ShowInfoPanel(sender, e);
		}

		/// <summary>
		/// Raising Zoom does not read or change any zoom state; it only calls the attached
		/// handlers.
		/// </summary>
		internal void RaiseOnZoom(object sender, EventArgs e)
		{
			if (this.Zoom != null)
				this.Zoom(sender, e);
		}

		/// <summary>
		/// Button down and up are separate raise methods, so a handler sees no pairing between a
		/// down and an up from this code.
		/// </summary>
		internal void RaiseOnOnLButtonDown(object sender, EventArgs e)
		{
			if (this.OnLButtonDown != null)
				this.OnLButtonDown(sender, e);
		}

		internal void RaiseOnOnLButtonUp(object sender, EventArgs e)
		{
			if (this.OnLButtonUp != null)
				this.OnLButtonUp(sender, e);
		}

		/// <summary>
		/// ShowDialog, HideDialog and DialogCancel are independent here; raising one does not raise
		/// another.
		/// </summary>
		internal void RaiseOnShowDialog(object sender, EventArgs e)
		{
			if (this.ShowDialog != null)
				this.ShowDialog(sender, e);
		}

		internal void RaiseOnHideDialog(object sender, EventArgs e)
		{
			if (this.HideDialog != null)
				this.HideDialog(sender, e);
		}

		/// <summary>
		/// Called once per notification, so an enumeration that reports many indicators reaches
		/// handlers once each.
		/// </summary>
		internal void RaiseOnEnumIndicator(object sender, _DStockChartXEvents_EnumIndicatorEvent e)
		{
			if (this.EnumIndicator != null)
				this.EnumIndicator(sender, e);
		}

		internal void RaiseOnEnumPriceStyle(object sender, _DStockChartXEvents_EnumPriceStyleEvent e)
		{
			if (this.EnumPriceStyle != null)
				this.EnumPriceStyle(sender, e);
		}

		internal void RaiseOnClickEvent(object sender, EventArgs e)
		{
			if (this.ClickEvent != null)
				this.ClickEvent(sender, e);
		}

		internal void RaiseOnOnRButtonDown(object sender, EventArgs e)
		{
			if (this.OnRButtonDown != null)
				this.OnRButtonDown(sender, e);
		}

		internal void RaiseOnOnRButtonUp(object sender, EventArgs e)
		{
			if (this.OnRButtonUp != null)
				this.OnRButtonUp(sender, e);
		}

		/// <summary>
		/// Character and key-up notifications carry the chart's own args types, not
		/// KeyPressEventArgs or KeyEventArgs.
		/// </summary>
		internal void RaiseOnOnChar(object sender, _DStockChartXEvents_OnCharEvent e)
		{
			if (this.OnChar != null)
				this.OnChar(sender, e);
		}

		internal void RaiseOnOnKeyUp(object sender, _DStockChartXEvents_OnKeyUpEvent e)
		{
			if (this.OnKeyUp != null)
				this.OnKeyUp(sender, e);
		}

		/// <summary>
		/// Raises EnumSeriesEvent; the EnumSeries method itself only forwards the request to the
		/// chart.
		/// </summary>
		internal void RaiseOnEnumSeriesEvent(object sender, _DStockChartXEvents_EnumSeriesEvent e)
		{
			if (this.EnumSeriesEvent != null)
				this.EnumSeriesEvent(sender, e);
		}

		internal void RaiseOnDialogCancel(object sender, EventArgs e)
		{
			if (this.DialogCancel != null)
				this.DialogCancel(sender, e);
		}

		/// <summary>
		/// The args type carries the move details defined by the chart; MoveSeries does not raise
		/// this event from the wrapper.
		/// </summary>
		internal void RaiseOnSeriesMoved(object sender, _DStockChartXEvents_SeriesMovedEvent e)
		{
			if (this.SeriesMoved != null)
				this.SeriesMoved(sender, e);
		}

		internal void RaiseOnDoubleClickEvent(object sender, EventArgs e)
		{
			if (this.DoubleClickEvent != null)
				this.DoubleClickEvent(sender, e);
		}

		/// <summary>
		/// Args come from the chart side unchanged; the wrapper adds nothing about which user
		/// drawing finished.
		/// </summary>
		internal void RaiseOnUserDrawingComplete(object sender, _DStockChartXEvents_UserDrawingCompleteEvent e)
		{
			if (this.UserDrawingComplete != null)
				this.UserDrawingComplete(sender, e);
		}

		/// <summary>
		/// If no handler is attached the request is dropped silently, so nothing calls
		/// SetCustomIndicatorData in response.
		/// </summary>
		internal void RaiseOnCustomIndicatorNeedData(object sender, _DStockChartXEvents_CustomIndicatorNeedDataEvent e)
		{
			if (this.CustomIndicatorNeedData != null)
				this.CustomIndicatorNeedData(sender, e);
		}

		/// <summary>
		/// Raised only through this method, with the chart's args; AddTrendLineWatch and
		/// RemoveTrendLineWatch never call it directly.
		/// </summary>
		internal void RaiseOnTrendLinePenetration(object sender, _DStockChartXEvents_TrendLinePenetrationEvent e)
		{
			if (this.TrendLinePenetration != null)
				this.TrendLinePenetration(sender, e);
		}

		#endregion
	}

}
