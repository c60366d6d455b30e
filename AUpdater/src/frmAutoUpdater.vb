Imports System.IO
Public Class frmAutoUpdater

    ''' <summary>
    ''' Reads the project's file list from the update server, downloads into Update\ the files that
    ''' differ (all of them in RESTORE_MODE), puts them in the program folder, and then, even when a
    ''' step failed, starts LAST_PROCESS again.
    ''' </summary>
    Private Sub frmAutoUpdater_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Dim arlFiles As New ArrayList
        Application.DoEvents()
        Try
            If PROJECT_CODE = "" Then
                lblFile.Text = "No project code: AUpdater <code> <program.exe> [extra] [-R]"
                Throw New ArgumentException(lblFile.Text)
            End If
            PROJECT_XML_ADDRESS = My.Settings.SET_UPDATE_URL + PROJECT_CODE + ".xml"
            Dim dsList As New DataSet
            dsList.ReadXml(PROJECT_XML_ADDRESS)

            Dim webDown As New WebDownloader
            ProgressBar1.Maximum = dsList.Tables(0).Rows.Count
            For Each dr As DataRow In dsList.Tables(0).Rows
                Dim strFile As String = Path.Combine(Application.StartupPath, dr("FileName"))
                If RESTORE_MODE OrElse File.Exists(strFile) = False OrElse FileVersionInfo.GetVersionInfo(strFile).FileVersion <> dr("Version").ToString Then
                    lblFile.Text = dr("FileName")
                    Application.DoEvents()
                    ' A failed download ends the update before anything is put in place.
                    If webDown.fnDownLoad(My.Settings.SET_UPDATE_URL + PROJECT_CODE + "/", dr("FileName")) = 0 Then Throw New IOException("Download failed: " + dr("FileName"))
                    lblSize.Text = FormatComma(webDown.fnGetAllFileSize) + " KB"
                    arlFiles.Add(dr("FileName"))
                End If
                ProgressBar1.Value += 1
            Next
            For Each strName As String In arlFiles
                File.Copy(Path.Combine(Application.StartupPath, "Update", strName), Path.Combine(Application.StartupPath, strName), True)
            Next
        Catch ex As Exception
            fnErrorReport("frmAutoUpdater", ex, PROJECT_XML_ADDRESS)
        End Try

        Try
            If LAST_PROCESS <> "" Then Process.Start(Path.Combine(Application.StartupPath, LAST_PROCESS), strETC_PARA)
        Catch ex As Exception
            fnErrorReport("frmAutoUpdater", ex, LAST_PROCESS)
        End Try
        Me.Close()
    End Sub
End Class
