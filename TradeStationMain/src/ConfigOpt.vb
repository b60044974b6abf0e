' Keeps string option name and value pairs in a shared DataSet, loaded from an XML file and
' written back to it. InitializeConfig must run first, because it sets up the ConfigValues table
' that GetOption and SetOption filter and update. Changes stay in memory until Store writes the
' whole DataSet out. Every member shares the same DataSet and file path.
Imports System
Imports System.Security
Imports System.IO
Imports System.Security.Cryptography
Imports System.Web
Public Class ConfigOpt
    Private Shared DSoptions As DataSet
    Private Shared mConfigFileName As String
    Public Shared ReadOnly Property ConfigFileName As String
        Get
            Return mConfigFileName
        End Get

    End Property
    Public Shared Sub InitializeConfig(ByVal ConfigFile As String)
        Try
            mConfigFileName = ConfigFile
            DSoptions = New DataSet("ConfigOpt")
            If System.IO.File.Exists(ConfigFile) Then
                Try
                    DSoptions.ReadXml(ConfigFile)
                Catch exRead As Exception
                    ' An unreadable file is replaced by an empty DataSet, so the next Store
                    ' overwrites its contents.
                    DSoptions = New DataSet("ConfigOpt")
                End Try
            End If
            ' The table is built when the file is missing or unreadable, or when it lacks
            ' ConfigValues.
            If DSoptions.Tables("ConfigValues") Is Nothing Then
                'we need to configure some basic tables
                Dim dtable As DataTable
                dtable = New DataTable("ConfigValues")
                dtable.Columns.Add("OptionName", Type.GetType("System.String"))
                dtable.Columns.Add("OptionValue", Type.GetType("System.String"))
                DSoptions.Tables.Add(dtable)
            End If
        Catch ex As Exception

        End Try

    End Sub
    Public Shared Sub Store()
        Try
            Store(mConfigFileName)
        Catch ex As Exception
            Throw

        End Try

    End Sub
    Public Shared Sub Store(ByVal ConfigFile As String)
        Try
            ' The path given here also becomes the target of later calls to the parameterless
            ' Store.
            mConfigFileName = ConfigFile
            DSoptions.WriteXml(ConfigFile)
        Catch ex As Exception
            Throw

        End Try

    End Sub
    Public Shared Function GetOption(ByVal OptionName As String) As String
        Dim curView As DataView
        curView = DSoptions.Tables("ConfigValues").DefaultView
        Try
            ' The filter is left set on the shared DefaultView, and the next call replaces it.
            curView.RowFilter = "OptionName='" & OptionName & "'"
            If curView.Count > 0 Then
                ' If names repeat, the first match wins. A DBNull value fails conversion and is
                ' caught, so it reads back as "".
                Return curView(0)("OptionValue")
            End If
            Return ""
        Catch ex As Exception
        End Try
        Return ""
    End Function
    Public Shared Sub SetOption(ByVal OptionName As String, ByVal OptionValue As String)
        'find and update option or create a new one
        Dim curView As DataView
        curView = DSoptions.Tables("ConfigValues").DefaultView
        ' This filter is set outside the Try, so an exception here reaches the caller. Errors
        ' while updating are swallowed.
        curView.RowFilter = "OptionName='" & OptionName & "'"
        Try
            If curView.Count > 0 Then
                ' Only the first matching row is changed.
                curView(0)("OptionValue") = OptionValue
            Else
                'not found. Create new option
                Dim curROW As DataRow
                curROW = DSoptions.Tables("ConfigValues").NewRow
                curROW("OptionName") = OptionName
                curROW("OptionValue") = OptionValue
                DSoptions.Tables("ConfigValues").Rows.Add(curROW)
            End If
        Catch ex As Exception
        End Try

    End Sub
End Class
