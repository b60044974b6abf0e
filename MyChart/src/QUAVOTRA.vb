''' <summary>
''' A text input control that filters keystrokes by a chosen data type, changes the case of typed
''' letters, and checks the whole entry when focus leaves. OnKeyPress passes each printable
''' character to the checker for the current DataType, either the MyFunc helpers or the local
''' isNumeric, then to TxtMkProper or TxtMkSentence for case. The numeric check reads Text,
''' SelectionStart and SelectionLength as they stand before the character goes in. OnValidating then
''' applies the Required flag and the IP or e-mail patterns. Setting DataType resets the flags that
''' do not belong to the new type.
''' </summary>
Public Class QUAVOTRA

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' An empty strip is assigned, so a right click opens a menu with no items.
        Me.ContextMenuStrip = New ContextMenuStrip()
    End Sub

    Private CurrencyPattern As New System.Text.RegularExpressions.Regex("^-?\d+(\.\d{2})?$")
    Private NumericPattern As New System.Text.RegularExpressions.Regex("^(\+|-)?[0-9][0-9]*(\.[0-9]*)?$")
    ''' <summary>
    ''' Matches 6 to 10 non-space characters that are neither all digits nor all letters.
    ''' </summary>
    Private PasswordPattern As New System.Text.RegularExpressions.Regex("(?!^[0-9]*$)(?!^[a-zA-Z]*$)^(\S{6,10})$")
    ''' <summary>
    ''' Matches 4 to 12 letters and digits, with at least one of each.
    ''' </summary>
    Private LoginIDPattern As New System.Text.RegularExpressions.Regex("(?!^[0-9]*$)(?!^[a-zA-Z]*$)^([0-9a-zA-Z]{4,12})$")
    ''' <summary>
    ''' The part after @ is either a dotted four-octet address or dot-separated labels ending in
    ''' letters or hyphens.
    ''' </summary>
    Private EMailIDPattern As New System.Text.RegularExpressions.Regex("^([a-zA-Z0-9_\-\.])+@((((2[0-4]\d|25[0-5]|[01]?\d\d?)\.){3}(2[0-4]\d|25[0-5]|[01]?\d\d?))|((([a-zA-Z0-9\-])+\.)+([a-zA-Z\-])+))$")
    ''' <summary>
    ''' Each octet allows 0 to 255: "250" passes through 25[0-5], while "256" matches no branch.
    ''' </summary>
    Private IPAddressPattern As New System.Text.RegularExpressions.Regex("^((2[0-4]\d|25[0-5]|[01]?\d\d?)\.){3}(2[0-4]\d|25[0-5]|[01]?\d\d?)$")

    Public Enum eCase
        Mixed = 0
        UPPER = 1
        lower = 2
        Proper = 3
        Sentence = 4
    End Enum

    Public Enum MyStringType
        None = 0
        AlphaNumeric = 1
        Alpha = 2
        Numeric = 3
        eMail = 4
        IPadd = 5
    End Enum

    Private mCase As eCase = eCase.Mixed
    Public Property CaseType() As eCase
        Get
            Return mCase
        End Get
        Set(ByVal Value As eCase)
            mCase = Value
        End Set
    End Property

    'Use this standard code for UC 
    Private mDataType As MyStringType = MyStringType.None
    Public Property DataType() As MyStringType
        Get
            Return mDataType
        End Get
        Set(ByVal Value As MyStringType)
            mDataType = Value

            ' The ElseIf branch runs only when the type is Numeric, so Numeric clears spaces and
            ' special characters, and every other type clears decimal places and negatives.
            If mDataType <> MyStringType.Numeric Then
                mDecPlaces = 0
                mAllowNegative = False
            ElseIf Not (mDataType = MyStringType.Alpha Or mDataType = MyStringType.AlphaNumeric) Then
                mAllowSpaces = False
                mAllowSplChars = False
            End If
        End Set
    End Property

    Private mDecPlaces As Int16 = 0
    Public Property DecimalPlaces() As Int16
        Get
            Return mDecPlaces
        End Get
        Set(ByVal Value As Int16)
            mDecPlaces = Value
        End Set
    End Property

    Private mAllowNegative As Boolean = False
    Public Property AllowNegative() As Boolean
        Get
            Return mAllowNegative
        End Get
        Set(ByVal Value As Boolean)
            mAllowNegative = Value
        End Set
    End Property

    Private mAllowSplChars As Boolean = False
    Public Property AllowSplChars() As Boolean
        Get
            Return mAllowSplChars
        End Get
        Set(ByVal Value As Boolean)
            mAllowSplChars = Value
        End Set
    End Property

    Private mAllowSpaces As Boolean = False
    Public Property AllowSpaces() As Boolean
        Get
            Return mAllowSpaces
        End Get
        Set(ByVal Value As Boolean)
            mAllowSpaces = Value
        End Set
    End Property

    Private mRequired As Boolean = False
    Public Property Required() As Boolean
        Get
            Return mRequired
        End Get
        Set(ByVal Value As Boolean)
            mRequired = Value

        End Set
    End Property

    Private mTabOnReturnKey As Boolean = True
    Public Property TabOnReturnKey() As Boolean
        Get
            Return mTabOnReturnKey
        End Get
        Set(ByVal Value As Boolean)
            mTabOnReturnKey = Value
        End Set
    End Property

    '=================================================================================================================================
    Protected Overrides Sub OnGotFocus(ByVal e As EventArgs)
        MyBase.OnGotFocus(e)
        ' Selecting all the text on focus means the first keystroke replaces the old value.
        Me.SelectionStart = 0
        Me.SelectionLength = Me.Text.Length
    End Sub

    Public Event OnKeyDownCheck(ByVal KeyCode As Integer)
    Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
        MyBase.OnKeyDown(e)
        ' Handled plus a sent Tab moves focus to the next control instead of taking Return as
        ' input. OnKeyDownCheck is still raised for Return afterwards.
        If e.KeyCode = Keys.Return And mTabOnReturnKey Then
            e.Handled = True
            SendKeys.Send("{tab}")
        End If
        RaiseEvent OnKeyDownCheck(e.KeyCode)
    End Sub

    Protected Overrides Sub OnKeyPress(ByVal e As System.Windows.Forms.KeyPressEventArgs)
        MyBase.OnKeyPress(e)
        ' A character with code 22 is swallowed before any other check.
        If Asc(e.KeyChar) = 22 Then e.Handled = True

        Select Case Asc(e.KeyChar)
            ' Only codes above 26 are filtered and re-cased, so control characters such as
            ' backspace (8) and Enter (13) pass unchanged.
            Case Is > 26
                If mDataType = MyStringType.AlphaNumeric Then
                    If MyFunc.isAlphaNumeric(e.KeyChar, mAllowSpaces, mAllowSplChars) = False Then
                        e.Handled = True
                    End If
                ElseIf mDataType = MyStringType.Alpha Then
                    If MyFunc.isAlpha(e.KeyChar, mAllowSpaces, mAllowSplChars) = False Then
                        e.Handled = True
                    End If
                ElseIf mDataType = MyStringType.Numeric Then
                    If isNumeric(e.KeyChar) = False Then
                        e.Handled = True
                    End If
                ElseIf mDataType = MyStringType.IPadd Then
                    If MyFunc.isIPAddressChar(e.KeyChar) = False Then
                        e.Handled = True
                    End If
                ElseIf mDataType = MyStringType.eMail Then
                    If MyFunc.isEmailChar(e.KeyChar) = False Then
                        e.Handled = True
                    End If
                End If

                ' Case conversion runs even when the character was just rejected. It only changes
                ' the character that is handed on.
                If mCase = eCase.UPPER Then
                    e.KeyChar = e.KeyChar.ToString().ToUpper()
                ElseIf mCase = eCase.lower Then
                    e.KeyChar = e.KeyChar.ToString().ToLower()
                ElseIf mCase = eCase.Proper Then
                    e.KeyChar = TxtMkProper(e.KeyChar)
                ElseIf mCase = eCase.Sentence Then
                    e.KeyChar = TxtMkSentence(e.KeyChar)
                End If
        End Select
    End Sub

    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
        If e.Button = MouseButtons.Right Then
            MsgBox("Right click disabled")
        End If
    End Sub

    ''' <summary>
    ''' A blank required box, a bad IP or a bad e-mail shows a message and cancels validation; a
    ''' required box that is filled is still checked for its format. A blank IP passes.
    ''' </summary>
    Protected Overrides Sub OnValidating(ByVal e As System.ComponentModel.CancelEventArgs)
        If mRequired Then
            Try
                If Trim(Me.Text) = "" Then
                    Throw New Exception("Cannot be left blank")
                End If
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Message") : e.Cancel = True
            End Try
        End If
        ' Once a blank required box has cancelled, the format checks are skipped, so only one
        ' message shows.
        If e.Cancel Then
        ElseIf DataType = MyStringType.IPadd Then
            Try
                If IPAddressPattern.IsMatch(Me.Text) = False Then
                    Throw New Exception("Improper IP Address")
                End If
            Catch
                ' A blank IP is let through here. A blank e-mail below gets no such exception,
                ' because the pattern never matches an empty string.
                If Trim(Me.Text) <> "" Then MsgBox("Invalid IP Address", MsgBoxStyle.Exclamation, "Message") : Me.Focus() : e.Cancel = True
            End Try
        ElseIf DataType = MyStringType.eMail Then
            Try
                If EMailIDPattern.IsMatch(Me.Text) = False Then
                    Throw New Exception("Improper EMail ID")
                End If
            Catch
                MsgBox("Invalid EMail ID", MsgBoxStyle.Exclamation, "Message") : e.Cancel = True
            End Try
        End If
        ' The base call comes last, so Validating subscribers see e.Cancel as already set here.
        MyBase.OnValidating(e)
    End Sub

    Private Function isNumeric(ByVal sChar As Char) As Boolean
        ' InStr is 1-based and gives 0 when there is no dot, so DotPos is 0 or the dot's position
        ' counted from 1.
        Dim DotPos As Int16 = InStr(Me.Text, ".")
        If sChar = "-" Then
            ' A minus sign is accepted only at the very start, and only when negatives are
            ' allowed.
            Return mAllowNegative And Me.SelectionStart = 0
        ElseIf sChar = "." Then
            If Me.SelectionLength = 0 Then
                ' The digits after the caret become decimals. With Text "12345", 2 decimal places
                ' and the caret at 3, 5-3=2 is within the limit, giving "123.45". With the caret
                ' at 1, 4 digits would follow the dot, so it is refused.
                Return (mDecPlaces > 0 And DotPos = 0 And Me.Text.Length - Me.SelectionStart <= mDecPlaces)
            Else
                ' A selection that contains the existing dot may be replaced by a new dot. Only
                ' the characters after the selection count towards the decimals.
                Return (mDecPlaces > 0 And (DotPos = 0 Or InStr(Mid(Text, Me.SelectionStart + 1, Me.SelectionLength), ".") > 0) And Me.Text.Length - Me.SelectionStart - Me.SelectionLength <= mDecPlaces)
            End If
        Else
            If DotPos > 0 Then
                ' And binds tighter than Or. A digit is refused when the decimals are already full
                ' and the caret is past the dot. With "1.23", DotPos 2 and 2 places, 4-0-2=2
                ' blocks a digit at the end but allows one at position 0.
                Return Not (Me.Text.Length - Me.SelectionLength - DotPos >= mDecPlaces And Me.SelectionStart >= DotPos Or Not System.Text.RegularExpressions.Regex.IsMatch(sChar, "[0-9]"))
            Else
                Return System.Text.RegularExpressions.Regex.IsMatch(sChar, "[0-9]")
            End If
        End If
    End Function

    Private Function TxtMkProper(ByVal sChar As Char) As Char
        If Me.SelectionStart = 0 Then
            sChar = sChar.ToString().ToUpper()
        Else
            ' Mid at SelectionStart is the character just before the caret, so a letter is
            ' capitalised after a comma, a period or a space.
            If InStr(",. ", Mid(Me.Text, Me.SelectionStart, 1)) <> 0 Then
                sChar = sChar.ToString().ToUpper()
            End If
        End If
        Return sChar
    End Function

    Private Function TxtMkSentence(ByVal sChar As Char) As Char
        If Me.SelectionStart = 0 Then
            sChar = sChar.ToString().ToUpper()
        Else
            If InStr(".", Mid(Me.Text, Me.SelectionStart, 1)) <> 0 Then
                sChar = sChar.ToString().ToUpper()
            Else
                If Me.SelectionStart > 1 Then
                    ' A two-character slice matches only if it is exactly ". ". The check above
                    ' guarantees the slice starts at position 1 or later.
                    If InStr(". ", Mid(Me.Text, Me.SelectionStart - 1, 2)) <> 0 Then
                        sChar = sChar.ToString().ToUpper()
                    End If
                End If
            End If
        End If
        Return sChar
    End Function

End Class
