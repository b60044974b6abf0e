' A text box that filters keystrokes by a chosen data type, recases letters as they are typed and
' checks the finished text when focus leaves. The properties only store fields, and OnKeyPress
' reads them for each character; isNumeric, TxtMkProper and TxtMkSentence judge the incoming
' character against the current Text and caret position before it is inserted. OnKeyDown turns
' Enter into a Tab when TabOnReturnKey is set, and OnValidating runs the required check before the
' IP or email pattern.
Imports System, System.Windows.Forms, System.ComponentModel
Imports System.Collections, System.Text.RegularExpressions
Imports Functions

Public Class QUAVOTRA

        'Constant pattern regex
        Private CurrencyPattern As Regex = New Regex("^-?\d+(\.\d{2})?$")
        ''' <summary>
        ''' Accepts an optional sign, digits, and an optional dot followed by any digits, so "-12."
        ''' matches.
        ''' </summary>
        Private NumericPattern As Regex = New Regex("^(\+|-)?[0-9][0-9]*(\.[0-9]*)?$")
        ''' <summary>
        ''' Six to ten non-space characters that are neither all digits nor all letters; "abc123"
        ''' passes, "abcdef" fails.
        ''' </summary>
        Private PasswordPattern As Regex = New Regex("(?!^[0-9]*$)(?!^[a-zA-Z]*$)^(\S{6,10})$")
        ''' <summary>
        ''' Four to twelve letters or digits that must mix both kinds, so "ab12" passes and "abcd"
        ''' fails.
        ''' </summary>
        Private LoginIDPattern As Regex = New Regex("(?!^[0-9]*$)(?!^[a-zA-Z]*$)^([0-9a-zA-Z]{4,12})$")
        Private EMailIDPattern As Regex = New Regex("^([a-zA-Z0-9_\-\.])+@((((2[0-4]\d|25[0-5]|[01]?\d\d?)\.){3}(2[0-4]\d|25[0-5]|[01]?\d\d?))|((([a-zA-Z0-9\-])+\.)+([a-zA-Z\-])+))$")
        Private IPAddressPattern As Regex = New Regex("^((2[0-4]\d|25[0-5]|[01]?\d\d?)\.){3}(2[0-4]\d|25[0-5]|[01]?\d\d?)$")

#Region " New properties to override standard to Proper case "
    ' Enumeration defining type of cases
    Public Enum eCase
        Mixed
        UPPER
        lower
        Proper
        Sentence
    End Enum

    Public Enum MyStringType
        None
        AlphaNumeric
        Alpha
        Numeric
        eMail
        IPadd
    End Enum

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

        'This call is required by the Windows.Forms Form Designer.
        InitializeComponent()

    End Sub

    ' Property exposed in designer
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
            ' Any type other than Numeric clears the decimal places and the negative permission,
            ' while Numeric clears the space and special-character permissions instead, so set
            ' DataType before the related flags.
            mDataType = Value
            If mDataType <> MyStringType.Numeric Then
                mDecPlaces = 0
                mAllowNegative = False
            ElseIf Not (mDataType = MyStringType.Alpha Or mDataType = MyStringType.AlphaNumeric) Then
                mAllowSpaces = False
                mAllowSplChars = False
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
        Set(ByVal Value As Boolean)
            mRequired = Value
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

    ''' <summary>
    ''' Selects the whole text, after the GotFocus handlers have run.
    ''' </summary>
    Protected Overrides Sub OnGotFocus(ByVal e As EventArgs)
        MyBase.OnGotFocus(e)
        Me.SelectionStart = 0
        ' Selecting after the base call leaves all existing text highlighted when focus arrives,
        ' so the next key replaces it.
        Me.SelectionLength = Me.Text.Length
    End Sub
    Public Delegate Sub OnKeyDownCheckEventHandler(ByVal KeyCode As Integer)
    Public Event OnKeyDownCheck As OnKeyDownCheckEventHandler

    Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
        MyBase.OnKeyDown(e)
        ' Enter moves focus by sending a Tab. OnKeyDownCheck is still raised for every key.
        If e.KeyCode = Keys.Enter And mTabOnReturnKey = True Then
            ' Marking the key handled keeps the Enter itself from being processed further; the
            ' sent Tab then moves focus to the next control.
            e.Handled = True
            SendKeys.Send("{tab}")
        End If
        RaiseEvent OnKeyDownCheck(e.KeyCode)
    End Sub

    Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
        MyBase.OnKeyPress(e)
        ' Without this, code 22 would pass untouched, since the filters below only handle codes
        ' above 26.
        If Asc(e.KeyChar) = 22 Then
            e.Handled = True
        End If

        ' Codes 26 and below, such as Backspace (8), pass through unfiltered. Case conversion runs
        ' even when the character was rejected.
        Select Case Asc(e.KeyChar)
            ' Each type check only sets e.Handled, and with DataType None every character is kept.
            Case Is > 26
                If (mDataType = MyStringType.AlphaNumeric) Then
                    If Not MyFunc.isAlphaNumeric(e.KeyChar, mAllowSpaces, mAllowSplChars) Then
                        e.Handled = True
                    End If
                ElseIf (mDataType = MyStringType.Alpha) Then
                    If Not MyFunc.isAlpha(e.KeyChar, mAllowSpaces, mAllowSplChars) Then
                        e.Handled = True
                    End If
                ElseIf (mDataType = MyStringType.Numeric) Then
                    If Not isNumeric(e.KeyChar) Then
                        e.Handled = True
                    End If
                ElseIf (mDataType = MyStringType.IPadd) Then
                    If Not (MyFunc.isIPAddressChar(e.KeyChar)) Then
                        e.Handled = True
                    End If
                ElseIf (mDataType = MyStringType.eMail) Then
                    If Not MyFunc.isEmailChar(e.KeyChar) Then
                        e.Handled = True
                    End If
                End If

                If (mCase = eCase.UPPER) Then
                    e.KeyChar = e.KeyChar.ToString.ToUpper
                ElseIf (mCase = eCase.lower) Then
                    e.KeyChar = e.KeyChar.ToString.ToLower
                ElseIf (mCase = eCase.Proper) Then
                    ' The Proper and Sentence helpers inspect the Text before the caret, so they
                    ' decide from what is already typed, not from the new character.
                    e.KeyChar = TxtMkProper(e.KeyChar)
                ElseIf (mCase = eCase.Sentence) Then
                    e.KeyChar = TxtMkSentence(e.KeyChar)
                End If
        End Select
    End Sub

    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Right-button presses stop here and never reach the base handler, so MouseDown
        ' subscribers do not see them.
        If e.Button = MouseButtons.Right Then
            MsgBox("Right click disabled")
            Exit Sub
        End If
        MyBase.OnMouseDown(e)
    End Sub

    ''' <summary>
    ''' A required box that is filled is still checked for its IP or email format. Blank and
    ''' email failures show a message and set e.Cancel. An IP failure shows a message, refocuses
    ''' and sets e.Cancel, and empty IP text passes.
    ''' </summary>
    Protected Overrides Sub OnValidating(ByVal e As System.ComponentModel.CancelEventArgs)
        If mRequired = True Then
            Try
                If Trim(Me.Text) = "" Then
                    Throw (New Exception("Cannot be left blank"))
                End If
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Message")
                e.Cancel = True
            Finally
            End Try
        End If
        ' The empty branch skips the format checks once the blank check has cancelled, so only one
        ' message appears.
        If e.Cancel Then
        ElseIf (Me.DataType = MyStringType.IPadd) Then
            Try
                If Not (IPAddressPattern.IsMatch(Me.Text)) Then
                    Throw (New Exception("Improper IP Address"))
                End If
            Catch
                ' Empty IP text is let through, so a blank IP box that is not Required stays
                ' valid.
                If Trim(Me.Text) <> "" Then
                    MsgBox("Invalid IP Address", MsgBoxStyle.Exclamation, "Message")
                    Me.Focus()
                    e.Cancel = True
                End If
            Finally
            End Try
        ElseIf (Me.DataType = MyStringType.eMail) Then
            Try
                If Not (EMailIDPattern.IsMatch(Me.Text)) Then
                    Throw (New Exception("Improper EMail ID"))
                End If
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Message")
                e.Cancel = True
            Finally
            End Try
        End If
        ' Calling the base last lets Validating subscribers see e.Cancel as set above.
        MyBase.OnValidating(e)
    End Sub

#Region " Procedures to implement character pattern based on type of characters allowed in the field "
    Private Function isNumeric(ByVal sChar As Char) As Boolean
        ' InStr is 1-based, so iDotIndex is the position of the dot counted from 1, or 0 when
        ' there is no dot.
        Dim iDotIndex As Short = InStr(Me.Text, ".")

        If (sChar = "-") Then
            ' A minus is allowed only with AllowNegative, at position 0, and not when the text
            ' already starts with one and nothing is selected to replace it.
            Return (mAllowNegative And (Me.SelectionStart = 0) And Not (Me.Text.StartsWith("-") And Me.SelectionLength = 0))
        ElseIf (sChar = ".") Then
            If (Me.SelectionLength = 0) Then
                ' A dot needs DecimalPlaces above zero, no existing dot, and no more digits after
                ' the caret than allowed: "1234" with 2 places accepts a dot at caret 2 (4-2=2)
                ' but not at caret 1 (3).
                Return (((mDecPlaces > 0) And (iDotIndex = 0)) And (Me.Text.Length - Me.SelectionStart) <= mDecPlaces)
            Else
                ' With a selection, the dot is also allowed when the selection holds the existing
                ' dot, since that dot will be replaced, and the count uses only the text after the
                ' selection.
                Return ((mDecPlaces > 0) And ((InStr(Mid(Me.Text, Me.SelectionStart + 1, Me.SelectionLength), ".") > 0) Or (iDotIndex = 0)) And ((Me.Text.Length - Me.SelectionStart - Me.SelectionLength) <= mDecPlaces))
            End If
        Else
            If iDotIndex > 0 Then
                ' A digit after the dot is refused once the decimals are full: "12.57" with 2
                ' places gives 5-0-3=2, so typing at caret 5 fails, while caret 1, before the dot,
                ' still passes.
                Return Not ((((Me.Text.Length - Me.SelectionLength - iDotIndex) >= mDecPlaces) And (Me.SelectionStart >= iDotIndex)) Or Not (System.Text.RegularExpressions.Regex.IsMatch(sChar, "[0-9]")))
            Else
                Return (System.Text.RegularExpressions.Regex.IsMatch(sChar, "[0-9]"))
            End If
        End If
    End Function
#End Region

#Region " Procedures to convert to Proper case & Sentence case "
    Private Function TxtMkProper(ByVal sChar As Char) As Char
        If (Me.SelectionStart = 0) Then
            sChar = sChar.ToString.ToUpper
        ElseIf (InStr(Chr(44) & Chr(46) & Chr(32), Mid(Me.Text, Me.SelectionStart, 1)) <> 0) Then
            sChar = sChar.ToString.ToUpper
        End If

        Return sChar
    End Function

    Private Function TxtMkSentence(ByVal sChar As Char) As Char
        If (Me.SelectionStart = 0) Then
            sChar = sChar.ToString.ToUpper
        ElseIf (InStr(Chr(46), Mid(Me.Text, Me.SelectionStart, 1)) <> 0) Then
            sChar = sChar.ToString.ToUpper
        ElseIf (Me.SelectionStart > 1) Then
            ' InStr looks for the two preceding characters inside ". ", so this matches only when
            ' they are exactly a period followed by a space.
            If (InStr(Chr(46) & Chr(32), Mid(Me.Text, Me.SelectionStart - 1, 2)) <> 0) Then
                sChar = sChar.ToString.ToUpper
            End If
        End If

        Return sChar
    End Function
#End Region

#End Region

End Class 'QUAVOTRA
