' Runs a one-shot incremental scrip master update when the form loads, then closes the form. It
' fetches rows changed since the last stored time and merges them into the shared scrip master
' dataset. It then adds the new rows to the autocomplete lists and rewrites the NSE and BSE cash
' cache files. The merge always runs on the UI thread, under a lock on the shared dataset. A new
' timestamp is stored only after the merge returns without error.
Imports System.Data
Imports System.Drawing
Imports System.IO
Imports System.Windows.Forms
Imports C1.Win.C1FlexGrid

Public Class frmIncrementalDownload
    Public m_lLastLogin As Long

    Private Sub frmIncrementalDownload_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try
            Show()
            Dim fboldNse As New System.Drawing.Font(lblNSECash.Font.FontFamily, lblNSECash.Font.Size, FontStyle.Bold)

            ' The stored time is sent to the web method as seconds counted from 01/01/1980.
            Dim dtTime As DateTime = GetMaxDate("InscrementalSMCash")

            UpdateScripMasterNew(WebSerMethod.GetUpdateScripMasterNew(Functions.MyFunc.SecondsFrom01011980(dtTime)))
            ' This is reached only if the merge succeeded, so a failed run leaves the old
            ' timestamp and the same window is fetched again next time.
            Threading.ThreadPool.QueueUserWorkItem(Sub() WriteInMaxXML())
            ' BeginInvoke defers Close until the Load handler has finished, instead of closing the
            ' form mid-load.
            BeginInvoke(New MethodInvoker(AddressOf Close))
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            BeginInvoke(New MethodInvoker(AddressOf Close))
        End Try
    End Sub
    Private Sub WriteInMaxXML()
        Try
            SetMaxDate("InscrementalSMCash", GetDate())
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub
    Public Sub UpdateScripMasterNew(p_Table As DataTable)
        Try
            ' Called from another thread, the call is marshalled back onto the UI thread, because
            ' it touches the progress bar and autocomplete controls.
            If InvokeRequired Then
                Dim d As New dUpdateScripMasterNew(AddressOf UpdateScripMasterNew)
                Invoke(d, New Object() {p_Table})
            Else
                If p_Table Is Nothing Then
                    Exit Sub
                End If
                ProgressBar1.Minimum = 0
                ProgressBar1.Maximum = 100
                ProgressBar1.Value = 0

                ' Keying on Exch, ExchType and ScripCode makes Merge overwrite existing scrips by
                ' key rather than append duplicate rows.
                Dim keys(2) As DataColumn
                keys(0) = g_DSScripMaster.Tables(0).Columns("Exch")
                keys(1) = g_DSScripMaster.Tables(0).Columns("ExchType")
                keys(2) = g_DSScripMaster.Tables(0).Columns("ScripCode")
                g_DSScripMaster.Tables(0).PrimaryKey = keys

                ProgressBar1.Value = 30
                SyncLock g_DSScripMaster
                    g_DSScripMaster.Merge(p_Table)
                End SyncLock

                ProgressBar1.Value = 70
                ' Only these six exchange and segment pairs feed autocomplete; rows of any other
                ' pair are merged but not listed.
                FillScripAutoComplete(p_Table.Select("Exch='N' AND ExchType='C'"))
                FillScripAutoComplete(p_Table.Select("Exch='N' AND ExchType='D'"))
                FillScripAutoComplete(p_Table.Select("Exch='B' AND ExchType='C'"))
                FillScripAutoComplete(p_Table.Select("Exch='B' AND ExchType='D'"))
                FillScripAutoComplete(p_Table.Select("Exch='M' AND ExchType='D'"))
                FillScripAutoComplete(p_Table.Select("Exch='N' AND ExchType='X'"))
                g_DSScripMaster.Tables(0).AcceptChanges()
                ' Each cache file is built from the whole merged table, not just the downloaded
                ' delta.
                If Not WriteToFile(Application.StartupPath & "\" & "ScripMasterNseCash.bin", g_DSScripMaster.Tables(0).Select("Exch='N' AND ExchType='C'")) Then
                    Throw New IOException("Could not write ScripMasterNseCash.bin")
                End If
                If Not WriteToFile(Application.StartupPath & "\" & "ScripMasterBseCash.bin", g_DSScripMaster.Tables(0).Select("Exch='B' AND ExchType='C'")) Then
                    Throw New IOException("Could not write ScripMasterBseCash.bin")
                End If
                ProgressBar1.Value = 100
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            ' The rethrow sends the error to the Load handler, which logs it again and closes the
            ' form.
            Throw
        End Try
    End Sub
    Private Delegate Sub dUpdateScripMasterNew(p_Table As DataTable)
    Private m_bIsCompress As Boolean = False
    Private Function WriteToFile(FileName As String, DR As DataRow()) As Boolean
        Try

            Dim mem As Byte()
            Dim oDS As New DataSet
            Dim oDT As New DataTable

            ' Clone copies only the schema, and ImportRow copies rows, so the shared table's rows
            ' stay in place.
            oDT = g_DSScripMaster.Tables(0).Clone
            For nRowCnt As Integer = 0 To DR.GetUpperBound(0)
                oDT.ImportRow(DR(nRowCnt))
            Next

            oDS.Tables.Add(oDT)

            ' With no matching rows, the old file is left as it was and the function still returns
            ' True.
            If Not oDS Is Nothing AndAlso oDS.Tables.Count > 0 AndAlso oDS.Tables(0).Rows.Count > 0 Then

                mem = DSCompression.DataSetCodec.CompressDataSet(oDS)

                Using newFile As New FileStream(FileName, FileMode.Create)
                    newFile.Write(mem, 0, mem.Length)
                    newFile.Close()
                End Using

            End If

            Return True
        Catch
            Return False
        End Try
    End Function

End Class
