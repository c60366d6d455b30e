Imports System.Net
Imports System.Net.Sockets

''' <summary>The hand-over to AUpdater, and AUpdater run as its own program against an HTTP server on 127.0.0.1.</summary>
Public Class UpdateTests
    Implements IDisposable

    ''' <summary>
    ''' CodeBase is a URI; LocalPath turns it into the folder holding AUpdater.exe, DF.dll and
    ''' BackPro.exe.
    ''' </summary>
    Private ReadOnly strBin As String = Path.GetDirectoryName(New Uri(GetType(UpdateTests).Assembly.CodeBase).LocalPath)
    Private ReadOnly lsnHttp As New HttpListener
    Private ReadOnly strAddress As String = "http://127.0.0.1:" & fnFreePort() & "/"
    ''' <summary>
    ''' The list is synchronised because the server thread adds to it while the test thread reads
    ''' it.
    ''' </summary>
    Private ReadOnly arlRequests As ArrayList = ArrayList.Synchronized(New ArrayList)
    Private ReadOnly dicFiles As New Dictionary(Of String, Byte())
    ''' <summary>
    ''' This version is published for Prog.exe, which is a copy of AUpdater.exe, so Prog.exe counts
    ''' as already up to date.
    ''' </summary>
    Private ReadOnly strVersion As String = FileVersionInfo.GetVersionInfo(Path.Combine(strBin, "AUpdater.exe")).FileVersion

    ''' <summary>
    ''' xUnit makes a new instance for each test and disposes it afterwards, so each test has its
    ''' own listener, port, request list and files.
    ''' </summary>
    Public Sub New()
        lsnHttp.Prefixes.Add(strAddress)
        lsnHttp.Start()
        ' A background thread does not keep the test process alive.
        Dim thrServe As New Threading.Thread(AddressOf fnServe) With {.IsBackground = True}
        thrServe.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Closing the listener makes GetContext throw, which ends the serve loop.
        lsnHttp.Close()
    End Sub

    Private Shared Function fnFreePort() As Integer
        Dim tcp As New TcpListener(IPAddress.Loopback, 0)
        tcp.Start()
        ' Port 0 lets the system choose a free port; the listener is stopped so that HttpListener
        ' can bind that port.
        fnFreePort = CType(tcp.LocalEndpoint, IPEndPoint).Port
        tcp.Stop()
    End Function

    Private Sub fnServe()
        Do
            Dim ctx As HttpListenerContext
            Try
                ctx = lsnHttp.GetContext()
            Catch ex As Exception
                Exit Sub
            End Try
            ' The path is recorded before answering, so requests that get a 404 are counted too.
            arlRequests.Add(ctx.Request.Url.AbsolutePath)
            Dim bytBody As Byte() = Nothing
            If dicFiles.TryGetValue(ctx.Request.Url.AbsolutePath, bytBody) Then
                ctx.Response.OutputStream.Write(bytBody, 0, bytBody.Length)
            Else
                ctx.Response.StatusCode = 404
            End If
            ctx.Response.Close()
        Loop
    End Sub

    ''' <summary>
    ''' strFiles holds triples of name, version and local file. For example, ("Prog.exe",
    ''' strVersion, path) adds a list entry and serves that file at /BackPro/Prog.exe; the list
    ''' itself is served at /BackPro.xml.
    ''' </summary>
    Private Sub fnPublish(ByVal strCode As String, ByVal ParamArray strFiles() As String)
        Dim strList As String = "<Files>"
        For i As Integer = 0 To strFiles.Length - 1 Step 3
            strList &= "<File><FileName>" & strFiles(i) & "</FileName><Version>" & strFiles(i + 1) & "</Version></File>"
            dicFiles("/" & strCode & "/" & strFiles(i)) = File.ReadAllBytes(strFiles(i + 2))
        Next
        dicFiles("/" & strCode & ".xml") = Text.Encoding.UTF8.GetBytes(strList & "</Files>")
    End Sub

    ''' <summary>A program folder holding AUpdater, pointed at strServer, and Prog.exe (a copy of it).</summary>
    Private Function fnProgramFolder(ByVal strName As String, ByVal strServer As String, ByVal ParamArray strFiles() As String) As String
        Dim strDir As String = fnNewFolder(strName)
        For Each strFile As String In {"AUpdater.exe"}.Concat(strFiles)
            Directory.CreateDirectory(Path.GetDirectoryName(Path.Combine(strDir, strFile)))
            File.Copy(Path.Combine(strBin, strFile), Path.Combine(strDir, strFile))
        Next
        File.Copy(Path.Combine(strBin, "AUpdater.exe"), Path.Combine(strDir, "Prog.exe"))
        For Each strConfig As String In {"AUpdater.exe.config", "Prog.exe.config"}
            ' Both config copies get the test server address in place of the placeholder URL, so
            ' AUpdater.exe and Prog.exe ask the same server.
            File.WriteAllText(Path.Combine(strDir, strConfig), File.ReadAllText(Path.Combine(strBin, "AUpdater.exe.config")).Replace("http://updates.example/update/", strServer))
        Next
        Return strDir
    End Function

    Private Sub fnRun(ByVal strDir As String, ByVal strProgram As String, ByVal strArguments As String)
        ' The program runs under mono from the program folder; the test fails if it has not exited
        ' within 60 seconds.
        Dim psi As New ProcessStartInfo("mono", """" & Path.Combine(strDir, strProgram) & """ " & strArguments) With {.WorkingDirectory = strDir, .UseShellExecute = False}
        Assert.True(Process.Start(psi).WaitForExit(60000))
    End Sub

    Private Function fnErrors(ByVal strDir As String) As String
        ' The error log is named by today's date inside the program folder.
        Dim strFile As String = Path.Combine(strDir, "Error_" & Now.ToString("yyyyMMdd") & ".txt")
        Return If(File.Exists(strFile), File.ReadAllText(strFile), "")
    End Function

    <Fact>
    Public Sub Update_FetchesOnlyTheFilesThatDiffer_PutsThemInPlace_StartsTheProgramAgain()
        Dim strDir As String = fnProgramFolder("update", strAddress)
        fnPublish("BackPro", "Prog.exe", strVersion, Path.Combine(strBin, "AUpdater.exe"), "DF.dll", "9.9.9.9", Path.Combine(strBin, "DF.dll"))
        ' The arguments are the project code, the program to start, and "Again", which the copied
        ' Prog.exe then takes as its own project code.
        fnRun(strDir, "AUpdater.exe", "BackPro Prog.exe Again")
        Assert.Equal(File.ReadAllBytes(Path.Combine(strBin, "DF.dll")), File.ReadAllBytes(Path.Combine(strDir, "DF.dll")))
        ' Only the first two requests are checked, because later ones come from the restarted
        ' Prog.exe.
        Assert.Equal({"/BackPro.xml", "/BackPro/DF.dll"}, arlRequests.Cast(Of String).Take(2))
        ' Prog.exe, started again with "Again", asks for that list in turn.
        fnWait(Function() arlRequests.Contains("/Again.xml"), 30)
        Assert.DoesNotContain("/BackPro/Prog.exe", arlRequests.Cast(Of String))
    End Sub

    <Fact>
    Public Sub Update_AFailedDownloadPutsNothingInPlace()
        Dim strDir As String = fnProgramFolder("failed", strAddress)
        fnPublish("BackPro", "DF.dll", "9.9.9.9", Path.Combine(strBin, "DF.dll"), "Gone.dll", "1.0.0.0", Path.Combine(strBin, "DF.dll"))
        ' Gone.dll stays in the list but is removed from the server, so its download gets a 404.
        dicFiles.Remove("/BackPro/Gone.dll")
        fnRun(strDir, "AUpdater.exe", "BackPro")
        Assert.True(File.Exists(Path.Combine(strDir, "Update", "DF.dll")))
        ' DF.dll was downloaded into Update but not moved into place, because another file in the
        ' same run failed.
        Assert.False(File.Exists(Path.Combine(strDir, "DF.dll")))
        Assert.Contains("Gone.dll", fnErrors(strDir))
    End Sub

    <Fact>
    Public Sub Update_SizeFormatKeepsAnAmountWithSeparators()
        ' FormatComma is shared, so it is invoked with Nothing as its target.
        Dim mtdFormat As Reflection.MethodInfo = Reflection.Assembly.LoadFrom(Path.Combine(strBin, "AUpdater.exe")).GetType("AUpdater.Common").GetMethod("FormatComma")
        Assert.Equal("1,234,567", mtdFormat.Invoke(Nothing, {"1,234,567"}))
    End Sub

    <Fact>
    Public Sub Restore_FetchesEveryListedFile()
        ' DF.dll is already in the folder and is published at the same version, yet -R fetches it
        ' as well.
        Dim strDir As String = fnProgramFolder("restore", strAddress, "DF.dll")
        fnPublish("BackPro", "Prog.exe", strVersion, Path.Combine(strBin, "AUpdater.exe"), "DF.dll", FileVersionInfo.GetVersionInfo(Path.Combine(strBin, "DF.dll")).FileVersion, Path.Combine(strBin, "DF.dll"))
        fnRun(strDir, "AUpdater.exe", "BackPro Prog.exe -R")
        Assert.Contains("/BackPro/Prog.exe", arlRequests.Cast(Of String))
        Assert.Contains("/BackPro/DF.dll", arlRequests.Cast(Of String))
        Assert.True(File.Exists(Path.Combine(strDir, "Update", "Prog.exe")))
    End Sub

    <Fact>
    Public Sub NoArguments_InstallsNothing_AndWritesTheError()
        Dim strDir As String = fnProgramFolder("noargs", strAddress)
        fnRun(strDir, "AUpdater.exe", "")
        Assert.Contains("No project code", fnErrors(strDir))
        Assert.Empty(arlRequests)
    End Sub

    <Fact>
    Public Sub UnreachableServer_WritesTheError_AndStillStartsTheProgram()
        Dim strDir As String = fnProgramFolder("unreachable", "http://127.0.0.1:" & fnFreePort() & "/")
        fnRun(strDir, "AUpdater.exe", "BackPro Prog.exe Again")
        Assert.Contains("/BackPro.xml", fnErrors(strDir))
        ' GetFiles would throw on a missing folder, so Update exists even after a failed run, and
        ' it is empty.
        Assert.Empty(Directory.GetFiles(Path.Combine(strDir, "Update")))
        ' Prog.exe, started again with "Again", fails on that list in turn.
        fnWait(Function() fnErrors(strDir).Contains("/Again.xml"), 30)
    End Sub

    <Fact>
    Public Sub HandOver_BackProStartsAUpdaterAndEnds_StartedAgainItGoesOn()
        ' A new folder each run: the user settings, kept by the program's path, start empty.
        Dim strDir As String = fnProgramFolder(Guid.NewGuid.ToString, strAddress, "BackPro.exe", "DF.dll", "System.Resources.Extensions.dll", "System.Memory.dll", "System.Buffers.dll", "System.Runtime.CompilerServices.Unsafe.dll", "System.Numerics.Vectors.dll", Path.Combine("ko", "BackPro.resources.dll"))
        fnPublish("BackPro", "BackPro.exe", "9.9.9.9", Path.Combine(strBin, "BackPro.exe"))
        Try
            ' fnRun requires BackPro.exe to exit; the copy that AUpdater starts again keeps
            ' running and writes the schedule file.
            fnRun(strDir, "BackPro.exe", "")
            fnWait(Function() File.Exists(Path.Combine(strDir, "FlieListData", "BackSchedule.dt")), 40)
            ' The pause gives any further request time to arrive before the exact request list is
            ' checked.
            Threading.Thread.Sleep(2000)
            Assert.Equal({"/BackPro.xml", "/BackPro/BackPro.exe"}, arlRequests.Cast(Of String))
        Finally
            ' pkill -f matches the full command line, ending the restarted BackPro.exe before its
            ' folder is deleted.
            Process.Start("pkill", "-f " & Path.Combine(strDir, "BackPro.exe")).WaitForExit()
            Directory.Delete(strDir, True)
        End Try
    End Sub
End Class
