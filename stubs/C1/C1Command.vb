' Stands in for ComponentOne C1.Win.C1Command (C1CommandDock, C1DockingTab, C1DockingTabPage):
' the main window's bottom message dock, drawn by a WinForms Panel holding a TabControl.
' SaveLayout/RestoreLayout write and read the layout XML that the main window builds (GetLayOut):
' AllDockingTabs/CommandDocks/C1CommandDockReflector (Id, Size, DockingTabs/C1DockingTabReflector
' with Name, SelectedIndex and DockingTabPages/C1DockingTabPageReflector Name, TabVisible, ChildIndex).
Imports System.ComponentModel
Imports System.IO
Imports System.Xml

Namespace C1.Win.C1Command

    Public Enum TabSizeModeEnum
        [Default]
        Fit
        FillToEnd
    End Enum

    Public Enum TabStyleEnum
        [Default]
        Office2003
        VS2005
        Classic
    End Enum

    Public Enum VisualStyle
        Custom
        Classic
        Office2007Blue
        Office2007Black
        Office2007Silver
    End Enum

    ''' <summary>The docking area: a panel docked to a side of the form, known by its Id.</summary>
    Public Class C1CommandDock
        Inherits Panel
        Implements ISupportInitialize

        Public Property Id As Integer

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>A page of the docking tab; its tab is drawn with TabForeColor and the page's Font.</summary>
    Public Class C1DockingTabPage
        Inherits TabPage

        Private m_TabForeColor As Color = SystemColors.ControlText
        Private m_TabVisible As Boolean = True
        Public Property CaptionText As String = ""

        Public Property TabForeColor() As Color
            Get
                Return m_TabForeColor
            End Get
            Set(ByVal value As Color)
                m_TabForeColor = value
                If Parent IsNot Nothing Then Parent.Invalidate()
            End Set
        End Property

        ''' <summary>True while this page is the shown one of its docking tab.</summary>
        Public ReadOnly Property IsSelected() As Boolean
            Get
                Dim dt As TabControl = TryCast(Parent, TabControl)
                Return dt IsNot Nothing AndAlso dt.SelectedTab Is Me
            End Get
        End Property

        ''' <summary>False when the saved layout hid this page (it is then kept out of the tab strip).</summary>
        Public Property TabVisible() As Boolean
            Get
                Return m_TabVisible
            End Get
            Set(ByVal value As Boolean)
                ' Setting this only stores the flag, so the page stays in the tab strip until
                ' RestoreLayout rebuilds the pages. In ComponentOne's control, setting TabVisible
                ' hides or shows the tab at once.
                m_TabVisible = value
            End Set
        End Property
    End Class

    Public Class C1DockingTab
        Inherits TabControl
        Implements ISupportInitialize

        Private ReadOnly m_Hidden As New List(Of C1DockingTabPage)

        ''' <summary>
        ''' This property and the others down to BorderStyle, except TabAreaBackColor, are only
        ''' stored: nothing in this stub reads them. ComponentOne's control uses them for auto-hide,
        ''' close buttons, tab moving, the caption bar, the splitter, tab sizing and spacing, and
        ''' visual style.
        ''' </summary>
        Public Property CanAutoHide As Boolean
        Public Property CanCloseTabs As Boolean
        Public Property CanMoveTabs As Boolean
        Public Property ShowCaption As Boolean
        Public Property SplitterWidth As Integer = 4
        Public Property TabAreaBackColor As Color = SystemColors.Control
        Public Property TabAreaBorder As Boolean
        Public Property TabSizeMode As TabSizeModeEnum
        Public Property TabsSpacing As Integer
        Public Property TabStyle As TabStyleEnum
        Public Property VisualStyle As VisualStyle
        Public Property VisualStyleBase As VisualStyle
        Public Property BorderStyle As BorderStyle

        Public Sub New()
            DrawMode = TabDrawMode.OwnerDrawFixed
        End Sub

        ''' <summary>Selects the page; a value past the last page is ignored.</summary>
        Public Shadows Property SelectedIndex() As Integer
            Get
                Return MyBase.SelectedIndex
            End Get
            Set(ByVal value As Integer)
                If value < TabCount Then MyBase.SelectedIndex = value
            End Set
        End Property

        ''' <summary>Brings the page to the front.</summary>
        Public Sub SlideShowPage(ByVal page As C1DockingTabPage)
            ' This only selects the page, and only when it is in the visible tab strip.
            ' ComponentOne's control also slides the page into view when its dock is auto-hidden.
            If TabPages.Contains(page) Then SelectedTab = page
        End Sub

        Protected Overrides Sub OnDrawItem(ByVal e As DrawItemEventArgs)
            Dim page As TabPage = TabPages(e.Index)
            Dim fore As Color = If(TypeOf page Is C1DockingTabPage, DirectCast(page, C1DockingTabPage).TabForeColor, page.ForeColor)
            e.Graphics.FillRectangle(New SolidBrush(If(e.Index = SelectedIndex, SystemColors.Window, TabAreaBackColor)), e.Bounds)
            TextRenderer.DrawText(e.Graphics, page.Text, page.Font, e.Bounds, fore, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
            MyBase.OnDrawItem(e)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        ''' <summary>Writes the layout of the form's command docks and their docking tabs to the file.</summary>
        Public Shared Sub SaveLayout(ByVal form As Form, ByVal fileName As String)
            Using fs As New FileStream(fileName, FileMode.Create, FileAccess.Write)
                SaveLayout(form, fs)
            End Using
        End Sub

        Public Shared Sub SaveLayout(ByVal form As Form, ByVal stream As Stream)
            Dim doc As New XmlDocument()
            doc.AppendChild(doc.CreateXmlDeclaration("1.0", "utf-8", Nothing))
            Dim root As XmlElement = doc.CreateElement("AllDockingTabs")
            doc.AppendChild(root)
            Dim docks As XmlElement = Add(root, "CommandDocks", Nothing)
            For Each dock As C1CommandDock In FindAll(Of C1CommandDock)(form)
                Dim d As XmlElement = Add(docks, "C1CommandDockReflector", Nothing)
                Add(d, "Id", dock.Id.ToString())
                AddSize(d, dock.Size)
                Dim tabs As XmlElement = Add(d, "DockingTabs", Nothing)
                For Each dt As C1DockingTab In FindAll(Of C1DockingTab)(dock)
                    Dim t As XmlElement = Add(tabs, "C1DockingTabReflector", Nothing)
                    Dim pages As XmlElement = Add(t, "DockingTabPages", Nothing)
                    Dim index As Integer = 0
                    For Each p As C1DockingTabPage In dt.TabPages.OfType(Of C1DockingTabPage)().Concat(dt.m_Hidden)
                        Dim pe As XmlElement = Add(pages, "C1DockingTabPageReflector", Nothing)
                        Add(pe, "Name", p.Name)
                        Add(pe, "TabVisible", If(p.TabVisible, "true", "false"))
                        Add(pe, "ChildIndex", index.ToString())
                        index += 1
                    Next
                    Add(t, "Name", dt.Name)
                    AddSize(t, dt.Size)
                    Add(t, "SelectedIndex", Math.Max(0, dt.SelectedIndex).ToString())
                Next
            Next
            doc.Save(stream)
        End Sub

        ''' <summary>Reads a layout file written by SaveLayout (or built by the main window) and applies it.</summary>
        Public Shared Sub RestoreLayout(ByVal form As Form, ByVal fileName As String)
            Using fs As New FileStream(fileName, FileMode.Open, FileAccess.Read)
                RestoreLayout(form, fs)
            End Using
        End Sub

        ''' <summary>Puts each docking tab's pages in ChildIndex order, keeps hidden ones out, sets dock height and selected page.</summary>
        Public Shared Sub RestoreLayout(ByVal form As Form, ByVal stream As Stream)
            Dim doc As New XmlDocument()
            doc.Load(stream)
            For Each d As XmlElement In doc.GetElementsByTagName("C1CommandDockReflector")
                Dim id As Integer = CInt(Val(d("Id").InnerText))
                Dim dock As C1CommandDock = FindAll(Of C1CommandDock)(form).FirstOrDefault(Function(x) x.Id = id)
                If dock Is Nothing Then Continue For
                If d("Size") IsNot Nothing AndAlso (dock.Dock = DockStyle.Bottom OrElse dock.Dock = DockStyle.Top) Then dock.Height = CInt(Val(d("Size")("Height").InnerText))
                For Each t As XmlElement In d.GetElementsByTagName("C1DockingTabReflector")
                    Dim name As String = t("Name").InnerText.Trim()
                    Dim dt As C1DockingTab = FindAll(Of C1DockingTab)(dock).FirstOrDefault(Function(x) x.Name = name)
                    If dt Is Nothing Then Continue For
                    Dim all As List(Of C1DockingTabPage) = dt.TabPages.OfType(Of C1DockingTabPage)().Concat(dt.m_Hidden).ToList()
                    Dim order As New List(Of KeyValuePair(Of Integer, C1DockingTabPage))
                    For Each pe As XmlElement In t.GetElementsByTagName("C1DockingTabPageReflector")
                        Dim pname As String = pe("Name").InnerText.Trim()
                        Dim p As C1DockingTabPage = all.FirstOrDefault(Function(x) x.Name = pname)
                        If p Is Nothing Then Continue For
                        p.TabVisible = pe("TabVisible") Is Nothing OrElse pe("TabVisible").InnerText.Trim() <> "false"
                        order.Add(New KeyValuePair(Of Integer, C1DockingTabPage)(If(pe("ChildIndex") Is Nothing, all.Count, CInt(Val(pe("ChildIndex").InnerText))), p))
                    Next
                    ' pages the layout does not name keep their place after the named ones
                    For Each p As C1DockingTabPage In all
                        If Not order.Any(Function(k) k.Value Is p) Then order.Add(New KeyValuePair(Of Integer, C1DockingTabPage)(Integer.MaxValue, p))
                    Next
                    dt.TabPages.Clear()
                    dt.m_Hidden.Clear()
                    For Each k As KeyValuePair(Of Integer, C1DockingTabPage) In order.OrderBy(Function(x) x.Key)
                        If k.Value.TabVisible Then dt.TabPages.Add(k.Value) Else dt.m_Hidden.Add(k.Value)
                    Next
                    If t("SelectedIndex") IsNot Nothing Then dt.SelectedIndex = CInt(Val(t("SelectedIndex").InnerText))
                Next
            Next
        End Sub

        Private Shared Function Add(ByVal parent As XmlElement, ByVal name As String, ByVal text As String) As XmlElement
            Dim e As XmlElement = parent.OwnerDocument.CreateElement(name)
            If text IsNot Nothing Then e.InnerText = text
            parent.AppendChild(e)
            Return e
        End Function

        Private Shared Sub AddSize(ByVal parent As XmlElement, ByVal size As Size)
            Dim s As XmlElement = Add(parent, "Size", Nothing)
            Add(s, "Width", size.Width.ToString())
            Add(s, "Height", size.Height.ToString())
        End Sub

        Private Shared Function FindAll(Of T As Control)(ByVal parent As Control) As List(Of T)
            Dim found As New List(Of T)
            For Each c As Control In parent.Controls
                If TypeOf c Is T Then found.Add(DirectCast(c, T))
                found.AddRange(FindAll(Of T)(c))
            Next
            Return found
        End Function
    End Class

End Namespace
