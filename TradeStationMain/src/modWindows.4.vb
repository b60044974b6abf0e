' Checks incoming message headers and hands error codes to Receiver handlers, validates a
' change-password form, and builds a time-stamped client-id token for URLs. AddClientIdtoURL
' drives the token path: it Base64-encodes the client id with Encode64, appends an MD5 hex hash
' from getHashstring over a minute-resolution time string, and runs the whole through EncodeURL's
' rotate-by-13 substitution. DecodeURL and Decode64 undo EncodeURL and Encode64. Every routine
' logs exceptions through ErrorLog instead of rethrowing, so on failure callers get False,
' Nothing, or whatever was built before the failure.
Imports C1.Win.C1FlexGrid
Imports System.Drawing.Color
Imports Microsoft.VisualBasic.Strings
Imports VB = Microsoft.VisualBasic
Imports Functions.MyFunc

Partial Module modWindows
    ''' <summary>
    ''' Reads only the leading header of the raw message. The three error codes are passed, with the
    ''' full byte array, to their Receiver handlers and reported as not valid. Any other code,
    ''' including unknown ones, counts as valid.
    ''' </summary>
    Public Function CheckValidStruct(ByVal bytes As Byte()) As Boolean
        Dim MyHeader As Custom.MSG_HEADER

        Try
            ' The header variable's type is handed to BuildStru and the result is cast back to
            ' MSG_HEADER. Any exception raised while converting lands in the Catch and yields
            ' False.
            MyHeader = CType(BuildStru(bytes, MyHeader.GetType), Custom.MSG_HEADER)
            If MyHeader.MsgCd = Custom.MessageCodes.GeneralError Then
                Receiver.Handel_GeneralError(bytes)
                Return False
            ElseIf MyHeader.MsgCd = Custom.MessageCodes.OrderError Then
                Receiver.Handel_OrderError(bytes)
                Return False
            ElseIf MyHeader.MsgCd = Custom.MessageCodes.InvalidSession Then
                Receiver.Handel_InvalidSession(bytes)
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return False
        End Try
    End Function
    ''''''''''''''''''''''NEW PASSWORD VALIDATION''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Function IsPasswordValid(ByRef txtOldPassword1 As QUAVOTRA, ByRef txtNewPassword1 As QUAVOTRA, ByRef txtconfirmPassword1 As QUAVOTRA) As Boolean 'Check all varibles and format
        ' The checks run in a fixed order and stop at the first failure, each showing one message
        ' box and returning False. Only the blank-field checks move focus back to a text box. The
        ' limits below are locals, so the length is always 8 to 12, at least one digit and one
        ' letter are required, and both Allow flags stay False.
        Dim intcount As Integer = 0
        Dim numericcount As Int16 = 0
        Dim CharacterCount As Int16 = 0
        Dim SplCharacterCount As Int16 = 0
        Dim intSpecial As Int16 = 0
        Dim FrstChrSpCl As Boolean = False
        Dim intMinLength As Integer = 8
        Dim intMaxLength As Integer = 12
        Dim intMinNumeric As Integer = 1
        Dim intMinAlpha As Integer = 1
        Dim BlnAllowBlank As Boolean = False
        Dim BlnAllowSpCl As Boolean = False
        Dim strOlPassword As String
        Dim strNewPassword1 As String
        Dim strConfirmPassword As String

        Try

            ' All three inputs are trimmed first, so leading or trailing spaces neither count
            ' toward the length nor trip the space rule; only interior spaces do.
            strOlPassword = Trim(txtOldPassword1.Text)
            strNewPassword1 = Trim(txtNewPassword1.Text)
            strConfirmPassword = Trim(txtconfirmPassword1.Text)

            If strOlPassword = "" Then
                MsgBox("Old password cannot be blank", MsgBoxStyle.Information, "Trade Station")
                txtOldPassword1.Focus()
                Return False
            ElseIf strNewPassword1 = "" Then
                MsgBox("New password cannot be blank", MsgBoxStyle.Information, "Trade Station")
                txtNewPassword1.Focus()
                Return False
            ElseIf strConfirmPassword = "" Then
                MsgBox("Confirm password cannot be blank", MsgBoxStyle.Information, "Trade Station")
                txtconfirmPassword1.Focus()
                Return False
            ElseIf strNewPassword1 <> strConfirmPassword Then
                MsgBox("New password and confirm password should be same", MsgBoxStyle.Information, "Trade Station")
                Return False
            ElseIf strNewPassword1.Length < intMinLength Or strNewPassword1.Length > intMaxLength Then
                MsgBox("Password should be minimum " & intMinLength & " and maximum " & intMaxLength & " character long", MsgBoxStyle.Information, "Trade Station")
                Return False
            ElseIf strOlPassword <> PassWord And PassWord <> "" Then
                MsgBox("Your old password is not valid", MsgBoxStyle.Exclamation, "Trade Station")
                Return False
            Else
                If strNewPassword1 = Trim(g_OrderRequestCode) Then
                    MsgBox("Your new password cannot be same as client ID", MsgBoxStyle.Exclamation, "Trade Station")
                    Return False
                End If

                If strNewPassword1 = strOlPassword Then
                    MsgBox("Your new password and old password cannot be the same", MsgBoxStyle.Exclamation, "Trade Station")
                    Return False
                End If

                ' Each character falls into exactly one class. It is a digit, or a letter when its
                ' upper-cased form lies between 'A' and 'Z', or blank when it trims to nothing, or
                ' otherwise special. Only a special character at index 0 sets FrstChrSpCl.
                For intcount = 0 To strNewPassword1.Length - 1
                    'search for digit
                    If IsNumeric(strNewPassword1.Substring(intcount, 1)) Then
                        numericcount = numericcount + 1
                    ElseIf (UCase(strNewPassword1.Substring(intcount, 1)) >= "A") And (UCase(strNewPassword1.Substring(intcount, 1)) <= "Z") Then
                        CharacterCount = CharacterCount + 1
                    ElseIf Trim(strNewPassword1.Substring(intcount, 1)) = "" Then
                        SplCharacterCount = SplCharacterCount + 1
                    Else
                        intSpecial = intSpecial + 1
                        If FrstChrSpCl = False And intcount = 0 Then
                            FrstChrSpCl = True
                        End If
                    End If
                Next

                ' For example, 'abcdefgh' has CharacterCount 8 but numericcount 0, so it fails
                ' here. '#abc1234' passes here and is then rejected for starting with a special
                ' character.
                If numericcount < intMinNumeric Or CharacterCount < intMinAlpha Then
                    MsgBox("Password should have at least 1 digit and 1 character", MsgBoxStyle.Exclamation, "Trade Station")
                    Return False
                End If

                ' BlnAllowBlank is never set True, so any interior space fails.
                If SplCharacterCount > 0 And BlnAllowBlank = False Then
                    MsgBox("Spaces are not allowed", MsgBoxStyle.Exclamation, "Trade Station")
                    Return False
                End If

                If FrstChrSpCl = True And BlnAllowSpCl = False Then
                    MsgBox("First character should not be a special character", MsgBoxStyle.Exclamation, "Trade Station")
                    Return False
                End If
                ''''''''''''''''''''The session will not run/execute further if single quote (') is their in password 
                ''''''''''Client informed us that they have given the password with special character in the batch file that's why there was problem if someone given password with special character
                ''''There will be session error and it will not allow to go further 
                If Trim(strNewPassword1).IndexOf("'") >= 0 Then
                    MsgBox("Special character (') is not allowed", MsgBoxStyle.Exclamation, "Trade Station")
                    Return False
                End If

                Return True
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Each character found in the 62-character map A–Z, a–z, 0–9 is replaced by the character 13
    ''' places later, wrapping around. Anything else, such as '|', '+' or '/', is copied unchanged.
    ''' For example, 'A' (position 1) becomes 'N', 'Z' (26) becomes 'm', 'x' (50) wraps to 'A', and
    ''' '9' (62) becomes 'M'.
    ''' </summary>
    Public Function EncodeURL(ByVal sIn As String) As String
        Dim i, pos As Integer
        Dim s As String
        Dim sMap As String, sMap2 As String

        'Perform a simple substitution of characters using Map and Map2.
        Try
            EncodeURL = ""

            'Mapped characters
            sMap = ""
            For i = 0 To 25
                sMap = sMap & Chr(65 + i) 'A-Z
            Next
            For i = 0 To 25
                sMap = sMap & Chr(97 + i) 'a-z
            Next
            For i = 0 To 9
                sMap = sMap & i '0-9
            Next

            ' sMap2 is sMap rotated left by 13: characters 14 to 62 followed by the first 13.
            ' Position p in sMap2 therefore holds sMap's character at ((p+12) mod 62)+1; for p=50
            ' that is position 1, 'A'.
            sMap2 = Mid(sMap, 14, Len(sMap) - 13) & sMap.Substring(0, 13)

            For i = 1 To Len(sIn)
                pos = InStr(sMap, Mid(sIn, i, 1))
                If pos = 0 Then
                    s = Mid(sIn, i, 1)
                Else
                    s = Mid(sMap2, pos, 1)
                End If
                EncodeURL = EncodeURL & s
            Next i
        Catch ex As Exception
            ' On an exception, the characters substituted so far are returned, because the
            ' function name still holds them.
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' This is the inverse of EncodeURL. It looks each character up in the rotated map and takes
    ''' the character at the same position in the plain map, so 'N' returns to 'A'. Characters
    ''' outside the map pass through unchanged.
    ''' </summary>
    Public Function DecodeURL(ByVal sIn) As String
        Dim i, pos As Integer
        Dim s As String
        Dim sMap As String, sMap2 As String
        Try
            DecodeURL = ""

            'Mapped characters
            sMap = ""
            For i = 0 To 25
                sMap = sMap & Chr(65 + i) 'A-Z
            Next
            For i = 0 To 25
                sMap = sMap & Chr(97 + i) 'a-z
            Next
            For i = 0 To 9
                sMap = sMap & i '0-9
            Next

            sMap2 = Mid(sMap, 14, Len(sMap) - 13) & sMap.Substring(0, 13)

            For i = 1 To Len(sIn)
                pos = InStr(sMap2, Mid(sIn, i, 1))
                If pos = 0 Then
                    s = Mid(sIn, i, 1)
                Else
                    s = Mid(sMap, pos, 1)
                End If
                DecodeURL = DecodeURL & s
            Next i
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function
    ''' <summary>
    ''' Each full group of four characters becomes a 24-bit number. Each character's 0-based index
    ''' in the standard Base64 alphabet is weighted by 262144, 4096, 64 and 1. The number is then
    ''' split into three characters with \65536, (And 65280)\256 and And 255.
    ''' </summary>
    Public Function Decode64(ByVal Mapped64) As String
        Dim TempLong, i As Object
        Try
            '**        First Byte        abcdefgh
            '**        Second Byte       ijklmnop
            '**
            '**        First 6-bit group        abcdef
            '**        Second 6-bit group       ghijkl
            '**        Third 6-bit group        mnopxx
            '**
            '**    + below is character 62 and / below is character 63.

            For i = 1 To (Len(Mapped64) \ 4) * 4 Step 4
                ' For example, 'TWFu' gives 19*262144 + 22*4096 + 5*64 + 46 = 5071214. That splits
                ' into 77, 97 and 110, which is 'Man'.
                TempLong = (InStr(1, "ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789+/", Mid(Mapped64, i, 1), vbBinaryCompare) - 1) * 262144 + (InStr(1, "ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789+/", Mid(Mapped64, i + 1, 1), vbBinaryCompare) - 1) * 4096 + (InStr(1, "ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789+/", Mid(Mapped64, i + 2, 1), vbBinaryCompare) - 1) * 64 + InStr(1, "ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789+/", Mid(Mapped64, i + 3, 1), vbBinaryCompare) - 1

                'Add characters until input is empty
                Decode64 = Decode64 & Chr(TempLong \ 65536) & Chr((TempLong And 65280) \ 256) & Chr(TempLong And 255)
            Next
            ' After the loop, i already points at the first leftover character; it stays 1 when
            ' the input is shorter than four. Two or three leftover characters match the unpadded
            ' tails that Encode64 writes. The final byte is added only when nonzero, because those
            ' tails carry zero bits in its place. An empty input leaves the result as Nothing.
            Select Case Len(Mapped64) Mod 4
                Case 1 '** case 1 should never arise
                    TempLong = (InStr(1, "ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789+/", Mid(Mapped64, i, 1), vbBinaryCompare) - 1) * 262144
                    Decode64 = Decode64 & Chr(TempLong \ 65536)
                Case 2
                    TempLong = (InStr(1, "ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789+/", Mid(Mapped64, i, 1), vbBinaryCompare) - 1) * 262144 + (InStr(1, "ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789+/", Mid(Mapped64, i + 1, 1), vbBinaryCompare) - 1) * 4096
                    Decode64 = Decode64 & Chr(TempLong \ 65536)
                    If (TempLong And 65280) \ 256 > 0 Then
                        Decode64 = Decode64 & Chr((TempLong And 65280) \ 256)
                    End If
                Case 3
                    TempLong = (InStr(1, "ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789+/", Mid(Mapped64, i, 1), vbBinaryCompare) - 1) * 262144 + (InStr(1, "ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789+/", Mid(Mapped64, i + 1, 1), vbBinaryCompare) - 1) * 4096 + (InStr(1, "ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789+/", Mid(Mapped64, i + 2, 1), vbBinaryCompare) - 1) * 64
                    Decode64 = Decode64 & Chr(TempLong \ 65536) & Chr((TempLong And 65280) \ 256)
                    If (TempLong And 255) > 0 Then
                        Decode64 = Decode64 & Chr(TempLong And 255)
                    End If
            End Select
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Packs each three characters into a 24-bit value (first times 65536, plus second times 256,
    ''' plus third). It then emits four alphabet characters from bits 23–18, 17–12, 11–6 and 5–0,
    ''' using the masks 258048, 4032 and 63. 'Man' gives 5071214 and so 'TWFu'. No '=' padding is
    ''' written: one leftover character yields two output characters, and two leftover characters
    ''' yield three.
    ''' </summary>
    Public Function Encode64(ByVal Text As String) As String
        Dim From64, i As Object
        'Encode the input string into Map64 characters
        'Encode three bytes as follows:
        '**        First Byte        abcdefgh 
        '**        Second Byte       ijklmnop
        '**        Third Byte        qrstuvwx
        '**
        '**        First 6-bit group        abcdef
        '**        Second 6-bit group       ghijkl
        '**        Third 6-bit group        mnopqr
        '**        Fourth 6-bit group       stuvwx

        Try
            For i = 1 To ((Len(Text) \ 3) * 3) Step 3
                From64 = (Asc(Mid(Text, i, 1)) * 65536 + Asc(Mid(Text, i + 1, 1)) * 256L + Asc(Mid(Text, i + 2, 1)))

                Encode64 = Encode64 & Mid("ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789+/", (From64 \ 262144) + 1, 1) & Mid("ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789+/", ((From64 And 258048) \ 4096) + 1, 1) & Mid("ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789+/", ((From64 And 4032) \ 64) + 1, 1) & Mid("ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789+/", (From64 And 63) + 1, 1)
            Next

            Select Case Len(Text) Mod 3
                Case 1
                    From64 = (Asc(Mid(Text, i, 1)) * 65536)
                    Encode64 = Encode64 & Mid("ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789+/", (From64 \ 262144) + 1, 1) & Mid("ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789+/", ((From64 And 258048) \ 4096) + 1, 1)

                Case 2
                    From64 = (Asc(Mid(Text, i, 1)) * 65536 + Asc(Mid(Text, i + 1, 1)) * 256L)
                    Encode64 = Encode64 & Mid("ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789+/", (From64 \ 262144) + 1, 1) & Mid("ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789+/", ((From64 And 258048) \ 4096) + 1, 1) & Mid("ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789+/", ((From64 And 4032) \ 64) + 1, 1)
            End Select

            ' If an exception is caught, this explicit Return is skipped, and the function still
            ' returns what Encode64 held at that point.
            Return Encode64
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function
    ''' <summary>
    ''' The hash input changes every minute, because the time string joins fixed text with the year,
    ''' month name, day, hour and minute, without separators. MonthName follows the current culture,
    ''' so the same moment can hash differently under another culture. The result is EncodeURL
    ''' applied to Encode64(ClientId), a '|' that passes through unchanged, and the 32-character hex
    ''' hash. Neither the Base64 alphabet nor hex digits contain '|', so splitting the DecodeURL
    ''' output at '|' recovers both parts.
    ''' </summary>
    Public Function AddClientIdtoURL(ByVal ClientId As String) As String
        Dim dDate As Date
        Dim sTime As String
        Dim sHash As String
        Try
            dDate = GetDate()
            sTime = ("URL_HASH_SALT_PLACEHOLDER" & dDate.Year & MonthName(dDate.Month) & dDate.Day & dDate.Hour & dDate.Minute)
            sHash = getHashstring(ClientId, sTime)
            Return EncodeURL(Encode64(ClientId) & "|" & sHash)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function
    ''' <summary>
    ''' Encodes sTime followed by sString as UTF-16 little-endian bytes and hashes them with MD5.
    ''' Each of the 16 digest bytes is written as two upper-case hex digits, giving 32 characters.
    ''' On an exception, the function returns Nothing.
    ''' </summary>
    Public Function getHashstring(ByVal sString As String, ByVal sTime As String) As String
        Dim objMD5 As System.Security.Cryptography.MD5CryptoServiceProvider
        Dim objEncrypter As New System.Text.UnicodeEncoding()
        Dim Data() As Byte
        Dim Sb As New System.Text.StringBuilder
        Try
            Data = objEncrypter.GetBytes(sTime & sString)
            objMD5 = New System.Security.Cryptography.MD5CryptoServiceProvider
            Data = objMD5.ComputeHash(Data)
            ' Clear releases the provider once the digest has been taken. The returned digest
            ' array stays usable for the hex loop.
            objMD5.Clear()
            Dim b As Byte
            For Each b In Data
                Sb.Append(b.ToString("x2").ToUpper)
            Next
            Return Sb.ToString
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function
End Module
