' A TextBox that shapes each typed character and checks the finished value when focus leaves.
' Printable key presses are converted by CaseType. Return can move focus like Tab, the Ctrl+V
' character is swallowed, and right-click shows a message instead of a menu. OnValidating checks
' Required first, then the IP or e-mail format, and always raises MyValidating last. Setting
' DataType resets related options, so assign it before DecimalPlaces, AllowNegative, AllowSpaces
' or AllowSplChars.
Imports System.Math
Imports System.Data.Common
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Text.RegularExpressions
Imports Microsoft.VisualBasic

Partial Public Class QUAVOTRA
    Inherits TextBox

    Private CurrencyPattern As New Regex("^-?\d+(\.\d{2})?$")
    Private NumericPattern As New Regex("^(\+|-)?[0-9][0-9]*(\.[0-9]*)?$")
    ''' <summary>
    ''' The two lookaheads reject text made only of digits or only of letters, so "abc123" passes
    ''' and "abcdef" fails; the value must also be 6 to 10 non-space characters.
    ''' </summary>
    Private PasswordPattern As New Regex("(?!^[0-9]*$)(?!^[a-zA-Z]*$)^(\S{6,10})$")
    Private LoginIDPattern As New Regex("(?!^[0-9]*$)(?!^[a-zA-Z]*$)^([0-9a-zA-Z]{4,12})$")
    ''' <summary>
    ''' The part after @ is either four dotted octets checked like IPAddressPattern, or
    ''' dot-separated labels whose last label has only letters or hyphens.
    ''' </summary>
    Private EMailIDPattern As New Regex("^([a-zA-Z0-9_\-\.])+@((((2[0-4]\d|25[0-5]|[01]?\d\d?)\.){3}(2[0-4]\d|25[0-5]|[01]?\d\d?))|((([a-zA-Z0-9\-])+\.)+([a-zA-Z\-])+))$")
    ''' <summary>
    ''' Four dot-separated octets, each limited to 0 to 255 by the alternation, so an octet of 256
    ''' or a fifth part fails the match.
    ''' </summary>
    Private IPAddressPattern As New Regex("^((2[0-4]\d|25[0-5]|[01]?\d\d?)\.){3}(2[0-4]\d|25[0-5]|[01]?\d\d?)$")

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

    Public Event OnKeyDownCheck(ByVal KeyCode As Integer)
    Public Event MyValidating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
    Private mCase As eCase = eCase.Mixed
    Private mDataType As MyStringType = MyStringType.None
    Private mDecPlaces As Short = 0
    Private mAllowNegative As Boolean = False
    Private mAllowSplChars As Boolean = False
    Private mAllowSpaces As Boolean = False
    Private mRequired As Boolean = False
    Private mTabOnReturnKey As Boolean = True

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' An empty menu replaces the TextBox's built-in context menu, so right-click offers no
        ' cut, copy or paste.
        Me.ContextMenuStrip = New ContextMenuStrip()
    End Sub

    Public Property CaseType() As eCase
        Get
            Return mCase
        End Get
        Set(ByVal Value As eCase)
            mCase = Value
        End Set
    End Property
    Public Property DataType() As MyStringType
        Get
            Return mDataType
        End Get
        Set(ByVal Value As MyStringType)
            mDataType = Value
            ' Any type other than Numeric clears DecimalPlaces and AllowNegative. For Numeric, the
            ' inner test is always true, so AllowSpaces and AllowSplChars are cleared.
            If mDataType <> MyStringType.Numeric Then
                mDecPlaces = 0
                mAllowNegative = False
            Else
                If (mDataType = MyStringType.Alpha Or mDataType = MyStringType.AlphaNumeric) = False Then
                    mAllowSpaces = False
                    mAllowSplChars = False
                End If
            End If
        End Set
    End Property
    Public Property DecimalPlaces() As Short
        Get
            Return mDecPlaces
        End Get
        Set(ByVal Value As Short)
            mDecPlaces = Value
        End Set
    End Property
    Public Property AllowNegative() As Boolean
        Get
            Return mAllowNegative
        End Get
        Set(ByVal Value As Boolean)
            mAllowNegative = Value
        End Set
    End Property
    Public Property AllowSplChars() As Boolean
        Get
            Return mAllowSplChars
        End Get
        Set(ByVal Value As Boolean)
            mAllowSplChars = Value
        End Set
    End Property
    Public Property AllowSpaces() As Boolean
        Get
            Return mAllowSpaces
        End Get
        Set(ByVal Value As Boolean)
            mAllowSpaces = Value
        End Set
    End Property
    Public Property Required() As Boolean
        Get
            Return mRequired
        End Get
        Set(ByVal value As Boolean)
            mRequired = value
        End Set
    End Property
    Public Property TabOnReturnKey() As Boolean
        Get
            Return mTabOnReturnKey
        End Get
        Set(ByVal Value As Boolean)
            mTabOnReturnKey = Value
        End Set
    End Property
    Protected Overrides Sub OnGotFocus(ByVal e As System.EventArgs)
        MyBase.OnGotFocus(e)
        Me.SelectionStart = 0
        Me.SelectionLength = Text.Length
    End Sub
    Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
        MyBase.OnKeyDown(e)
        'This check for Return Key as Tab
        If e.KeyCode = Keys.Return And mTabOnReturnKey = True Then
            ' Handled keeps the TextBox from acting on Return itself, and the queued Tab then
            ' moves focus to the next control in tab order.
            e.Handled = True
            SendKeys.Send("{tab}")
        End If
    End Sub
    Protected Overrides Sub OnKeyPress(ByVal e As System.Windows.Forms.KeyPressEventArgs)
        MyBase.OnKeyPress(e)
        If Asc(e.KeyChar) = 22 Then       'Handles Pasting
            e.Handled = True
        End If
        If Asc(e.KeyChar) > 26 Then     ' If Not control char

            If mDataType = MyStringType.AlphaNumeric Or mDataType = MyStringType.Alpha Or mDataType = MyStringType.Numeric Or mDataType = MyStringType.IPadd Then
            ElseIf mDataType = MyStringType.None Then
                'Do Nothing
            End If
            ' Case conversion replaces the character before the TextBox inserts it, so the stored
            ' text never holds the unconverted form.
            If mCase = eCase.UPPER Then
                e.KeyChar = e.KeyChar.ToString.ToUpper
            ElseIf mCase = eCase.lower Then
                e.KeyChar = e.KeyChar.ToString.ToLower
            ElseIf mCase = eCase.Proper Then
                e.KeyChar = TxtMkProper(e.KeyChar)
            ElseIf mCase = eCase.Sentence Then
                e.KeyChar = TxtMkSentence(e.KeyChar)
            End If
        End If
    End Sub
    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
        If e.Button = MouseButtons.Right Then
            MsgBox("Right click disabled", MsgBoxStyle.OkOnly)
        End If
    End Sub
    Protected Overrides Sub OnValidating(ByVal e As System.ComponentModel.CancelEventArgs)

        ' Text made only of spaces counts as blank, because it is trimmed before the test.
        If mRequired = True Then
            Try
                If Trim(Text) = "" Then
                    Throw New Exception("Cannot be left blank")
                End If
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Message")
                e.Cancel = True
            End Try
        End If
        ' Format checks run only if the Required check passed, so a single failure shows only one
        ' message.
        If e.Cancel = False Then
            If DataType = MyStringType.IPadd Then
                Try
                    If IPAddressPattern.IsMatch(Text.ToString) = False Then
                        Throw New Exception("Improper IP Address")
                    End If
                Catch
                    MsgBox("Invalid IP Address", MsgBoxStyle.Exclamation, "Message")
                    ' Only the IP failure calls Focus; an e-mail failure relies on e.Cancel alone
                    ' to keep focus.
                    Me.Focus()
                    e.Cancel = True
                End Try
            ElseIf DataType = MyStringType.eMail Then
                Try
                    If EMailIDPattern.IsMatch(Text.ToString) = False Then
                        Throw New Exception("Improper EMail ID")
                    End If
                Catch
                    MsgBox("Invalid EMail ID", MsgBoxStyle.Exclamation, "Message")
                    e.Cancel = True
                End Try
            End If
        End If
        ' Raised even after a failed check, so handlers see e.Cancel already set and can override
        ' it either way.
        RaiseEvent MyValidating(Me, e)

    End Sub
    Private Function isNumeric(ByVal sChar As Char) As Boolean
        Dim iPos As Short = InStr(Text, ".")
        ' A minus is accepted only when negatives are allowed and the caret is at position 0. If
        ' the text already starts with one, the leading minus must also be selected so it is
        ' replaced.
        If sChar = "-" Then
            Return (mAllowNegative And Me.SelectionStart = 0 And Not (Text.StartsWith("-") And Me.SelectionLength = 0))
        ElseIf sChar = "." Then
            'There will only be one period and it will not be the leading char
            If Me.SelectionLength = 0 Then
                ' A period is accepted only when none exists and no more than DecimalPlaces
                ' characters follow the caret. With "12345", 2 places and the caret at 3, 5 - 3 =
                ' 2 is allowed, giving "123.45".
                Return (mDecPlaces > 0 And iPos = 0 And Text.Length - Me.SelectionStart <= mDecPlaces)
            Else
                Return (mDecPlaces > 0 And (iPos = 0 Or InStr(Mid(Text, Me.SelectionStart + 1, Me.SelectionLength), ".") > 0) And Text.Length - Me.SelectionStart - Me.SelectionLength <= mDecPlaces)
            End If
        ElseIf iPos > 0 Then  ' We have a decimal point
            ' Once a period exists, input after it is refused when the decimals are full. With
            ' "1.25", 2 places and the caret at 4, 4 - 0 - 2 = 2 >= 2 and 4 >= 2, so the result is
            ' False.
            Return Not ((Text.Length - Me.SelectionLength - iPos >= mDecPlaces) And Me.SelectionStart >= iPos)
        Else
            Return Regex.IsMatch(CStr(sChar), "[0-9]")  ' Let's do our numeric thing
        End If
    End Function
    Private Function TxtMkProper(ByVal sChar As Char) As Char
        If Me.SelectionStart = 0 Then
            sChar = sChar.ToString.ToUpper
        ElseIf InStr(",. ", Mid(Text, Me.SelectionStart, 1)) Then
            sChar = sChar.ToString.ToUpper
        End If
        Return sChar
    End Function
    Private Function TxtMkSentence(ByVal sChar As Char) As Char
        If Me.SelectionStart = 0 Then
            sChar = sChar.ToString.ToUpper
        ElseIf InStr(".", Mid(Text, Me.SelectionStart, 1)) Then
            sChar = sChar.ToString.ToUpper
        ElseIf Me.SelectionStart > 1 AndAlso InStr(". ", Mid(Text, Me.SelectionStart - 1, 2)) Then
            sChar = sChar.ToString.ToUpper
        End If
        Return sChar
    End Function

End Class
