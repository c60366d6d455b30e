Imports System
Imports System.Net
Imports System.IO
''' <summary>
''' Startup entry point: refuses to run as a second instance, reads the command line into the shared
''' values in Vars, makes sure the Update folder exists, then shows the updater form modally until
''' it closes.
''' </summary>
Module MAIN
    <STAThread()>
    Sub Main(ByVal args As String())

        'Check again already this process runing..
        If UBound(Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName)) > 0 Then
            End
        End If

        'Init control default
		Application.EnableVisualStyles()
		Application.DoEvents()

        'parameter argument
        Try
            If args.Length = 0 Then
                PROJECT_CODE = ""
                LAST_PROCESS = ""
            ElseIf args.Length > 0 Then
                ' The first argument is the project code; each later argument is optional.
                PROJECT_CODE = args(0)

                If args.Length > 1 Then
                    ' InStr returns a position, so any nonzero result counts as True; "app.exe"
                    ' and "APP.EXE" are both kept, and anything without ".EXE" leaves LAST_PROCESS
                    ' empty.
                    If InStr(args(1).ToUpper, ".EXE") Then LAST_PROCESS = args(1)
                End If

                If args.Length > 2 Then strETC_PARA = args(2)

                ' Every argument is checked, including the first, so running with "-r" alone sets
                ' RESTORE_MODE and also makes "-r" the project code.
                For Each l_arg As String In args
                    Dim v_arg As String = l_arg.ToUpper
                    If v_arg = "-R" Then
                        RESTORE_MODE = True
                    End If
                Next
            End If

        Catch ex As Exception
            fnErrorReport("MAIN", ex)
        End Try

        'Check Directory
        Try
            ' WebDownloader writes only inside this folder and does not create it, so it must
            ' exist before the form starts any download.
            If Not System.IO.Directory.Exists(Application.StartupPath + "\Update") Then
                System.IO.Directory.CreateDirectory(Application.StartupPath + "\Update")
            End If

        Catch ex As Exception
            fnErrorReport("MAIN", ex)
        End Try

        Try
            Dim g_AutoUpdate As New frmAutoUpdater
            g_AutoUpdate.ShowDialog()

        Catch ex As Exception
            fnErrorReport("MAIN", ex)
        End Try

    End Sub

End Module

Public Class WebDownloader
    Private Const BUFFERSIZE As Integer = 1024
    Private Const OFFSET As Integer = 0

    Private intReadByte As Integer = 0

    Private intFileSize As Integer = 0
    Private intAllFileSize As Integer = 0

    Public Function fnDownLoad(ByVal DownFilePath As String, ByVal DownFileName As String) As Integer
        Dim readbyte(BUFFERSIZE) As Byte
        Dim fileBuffer As FileStream = Nothing
        Dim fileRes As WebResponse = Nothing
        Dim stream As System.IO.Stream = Nothing
        Dim readsize As Integer = 0

        Try

            ' GetFullPath resolves ".." segments, so a name such as "..\x.exe" points outside
            ' Update, fails the prefix check and is rejected before any request is made.
            Dim updateDir As String = Path.GetFullPath(Application.StartupPath + "\Update\")
            Dim targetPath As String = Path.GetFullPath(Application.StartupPath + "\Update\" + DownFileName)
            If Not targetPath.StartsWith(updateDir, StringComparison.OrdinalIgnoreCase) Then
                Throw New ArgumentException("Invalid download file name: " + DownFileName)
            End If

            Dim fileReq As WebRequest = System.Net.WebRequest.Create(DownFilePath + DownFileName)
            fileRes = fileReq.GetResponse
            stream = fileRes.GetResponseStream

            fileBuffer = New System.IO.FileStream(targetPath, IO.FileMode.Create)

            ' Only the per-file count is reset here; intAllFileSize keeps adding up across every
            ' call on this instance.
            intFileSize = 0

            Do
                ' Read returns 0 only at the end of the stream, which ends the loop; writing that
                ' last 0-byte chunk adds nothing to the file.
                readsize = stream.Read(readbyte, OFFSET, BUFFERSIZE)
                fileBuffer.Write(readbyte, OFFSET, readsize)

                intFileSize = intFileSize + readsize
                intAllFileSize = intAllFileSize + readsize

                ' Lets the form repaint and handle events between chunks, since the download runs
                ' on the UI thread.
                Application.DoEvents()
            Loop While readsize <> 0

            fileBuffer.Close()
            stream.Close()
            fileRes.Close()

            Threading.Thread.Sleep(50)
            ' The caller gets 1 for a finished file and 0 for any failure; the details of a
            ' failure go only to the error log.
            Return 1
        Catch ex As Exception
            fnErrorReport("WebDownloader::fnDownLoad", ex)
            Return 0
        Finally
            ' Closes what a failure left open; closing again after success does nothing.
            If fileBuffer IsNot Nothing Then fileBuffer.Close()
            If stream IsNot Nothing Then stream.Close()
            If fileRes IsNot Nothing Then fileRes.Close()
        End Try
    End Function

    Public Function fnGetFileSize() As Integer
        ' CInt rounds half to even, so 1536 bytes gives 2 KB and 2560 bytes also gives 2 KB.
        Return CInt(intFileSize / 1024)
    End Function

    Public Function fnGetAllFileSize() As Integer
        Return CInt(intAllFileSize / 1024)
    End Function
End Class
