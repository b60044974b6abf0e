' Stands in for ComponentOne C1.Win.C1FlexGrid.CellStyle, CellBorder and CellStyleCollection:
' named styles (Normal, Fixed, Alternate, Highlight, Focus and the ones the code adds) that the grid
' paints its cells with.
Imports System.ComponentModel

Namespace C1.Win.C1FlexGrid

    Public Class CellBorder
        Private ReadOnly m_Owner As CellStyle
        Private m_Style As BorderStyleEnum = BorderStyleEnum.Flat
        Private m_Direction As BorderDirEnum = BorderDirEnum.Both
        Private m_Color As Color = SystemColors.ControlDark
        Private m_Width As Integer = 1

        Friend Sub New(ByVal owner As CellStyle)
            m_Owner = owner
        End Sub

        Public Property Style() As BorderStyleEnum
            Get
                Return m_Style
            End Get
            Set(ByVal value As BorderStyleEnum)
                m_Style = value
                m_Owner.Changed()
            End Set
        End Property

        Public Property Direction() As BorderDirEnum
            Get
                Return m_Direction
            End Get
            Set(ByVal value As BorderDirEnum)
                m_Direction = value
                m_Owner.Changed()
            End Set
        End Property

        Public Property Color() As Color
            Get
                Return m_Color
            End Get
            Set(ByVal value As Color)
                m_Color = value
                m_Owner.Changed()
            End Set
        End Property

        Public Property Width() As Integer
            Get
                Return m_Width
            End Get
            Set(ByVal value As Integer)
                m_Width = value
                m_Owner.Changed()
            End Set
        End Property
    End Class

    ''' <summary>A named look for cells. Colours left Empty and a Font left Nothing are not applied.</summary>
    Public Class CellStyle
        Private ReadOnly m_Name As String
        Friend m_Collection As CellStyleCollection
        Private m_BackColor As Color = Color.Empty
        Private m_ForeColor As Color = Color.Empty
        Private m_Font As Font
        Private m_TextAlign As TextAlignEnum = TextAlignEnum.GeneralCenter
        Private m_TextAlignSet As Boolean
        Private m_Format As String = ""
        Private ReadOnly m_Border As CellBorder

        Friend Sub New(ByVal name As String)
            m_Name = name
            m_Border = New CellBorder(Me)
        End Sub

        Public ReadOnly Property Name() As String
            Get
                Return m_Name
            End Get
        End Property

        Public Property BackColor() As Color
            Get
                Return m_BackColor
            End Get
            Set(ByVal value As Color)
                m_BackColor = value
                Changed()
            End Set
        End Property

        Public Property ForeColor() As Color
            Get
                Return m_ForeColor
            End Get
            Set(ByVal value As Color)
                m_ForeColor = value
                Changed()
            End Set
        End Property

        Public Property Font() As Font
            Get
                Return m_Font
            End Get
            Set(ByVal value As Font)
                m_Font = value
                Changed()
            End Set
        End Property

        Public Property TextAlign() As TextAlignEnum
            Get
                Return m_TextAlign
            End Get
            Set(ByVal value As TextAlignEnum)
                m_TextAlign = value
                m_TextAlignSet = True
                Changed()
            End Set
        End Property

        Public Property Format() As String
            Get
                Return m_Format
            End Get
            Set(ByVal value As String)
                m_Format = value
                Changed()
            End Set
        End Property

        Public ReadOnly Property Border() As CellBorder
            Get
                Return m_Border
            End Get
        End Property

        Friend Sub Changed()
            If m_Collection IsNot Nothing Then m_Collection.RestyleFrom(Me)
        End Sub

        ''' <summary>Copies what this style sets onto a DataGridView cell style.</summary>
        Friend Sub ApplyTo(ByVal target As DataGridViewCellStyle)
            If Not m_BackColor.IsEmpty Then target.BackColor = m_BackColor
            If Not m_ForeColor.IsEmpty Then target.ForeColor = m_ForeColor
            If m_Font IsNot Nothing Then target.Font = m_Font
            If m_TextAlignSet Then target.Alignment = C1FlexGrid.ToAlignment(m_TextAlign)
        End Sub

        ''' <summary>Reads "Key:Value;Key:Value;" as written in a style string.</summary>
        Friend Sub Parse(ByVal definition As String)
            ' Only BackColor, ForeColor, Font, TextAlign, Format and Border are read here, and any
            ' other key or unreadable value is silently dropped; ComponentOne's style strings also
            ' set other style properties such as WordWrap, Margins and ImageAlign.
            For Each part As String In definition.Split(";"c)
                Dim i As Integer = part.IndexOf(":"c)
                If i <= 0 Then Continue For
                Dim key As String = part.Substring(0, i).Trim()
                Dim val As String = part.Substring(i + 1).Trim()
                Try
                    Select Case key.ToLowerInvariant()
                        Case "backcolor" : m_BackColor = CType(New ColorConverter().ConvertFromInvariantString(val), Color)
                        Case "forecolor" : m_ForeColor = CType(New ColorConverter().ConvertFromInvariantString(val), Color)
                        Case "font" : m_Font = CType(New FontConverter().ConvertFromInvariantString(val), Font)
                        Case "textalign" : TextAlign = CType([Enum].Parse(GetType(TextAlignEnum), val, True), TextAlignEnum)
                        Case "format" : m_Format = val
                        Case "border"
                            Dim b() As String = val.Split(","c)
                            ' Only the first item (border style) and the fourth (direction) are
                            ' read, so Border.Width and Border.Color keep their defaults here,
                            ' while ComponentOne's grid also takes the width and colour from the
                            ' items between them.
                            m_Border.Style = CType([Enum].Parse(GetType(BorderStyleEnum), b(0).Trim(), True), BorderStyleEnum)
                            If b.Length > 3 Then m_Border.Direction = CType([Enum].Parse(GetType(BorderDirEnum), b(3).Trim(), True), BorderDirEnum)
                    End Select
                Catch ex As Exception
                    ' A value this stand-in cannot read keeps the style's default.
                End Try
            Next
        End Sub
    End Class

    ''' <summary>The grid's styles by name. Built from a style string "Name{Key:Value;}" separated by tabs.</summary>
    Public Class CellStyleCollection
        Implements IEnumerable

        Private ReadOnly m_List As New List(Of CellStyle)
        Friend m_Grid As C1FlexGrid

        Public Sub New()
            For Each sName As String In New String() {"Normal", "Alternate", "Fixed", "Highlight", "Focus", "Editor", "Search", "Frozen", "NewRow", "EmptyArea"}
                Add(sName)
            Next
            Me("Normal").BackColor = SystemColors.Window
            Me("Normal").ForeColor = SystemColors.WindowText
            Me("Fixed").BackColor = SystemColors.Control
            Me("Fixed").ForeColor = SystemColors.ControlText
            Me("Highlight").BackColor = SystemColors.Highlight
            Me("Highlight").ForeColor = SystemColors.HighlightText
        End Sub

        Public Sub New(ByVal definitions As String)
            Me.New()
            If definitions Is Nothing Then Return
            For Each entry As String In definitions.Split(ControlChars.Tab)
                Dim i As Integer = entry.IndexOf("{"c)
                If i <= 0 Then Continue For
                Dim body As String = entry.Substring(i + 1).TrimEnd().TrimEnd("}"c)
                Add(entry.Substring(0, i).Trim()).Parse(body)
            Next
        End Sub

        Default Public ReadOnly Property Item(ByVal name As String) As CellStyle
            Get
                For Each cs As CellStyle In m_List
                    If String.Equals(cs.Name, name, StringComparison.OrdinalIgnoreCase) Then Return cs
                Next
                Return Nothing
            End Get
        End Property

        Public ReadOnly Property Count() As Integer
            Get
                Return m_List.Count
            End Get
        End Property

        ''' <summary>Adds a style of that name; a name already there gives back the style it names.</summary>
        Public Function Add(ByVal name As String) As CellStyle
            Dim cs As CellStyle = Me(name)
            If cs Is Nothing Then
                cs = New CellStyle(name)
                cs.m_Collection = Me
                m_List.Add(cs)
            End If
            Return cs
        End Function

        Public ReadOnly Property Normal() As CellStyle
            Get
                Return Me("Normal")
            End Get
        End Property

        Public ReadOnly Property Alternate() As CellStyle
            Get
                Return Me("Alternate")
            End Get
        End Property

        Public ReadOnly Property Fixed() As CellStyle
            Get
                Return Me("Fixed")
            End Get
        End Property

        Public ReadOnly Property Highlight() As CellStyle
            Get
                Return Me("Highlight")
            End Get
        End Property

        Public ReadOnly Property Focus() As CellStyle
            Get
                Return Me("Focus")
            End Get
        End Property

        Friend Sub RestyleFrom(ByVal cs As CellStyle)
            If m_Grid IsNot Nothing Then m_Grid.RestyleFrom(cs)
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return m_List.GetEnumerator()
        End Function
    End Class

End Namespace
