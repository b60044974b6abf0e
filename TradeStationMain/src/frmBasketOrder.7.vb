' Looks up a scrip code in the scrip master data set from order details such as exchange, exchange
' type, name, series, expiry, option type and strike. GetScripCodeBasketOrders builds a filter
' expression, with one branch for each exchange and type pair, then passes it to GetDataRow over
' g_DSScripMaster. Expiry dates become seconds values through MyFunc.SecondsFrom01011980 before
' they are compared. The first matching row's ScripCode is returned, "" when no row matches, and
' Nothing after a logged exception.
Option Strict OFF

Imports C1.Win.C1FlexGrid
Imports Functions

Partial Public Class frmBasketOrder
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Cash segment rows are matched on exact Name and Series, while derivative rows are matched on
    ''' a Name prefix plus expiry, and on option type and strike when a strike is given.
    ''' </summary>
    Private Function GetScripCodeBasketOrders(ByVal exch As Char, ByVal exchtype As Char, ByVal scripname As String, ByVal series As String, ByVal CPtype As String, ByVal expiry As String, ByVal strikePrice As String) As String
        Try
            Dim returnString As String = ""
            Dim searchString As String = ""
            If (exch = "N" Or exch = "B") And exchtype = "C" Then
                searchString = searchString & "Exch='" & exch & "' AND ExchType='C' AND Series='" & series & "' and Name='" & scripname & "'"

            ElseIf exch = "N" And exchtype = "D" And strikePrice = "" Then
                ' An empty strikePrice means a future, so CPtype is fixed to 'XX'. The expiry date
                ' gets a 2:30 PM time before conversion, so only that exact timestamp matches.
                searchString = searchString & "Exch='" & exch & "' AND ExchType='D' AND Expiry='" & MyFunc.SecondsFrom01011980(Format(CDate(expiry & " 2:30:00 PM"), "dd/MMM/yyyy hh:mm:ss tt")) & "' AND CPtype='XX' and Name like '" & scripname & " %'"
            ElseIf exch = "N" And exchtype = "D" And strikePrice <> "" Then
                ' Like the other derivative branches, this name pattern has a space before the
                ' wildcard.
                searchString = searchString & "Exch='" & exch & "' AND ExchType='D' AND Expiry='" & MyFunc.SecondsFrom01011980(Format(CDate(expiry & " 2:30:00 PM"), "dd/MMM/yyyy hh:mm:ss tt")) & "' AND CPtype='" & CPtype & "' and StrikeRate='" & strikePrice & "' and Name Like '" & scripname & " %'"
            ElseIf exch = "B" And exchtype = "D" And strikePrice = "" Then
                ' Unlike the N branches, no time is appended here, so expiry must already carry
                ' the stored time or CDate yields midnight.
                searchString = searchString & "Exch='" & exch & "' AND ExchType='D' AND Expiry='" & MyFunc.SecondsFrom01011980(Format(CDate(expiry), "dd/MMM/yyyy hh:mm:ss tt")) & "' AND CPtype='XX' and Name like '" & scripname & " %'"
            ElseIf exch = "B" And exchtype = "D" And strikePrice <> "" Then
                searchString = searchString & "Exch='" & exch & "' AND ExchType='D' AND Expiry='" & MyFunc.SecondsFrom01011980(Format(CDate(expiry), "dd/MMM/yyyy hh:mm:ss tt")) & "' AND CPtype='" & CPtype & "' and StrikeRate='" & strikePrice & "' and Name Like '" & scripname & " %'"
            ElseIf (exch = "N" Or exch = "B") And exchtype = "U" And strikePrice = "" Then
                ' This branch reuses the 2:30 PM expiry time for both exchanges.
                searchString = searchString & "Exch='" & exch & "' AND ExchType='U' AND  Expiry='" & MyFunc.SecondsFrom01011980(Format(CDate(expiry & " 2:30:00 PM"), "dd/MMM/yyyy hh:mm:ss tt")) & "' AND CPtype='XX' and Name Like '" & scripname & " %'"
            ElseIf (exch = "N" Or exch = "B") And exchtype = "U" And strikePrice <> "" Then
                searchString = searchString & "Exch='" & exch & "' AND ExchType='U' AND Expiry='" & MyFunc.SecondsFrom01011980(Format(CDate(expiry & " 2:30:00 PM"), "dd/MMM/yyyy hh:mm:ss tt")) & "' AND CPtype='" & CPtype & "' and StrikeRate='" & strikePrice & "'and Name Like '" & scripname & " %'"
            ElseIf exch = "M" Then
                ' The M branch always filters on ExchType='D', whatever exchtype was passed.
                searchString = searchString & "Exch='" & exch & "' AND ExchType='D'  AND [Name] like '" & scripname & " %' "
                ' An empty expiry is treated the same as this literal value.
                If expiry = "-315532800" Or expiry = "" Then
                    searchString = searchString & " AND [Expiry] =-315532800"
                Else
                    ' An expiry such as "25/Jan/2024" matches any of four closing times on that
                    ' day, compared as unquoted numbers.
                    searchString = searchString & "AND (Expiry=" & MyFunc.SecondsFrom01011980(Convert.ToDateTime(expiry & " 23:59:59")) & " OR [Expiry] =" & MyFunc.SecondsFrom01011980(Convert.ToDateTime(expiry & " 17:34:59")) & " OR [Expiry] =" & MyFunc.SecondsFrom01011980(Convert.ToDateTime(expiry & " 14:30:00")) & " OR [Expiry] =" & MyFunc.SecondsFrom01011980(Convert.ToDateTime(expiry & " 16:59:59")) & ")"
                End If
                ' When exchtype is not D, no CPtype or strike clause is added.
                If exchtype = "D" And strikePrice = "" Then
                    searchString = searchString & " AND CPtype='XX' "
                ElseIf exchtype = "D" And strikePrice <> "" Then
                    searchString = searchString & " AND CPtype='" & CPtype & "' and StrikeRate='" & strikePrice & "'"
                End If
            ElseIf exch = "N" And exchtype = "X" Then
                ' For type X, a non-empty expiry is appended as given, so it must already be a
                ' seconds value.
                searchString = searchString & "Exch='" & exch & "' AND ExchType='X'  AND [Name] like '" & scripname & " %'"
                If expiry = "-315532800" Or expiry = "" Then
                    searchString = searchString & " AND [Expiry] =-315532800"
                Else
                    searchString = searchString & " AND [Expiry] =" & expiry
                End If

            End If

            Dim row As DataRow() = GetDataRow(g_DSScripMaster, searchString, "")
            If row.GetUpperBound(0) >= 0 Then
                ' CInt turns the field into an integer, which becomes the String result through
                ' implicit conversion under Option Strict Off.
                returnString = CInt(row(0)("ScripCode"))
            End If
            Return returnString
        Catch ex As Exception
            ' After logging, the function ends without a Return, so the caller receives Nothing.
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Function

End Class
