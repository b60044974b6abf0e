' Holds the display settings and helpers shared across the program: the colors, pens and brushes
' the charts draw with, a storable per-chart setting type, a recursive routine that applies the
' red theme to a form's controls, an error logger, and binary load and save of ArrayLists. Forms
' call ClrElm, which walks their controls through MakeColor. Catch blocks throughout the program
' call ErrorLog. ReadFromFile and Serialize2File pair up through BinaryFormatter, so a saved file
' holds one serialized ArrayList that the reader casts back.
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.IO
Imports System.Collections
Imports System.Reflection
Imports System.Reflection.Assembly
Imports TASDKLib
Imports System.Management

Module modSettings
    ''' <summary>
    ''' Created with the module, so there is a single settings form instance that every caller
    ''' reuses.
    ''' </summary>
    Public frmDisplay As New frmSettings

    ''' <summary>
    ''' Folder path under the executable's folder, handed to MyFileIO.WriteToFile as the log target.
    ''' </summary>
    Public g_ErrLog As String = Application.StartupPath & "\Logs"
    ' Colors ******************************************************
    Public SettingsChanged As Boolean = False

    Public cBackColor As System.Drawing.Color = Color.FromArgb(0, 0, 0)
    Public cTextColor As System.Drawing.Brush = Brushes.White

    ''' <summary>
    ''' Packed ARGB values with alpha FF, so these theme colors are fully opaque; ClrElm and
    ''' MakeColor apply them.
    ''' </summary>
    Public clr5PRED As System.Drawing.Color = Color.FromArgb(&HFFB2273E)
    Public clrDARKRED As System.Drawing.Color = Color.FromArgb(&HFF800000)
    Public clrLIGHTRED As System.Drawing.Color = Color.FromArgb(&HFFFFF0F0)

    Public clrFORMBCOLOR As System.Drawing.Color = Color.FromArgb(&HFFE6E8F7)
    Public clrBUTTONBCOLOR As System.Drawing.Color = Color.Silver

    Public cUpColor As System.Drawing.Pen = New Pen(Color.FromArgb(0, 255, 0))
    Public cDownColor As System.Drawing.Pen = New Pen(Color.FromArgb(255, 0, 0))

    Public cUpColorC As System.Drawing.Brush = New SolidBrush(Color.FromArgb(0, 255, 0))
    Public cDownColorC As System.Drawing.Brush = New SolidBrush(Color.FromArgb(255, 0, 0))

    Public cLineStudy As System.Drawing.Pen = New Pen(Color.GreenYellow)
    Public cLines As System.Drawing.Pen = New Pen(Color.Olive)
    Public cVolume As System.Drawing.Pen = New Pen(Color.YellowGreen)
    Public cPriceLine As System.Drawing.Pen = New Pen(Color.Blue)
    Public cGrid As System.Drawing.Pen = New Pen(Color.DimGray)

    Public bGreen As System.Drawing.Brush = Brushes.GreenYellow
    Public bRed As System.Drawing.Brush = Brushes.Red

    ''' <summary>
    ''' Stock system pens cannot be changed, because setting their Color throws, so a different
    ''' study color needs a new Pen assigned here instead.
    ''' </summary>
    Public cStudies As System.Drawing.Pen = Pens.White
    Public cStudies1 As System.Drawing.Pen = Pens.Red
    Public cStudyName As String = ""
    Public cStudyValue1 As Integer = 0
    Public cStudyValue2 As Integer = 0
    Public cStudyValue3 As Integer = 0
    Public cStudyValue4 As Integer = 0
    Public cStudyValue5 As Integer = 0

    Public cMALineColor As System.Drawing.Color = Color.Blue
    '**************************************************************

    <Serializable()> Public Structure StudyValues
        Dim StudyValue1 As Integer
        Dim StudyValue2 As Integer
        Dim StudyValue3 As Integer
        Dim StudyValue4 As Integer
        Dim StudyValue5 As Integer
        Dim LineColor As System.Drawing.Color
    End Structure

    Public CurrentChart As String = ""
    ''' <summary>
    ''' Marked Serializable so BinaryFormatter can write it. Each default matches a module-level pen
    ''' or brush; for example, PriceUpColor is the same pure green as cUpColor and BackGroundColor
    ''' the same black as cBackColor.
    ''' </summary>
    <Serializable()> Public Class ChartSetting
        Public BackGroundColor As Color = Color.FromArgb(0, 0, 0)
        Public SideLineColor As Color = Color.Olive
        Public HVLineColor As Color = Color.DimGray
        Public TechStudyColor As Color = Color.White

        Public PriceUpColor As Color = Color.FromArgb(0, 255, 0)
        Public PriceDownColor As Color = Color.FromArgb(255, 0, 0)
        Public VolumeBarColor As Color = Color.YellowGreen

        Public ChartStyle As Integer = 0
        Public Period As Integer = 0

        Public ShowLineOPCATP As Boolean = True
        Public ShowVolume As Boolean = False
        Public HLine As Boolean = False
        Public VLine As Boolean = False
        Public Best5BO As Boolean = False

        Public StudyName As New ArrayList
        Public StudyValue As New ArrayList
    End Class

    ''' <summary>
    ''' One shared instance, so every reader of CommChartStudyIntra sees and changes the same
    ''' settings object.
    ''' </summary>
    Public CommChartStudyIntra As New ChartSetting

    Public Sub ClrElm(ByRef frm As Form)

        Try

            ' The form itself gets dark red text on a light red background; only its direct
            ' Controls are passed on, and MakeColor recurses from there.
            frm.ForeColor = clrDARKRED
            frm.BackColor = clrLIGHTRED

            For Each objCtl As Object In frm.Controls
                MakeColor(objCtl)
            Next
        Catch ex As Exception
            ErrorLog("Module1", "ClrElm", ex.ToString)
        End Try

    End Sub

    Public Sub MakeColor(ByVal Obj As Object)
        Try
            ' Types are compared exactly with Is, so a control derived from Button or another
            ' listed type is left unchanged. Controls inside containers not listed here, such as a
            ' Panel, are also left unchanged.
            If Obj.GetType Is GetType(System.Windows.Forms.Button) Then
                Dim bt As System.Windows.Forms.Button = CType(Obj, Button)
                bt.ForeColor = clrLIGHTRED
                bt.BackColor = clr5PRED
            ElseIf Obj.GetType Is GetType(System.Windows.Forms.GroupBox) Then
                Dim grp As System.Windows.Forms.GroupBox = CType(Obj, GroupBox)
                grp.ForeColor = clrDARKRED
                grp.BackColor = clrLIGHTRED
                Dim i As Short
                ' With no child controls the upper bound is -1 and the loop body does not run.
                For i = 0 To CType(grp.Controls.Count - 1, Short)
                    Dim objCtl As Object = grp.Controls(i)
                    MakeColor(objCtl)
                Next i
            ElseIf Obj.GetType Is GetType(System.Windows.Forms.DataGridView) Then
                Dim Grid As System.Windows.Forms.DataGridView = CType(Obj, DataGridView)

                Grid.ColumnHeadersDefaultCellStyle.BackColor = clrDARKRED
                Grid.ColumnHeadersDefaultCellStyle.ForeColor = clrLIGHTRED
                Grid.DefaultCellStyle.ForeColor = System.Drawing.Color.Black
                Grid.DefaultCellStyle.BackColor = clrLIGHTRED

            ElseIf Obj.GetType Is GetType(System.Windows.Forms.TabControl) Then
                ' The TabControl itself is not recolored; only its pages are, through the TabPage
                ' branch.
                Dim tabctrl As System.Windows.Forms.TabControl
                tabctrl = CType(Obj, TabControl)

                Dim j As Short
                For j = 0 To CType(tabctrl.Controls.Count - 1, Short)

                    Dim objCtl As Object = tabctrl.Controls(j)
                    MakeColor(objCtl)

                Next j
            ElseIf Obj.GetType Is GetType(System.Windows.Forms.TabPage) Then
                Dim tab As System.Windows.Forms.TabPage = CType(Obj, TabPage)
                tab.ForeColor = clrDARKRED
                tab.BackColor = clrLIGHTRED
                Dim k As Short
                For k = 0 To CType(tab.Controls.Count - 1, Short)
                    Dim objCtl As Object = tab.Controls(k)
                    MakeColor(objCtl)
                Next k
            End If

        Catch ex As Exception
            ErrorLog("Module1", "MakeColor", ex.ToString)
        End Try
    End Sub

    Public Function ErrorLog(ByVal ClassName As String, ByVal FunctionName As String, ByVal ErrMessage As String) As Boolean
        Try
            ' Each entry is one line of time, class and method, then the message, e.g. the time
            ' followed by ",  frmTickList,--> frmTickList_Shown, --> ", the exception text and a
            ' newline.
            Dim dtLogTime As String = Format(Now, "dd-MMM-yyyy hh:mm:ss")
            dtLogTime = dtLogTime & ",  " & ClassName & ",--> " & FunctionName & ", --> "
            dtLogTime = dtLogTime & ErrMessage & vbNewLine
            MyFileIO.WriteToFile(g_ErrLog, dtLogTime, False)
        Catch ex As Exception
            ' Failures while logging go only to debug output, so ErrorLog does not throw back into
            ' the catch blocks that call it.
            System.Diagnostics.Debug.WriteLine(ex.ToString)
        End Try
    End Function

    Public Function ReadFromFile(ByVal sFile As String, ByRef ArrList As ArrayList) As Boolean
        ' ArrList is replaced only on success; on a missing file or a failed read it keeps what
        ' the caller passed in, and the result is False.
        Return ReadBinaryFile(sFile, ArrList)
    End Function


    Private Function ReadBinaryFile(ByVal sFile As String, ByRef ArrList As ArrayList) As Boolean

        If IO.File.Exists(sFile) Then
            ' Opened outside the Try, so a failure to open propagates to the caller instead of
            ' returning False. The stream asks for read access only.
            Dim fs As New FileStream(sFile, FileMode.Open, FileAccess.Read, FileShare.Read)
            Try
                Dim bf As New BinaryFormatter()
                ' If the file holds an object that is not an ArrayList, the cast throws and is
                ' handled like any other read failure, before ArrList is assigned.
                ArrList = CType(bf.Deserialize(fs), ArrayList)
                fs.Close()
                Return True
            Catch ex As Exception
                ErrorLog("GroupHandler", "ReadBinaryFile", ex.ToString)
                fs.Close()
                Return False
            End Try
        Else
            Return False
        End If

    End Function

    Public Sub Serialize2File(ByVal ArrList As ArrayList, ByVal FileName As String)
        ' Serialize the arraylist
        Dim fs As FileStream = Nothing
        Try
            ' The list is written to a temporary file first, so a failed serialize leaves the old
            ' content in place.
            Dim tmpFile As String = FileName & ".tmp"
            fs = File.Create(tmpFile)
            Dim formatter As New BinaryFormatter()
            formatter.Serialize(fs, ArrList)
            fs.Close()
            ' Cleared after closing so the Finally does not close the stream again; the Finally
            ' closes it only when Serialize threw.
            fs = Nothing
            MyFileIO.ReplaceFile(tmpFile, FileName)
        Catch ex As Exception
            ' Errors are logged, not rethrown, so the caller cannot tell a failed save from a good
            ' one.
            ErrorLog("GroupHandler", "Serialize2File", ex.ToString)
        Finally
            If fs IsNot Nothing Then
                fs.Close()
            End If
        End Try
    End Sub

End Module
