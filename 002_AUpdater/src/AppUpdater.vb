Imports System
Imports System.Net
Imports System.IO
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
                PROJECT_CODE = args(0)

                If args.Length > 1 Then
                    If InStr(args(1).ToUpper, ".EXE") Then LAST_PROCESS = args(1)
                End If

                If args.Length > 2 Then strETC_PARA = args(2)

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
        Dim fileBuffer As FileStream
        Dim readsize As Integer = 0

        Try

            Dim updateDir As String = Path.GetFullPath(Application.StartupPath + "\Update\")
            Dim targetPath As String = Path.GetFullPath(Application.StartupPath + "\Update\" + DownFileName)
            If Not targetPath.StartsWith(updateDir, StringComparison.OrdinalIgnoreCase) Then
                Throw New ArgumentException("Invalid download file name: " + DownFileName)
            End If

            Dim fileReq As WebRequest = System.Net.WebRequest.Create(DownFilePath + DownFileName)
            Dim fileRes As WebResponse = fileReq.GetResponse
            Dim stream As System.IO.Stream = fileRes.GetResponseStream

            fileBuffer = New System.IO.FileStream(targetPath, IO.FileMode.Create)

            intFileSize = 0

            Do
                readsize = stream.Read(readbyte, OFFSET, BUFFERSIZE)
                fileBuffer.Write(readbyte, OFFSET, readsize)

                intFileSize = intFileSize + CInt(readsize / 1024)
                intAllFileSize = intAllFileSize + CInt(readsize / 1024)

                Application.DoEvents()
            Loop While readsize <> 0

            fileBuffer.Close()
            stream.Close()
            fileRes.Close()

            Threading.Thread.Sleep(50)
        Catch ex As Exception
            fnErrorReport("WebDownloader::fnDownLoad", ex)
        End Try
    End Function

    Public Function fnGetFileSize() As Integer
        Return intFileSize
    End Function

    Public Function fnGetAllFileSize() As Integer
        Return intAllFileSize
    End Function
End Class
