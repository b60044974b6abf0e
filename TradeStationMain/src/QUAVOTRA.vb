' A TextBox that restricts and reshapes input while it is typed and checks it when focus leaves.
' OnKeyPress first swallows the Ctrl+V character. It then filters each printable character by
' DataType, either through MyFunc helpers or through the local isNumeric, which reads Text,
' SelectionStart and SelectionLength to police the sign and the decimal places. Finally it recases
' the character per CaseType, using TxtMkProper or TxtMkSentence. OnValidating applies Required
' and the IP and e-mail patterns. The DataType setter resets other options, so DataType must be
' set before DecimalPlaces, AllowNegative, AllowSpaces and AllowSplChars.
Imports System
Imports System.Text.RegularExpressions
Imports C1.Win.C1FlexGrid.Classic
Imports C1.Win.C1FlexGrid
Imports System.Windows.Forms
Imports System.Security.Cryptography
Imports System.Drawing.Printing
Imports Functions
Public Class QUAVOTRA
    Inherits System.Windows.Forms.TextBox

#Region " Enumerations "
    ''' <summary>
    ''' Chooses the per-keystroke case change in OnKeyPress; Mixed leaves characters as typed.
    ''' </summary>
    Public Enum eCase
        Mixed = 0
        UPPER = 1
        lower = 2
        Proper = 3
        Sentence = 4
    End Enum

    ''' <summary>
    ''' Chooses the keystroke filter. None accepts every printable character, and IPadd and eMail
    ''' also choose the pattern checked in OnValidating.
    ''' </summary>
    Public Enum MyStringType
        None = 0
        AlphaNumeric = 1
        Alpha = 2
        Numeric = 3
        eMail = 4
        IPadd = 5
    End Enum

#Region " Properties "

    Private mCase As eCase
    Private mDataType As MyStringType
    ''' <summary>
    ''' Maximum number of digits after the decimal point in Numeric mode; at 0 (or below) a "." is
    ''' always refused.
    ''' </summary>
    Private mDecPlaces As Int16
    Private mAllowNegative As Boolean
    Private mAllowSplChars As Boolean
    Private mAllowSpaces As Boolean
    Private mRequired As Boolean
    Private mTabOnReturnKey As Boolean

#End Region

#End Region

#Region " Events "
    Public Event OnKeyDownCheck(ByVal KeyCode As Integer)
#End Region

#Region " Properties, Methods "
    Private CurrencyPattern As New Regex("^-?\d+(\.\d{2})?$")
    Private NumericPattern As New Regex("^(\+|-)?[0-9][0-9]*(\.[0-9]*)?$")
    Private PasswordPattern As New Regex("(?!^[0-9]*$)(?!^[a-zA-Z]*$)^(\S{6,10})$") '6-10 with at least one digit and one letter. Including Special Characters
    ''' <summary>
    ''' The two lookaheads reject strings that are all digits or all letters, so "abcd12" matches
    ''' while "abcd" and "1234" do not.
    ''' </summary>
    Private LoginIDPattern As New Regex("(?!^[0-9]*$)(?!^[a-zA-Z]*$)^([0-9a-zA-Z]{4,12})$")
    Private EMailIDPattern As New Regex("^([a-zA-Z0-9_\-\.])+@((((2[0-4]\d|25[0-5]|[01]?\d\d?)\.){3}(2[0-4]\d|25[0-5]|[01]?\d\d?))|((([a-zA-Z0-9\-])+\.)+([a-zA-Z\-])+))$")
    Private IPAddressPattern As New Regex("^((2[0-4]\d|25[0-5]|[01]?\d\d?)\.){3}(2[0-4]\d|25[0-5]|[01]?\d\d?)$")

    Public Sub New()
        Try
            mCase = eCase.Mixed
            mDataType = MyStringType.None
            mDecPlaces = 0
            mAllowNegative = False
            mAllowSplChars = False
            mAllowSpaces = False
            mRequired = False
            mTabOnReturnKey = True
            InitializeComponent()
            ' Assigning an empty strip replaces the TextBox's built-in edit menu, which includes
            ' Paste, so right-clicking offers no shortcut menu.
            Me.ContextMenuStrip = New ContextMenuStrip()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Public Property CaseType() As eCase
        Get
            Return (Me.mCase)
        End Get
        Set(ByVal Value As eCase)
            Me.mCase = Value
        End Set
    End Property

    ''' <summary>
    ''' Leaving Numeric clears DecimalPlaces and AllowNegative, so those two must be set after
    ''' DataType.
    ''' </summary>
    Public Property DataType() As MyStringType
        Get
            Return (Me.mDataType)
        End Get
        Set(ByVal Value As MyStringType)
            Me.mDataType = Value
            If Me.mDataType <> MyStringType.Numeric Then
                Me.mDecPlaces = 0
                Me.mAllowNegative = False
            Else
                ' This branch is reached only for Numeric, so the test always holds, and choosing
                ' Numeric switches spaces and special characters off.
                If Not Me.mDataType = MyStringType.Alpha And Not Me.mDataType = MyStringType.AlphaNumeric Then
                    Me.mAllowSpaces = False
                    Me.mAllowSplChars = False
                End If
            End If
        End Set
    End Property

    Public Property DecimalPlaces() As Int16
        Get
            Return (Me.mDecPlaces)
        End Get
        Set(ByVal Value As Int16)
            Me.mDecPlaces = Value
        End Set
    End Property

    Public Property AllowNegative() As Boolean
        Get
            Return (Me.mAllowNegative)
        End Get
        Set(ByVal Value As Boolean)
            Me.mAllowNegative = Value
        End Set
    End Property


    Public Property AllowSplChars() As Boolean
        Get
            Return (Me.mAllowSplChars)
        End Get
        Set(ByVal Value As Boolean)
            Me.mAllowSplChars = Value
        End Set
    End Property

    Public Property AllowSpaces() As Boolean
        Get
            Return (Me.mAllowSpaces)
        End Get
        Set(ByVal Value As Boolean)
            Me.mAllowSpaces = Value
        End Set
    End Property

    Public Property Required() As Boolean
        Get
            Return (Me.mRequired)
        End Get
        Set(ByVal Value As Boolean)
            Me.mRequired = Value
        End Set
    End Property

    Public Property TabOnReturnKey() As Boolean
        Get
            Return (Me.mTabOnReturnKey)
        End Get
        Set(ByVal Value As Boolean)
            Me.mTabOnReturnKey = Value
        End Set
    End Property

    ''' <summary>
    ''' Selecting all the text on focus makes the first keystroke replace the old value.
    ''' </summary>
    Protected Overrides Sub OnGotFocus(ByVal e As System.EventArgs)
        MyBase.OnGotFocus(e)
        Try


            Me.SelectionStart = 0
            Me.SelectionLength = Me.Text.Length
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
        MyBase.OnKeyDown(e)
        Try


            ' Marking Enter handled and sending Tab moves focus to the next control in tab order
            ' instead of passing Enter on.
            If e.KeyCode = Keys.Enter And Me.mTabOnReturnKey = True Then
                e.Handled = True
                SendKeys.Send("{tab}")
            End If
            ' Raised for every key, Enter included.
            RaiseEvent OnKeyDownCheck(e.KeyCode)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Protected Overrides Sub OnKeyPress(ByVal e As System.Windows.Forms.KeyPressEventArgs)
        MyBase.OnKeyPress(e)
        Try


            ' Ctrl+V arrives as character 22; marking it handled keeps it from reaching the
            ' control.
            If Asc(e.KeyChar) = 22 Then   ' Paste  
                e.Handled = True
            End If
            ' Codes up to 26, such as Backspace (8), Tab (9) and Enter (13), skip both the filter
            ' and the recasing, so editing keys keep working.
            If Asc(e.KeyChar) > 26 Then  ' not processing control chars 
                If Me.mDataType = MyStringType.AlphaNumeric Then
                    If Not MyFunc.isAlphaNumeric(e.KeyChar, Me.mAllowSpaces, Me.mAllowSplChars) Then
                        e.Handled = True
                    End If
                ElseIf Me.mDataType = MyStringType.Alpha Then
                    If Not MyFunc.isAlpha(e.KeyChar, Me.mAllowSpaces, Me.mAllowSplChars) Then
                        e.Handled = True
                    End If
                ElseIf Me.mDataType = MyStringType.Numeric Then
                    If Not Me.isNumeric(e.KeyChar) Then
                        e.Handled = True
                    End If
                ElseIf Me.mDataType = MyStringType.IPadd Then
                    If Not MyFunc.isIPAddressChar(e.KeyChar) Then
                        e.Handled = True
                    End If
                ElseIf Me.mDataType = MyStringType.eMail Then
                    If Not MyFunc.isEmailChar(e.KeyChar) Then
                        e.Handled = True
                    End If
                End If
                ' Recasing runs after the filter, even on a character already marked handled,
                ' where the change has no effect.
                If Me.mCase = eCase.UPPER Then
                    e.KeyChar = (e.KeyChar.ToString.ToUpper)
                ElseIf Me.mCase = eCase.lower Then
                    e.KeyChar = (e.KeyChar.ToString.ToLower)
                ElseIf Me.mCase = eCase.Proper Then
                    e.KeyChar = Me.TxtMkProper(e.KeyChar)
                ElseIf Me.mCase = eCase.Sentence Then
                    e.KeyChar = Me.TxtMkSentence(e.KeyChar)
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
        Try


            ' For a right click, the base method is not called, so no MouseDown event is raised
            ' for it.
            If e.Button = MouseButtons.Right Then
                MsgBox("Right click disabled")  'Paste Disabled, Detect Right Click
            Else
                MyBase.OnMouseDown(e)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' A blank Required box, or an e-mail that fails its pattern, throws to the outer Catch. There
    ''' the error is logged, MyBase.OnValidating and the Validating event are skipped, and e.Cancel
    ''' stays False. Only a bad IP address holds focus in the box.
    ''' </summary>
    Protected Overrides Sub OnValidating(ByVal e As System.ComponentModel.CancelEventArgs)
        Try


            ' A filled required box is still checked for its IP or e-mail format.
            If Me.mRequired Then
                Try
                    If Trim(Me.Text) = "" Then
                        Throw (New System.Exception("Cannot be left blank"))
                    End If
                Catch ex As Exception
                    Throw
                End Try
            End If
            ' Empty text fails the IP pattern, but the message is shown only for non-blank text,
            ' so an empty box passes here. Example: "10.0.0" shows the message and sets e.Cancel.
            If Me.DataType = MyStringType.IPadd Then
                Try
                    If Not Me.IPAddressPattern.IsMatch(Me.Text) Then
                        Throw (New System.Exception("Improper IP Address"))
                    End If
                Catch ex As Exception
                    If Trim(Me.Text) <> "" Then
                        MsgBox("Invalid IP Address", MsgBoxStyle.Exclamation, "Message")
                        Me.Focus()
                        e.Cancel = True
                    End If
                End Try
            ElseIf Me.DataType = MyStringType.eMail Then
                Try
                    If Not Me.EMailIDPattern.IsMatch(Me.Text) Then
                        Throw (New System.Exception("Improper EMail ID"))
                    End If
                Catch ex As Exception
                    Throw
                End Try
            End If
            MyBase.OnValidating(e)
        Catch ex As Exception

            ErrorLog(ex.StackTrace, ex.ToString)

        End Try
    End Sub


    ''' <summary>
    ''' Decides whether sChar may go in at the caret, where it will replace any selected text. iDec
    ''' is the 1-based position of an existing ".", or 0 if there is none. Any exception leaves
    ''' result False, so the key is refused.
    ''' </summary>
    Private Function isNumeric(ByVal sChar As Char) As Boolean
        Dim result As Boolean
        Try


            Dim iDec As Int16 = CInt(InStr(Me.Text, "."))
            If CStr(sChar) = "-" Then
                ' A minus sign is accepted only with AllowNegative and the caret at 0, and not
                ' when the text already starts with "-" and nothing is selected to overwrite. For
                ' example, "-5" with the caret at 0 refuses it, while selecting all of "-5"
                ' accepts it.
                result = Me.mAllowNegative And (Me.SelectionStart = 0) And Not (Me.Text.StartsWith("-") And Me.SelectionLength = 0)
            Else
                If CStr(sChar) = "." Then
                    If Me.SelectionLength = 0 Then
                        ' Example with DecimalPlaces 2 and text "12345": the caret at 3 leaves 2
                        ' characters to its right, so the point is accepted and gives "123.45".
                        ' The caret at 2 leaves 3, so it is refused.
                        result = (Me.mDecPlaces > 0) And (iDec = 0) And (Me.Text.Length - Me.SelectionStart <= Me.mDecPlaces)
                    Else
                        ' With a selection, an existing point is acceptable when the selection
                        ' covers it, because it will be replaced. The characters after the
                        ' selection's end must fit within DecimalPlaces.
                        result = (Me.mDecPlaces > 0) And (InStr(Mid(Me.Text, Me.SelectionStart + 1, Me.SelectionLength), ".") > 0 Or iDec = 0) And Me.Text.Length - Me.SelectionStart - Me.SelectionLength <= Me.mDecPlaces
                    End If
                Else
                    ' And binds tighter than Or, so a non-digit is always refused. A digit is
                    ' refused only when the fraction is full and the caret is at or past the
                    ' point; selected text counts as already removed.
                    If iDec > 0 Then
                        ' Text "1.25", iDec 2, DecimalPlaces 2: the fraction is full, so a digit
                        ' with the caret at 2, 3 or 4 is refused, while one at 0 or 1 still goes in.
                        If (Me.Text.Length - Me.SelectionLength - iDec >= Me.mDecPlaces) And (Me.SelectionStart >= iDec) Or Not Regex.IsMatch(CStr(sChar), "[0-9]") Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        ' With no point in the text, any digit is accepted and the integer part
                        ' has no length limit.
                        result = Regex.IsMatch(CStr(sChar), "[0-9]")
                    End If
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return result
    End Function

    ' Converts the first character of each word to Upper Case
    Private Function TxtMkProper(ByVal sChar As Char) As Char
        Dim result As Char
        Try


            ' The caret at 0 starts the text, so the character is always capitalised. Only the
            ' typed character changes, and existing text is never recased.
            If Me.SelectionStart = 0 Then
                sChar = sChar.ToString.ToUpper
            Else
                ' The character before the caret is looked up in ",. ", so typing after the space
                ' of "ab " or inside "ab cd" uppercases.
                If InStr(",. ", Mid(Me.Text, Me.SelectionStart, 1)) Then
                    sChar = sChar.ToString.ToUpper
                End If
            End If
            result = sChar
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return result
    End Function
    ' Converts the first character of each sentence to Upper Case
    Private Function TxtMkSentence(ByVal sChar As Char) As Char
        Dim result As Char
        Try


            ' InStr results act as Booleans here: any nonzero position means a match.
            If Me.SelectionStart = 0 Then
                sChar = sChar.ToString.ToUpper
            Else
                ' The character just before the caret is a full stop, so a new sentence starts.
                If InStr(".", Mid(Me.Text, Me.SelectionStart, 1)) Then
                    sChar = sChar.ToString.ToUpper
                Else
                    ' Requiring SelectionStart above 1 keeps Mid's start at 1 or more; a start of
                    ' 0 would throw. Mid then takes the two characters before the caret, and
                    ' because they are searched within ". " they match only when they equal it.
                    ' For example, "End. " with the caret at 5 uppercases, but "End.  " with two
                    ' spaces does not.
                    If Me.SelectionStart > 1 Then
                        If InStr(". ", Mid(Me.Text, Me.SelectionStart - 1, 2)) Then
                            sChar = sChar.ToString.ToUpper
                        End If
                    End If
                End If
            End If
            result = sChar
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return result
    End Function

#End Region


End Class
