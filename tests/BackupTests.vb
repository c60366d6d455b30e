''' <summary>Backup now, timed and real-time backups, the job log.</summary>
Public Class BackupTests
    ''' <summary>
    ''' The dated job log that backups append to. Several tests read it to check what was copied.
    ''' </summary>
    Private ReadOnly strLog As String = fnStartupFile("LOG", "Log_" & Now.ToString("yyyyMMdd") & ".log")

    <Fact>
    Public Sub BackupNow_CopiesTheCheckedSchedules_ByTheRules()
        Dim strSource As String = fnNewFolder("run_src"), strTarget As String = fnNewFolder("run_dst")
        Dim strFast As String = fnNewFolder("run_fast"), strFastTarget As String = fnNewFolder("run_fast_dst")
        Dim strUnchecked As String = fnNewFolder("run_unchecked")
        ' Each pair of files sets the source and target times against each other. A newer source
        ' must replace the target, even when the target is read-only, and an older source must
        ' leave it. "Skip" is excluded by the NoBackup entry "skip" while "sk" is kept, so a
        ' partial name does not exclude a folder.
        Dim dtOld As Date = Now.AddDays(-3), dtNew As Date = Now.AddDays(-2)
        fnWriteFile(Path.Combine(strSource, "new.txt"), "new", dtOld)
        fnWriteFile(Path.Combine(strSource, "sub", "deep.txt"), "deep", dtOld)
        fnWriteFile(Path.Combine(strSource, "newer.txt"), "source", dtNew)
        fnWriteFile(Path.Combine(strTarget, "newer.txt"), "target", dtOld)
        fnWriteFile(Path.Combine(strSource, "older.txt"), "source", dtOld)
        fnWriteFile(Path.Combine(strTarget, "older.txt"), "target", dtNew)
        fnWriteFile(Path.Combine(strSource, "readonly.txt"), "source", dtNew)
        fnWriteFile(Path.Combine(strTarget, "readonly.txt"), "target", dtOld)
        File.SetAttributes(Path.Combine(strTarget, "readonly.txt"), FileAttributes.ReadOnly)
        fnWriteFile(Path.Combine(strSource, "Skip", "skipped.txt"), "skip", dtOld)
        fnWriteFile(Path.Combine(strSource, "sk", "kept.txt"), "kept", dtOld)
        fnWriteFile(Path.Combine(strFast, "unchanged.txt"), "old", dtOld)
        fnWriteFile(Path.Combine(strFast, "changed.txt"), "new", Now)
        fnWriteFile(Path.Combine(strUnchecked, "a.txt"), "a", Now)
        Dim objFast As Object() = fnSchedule(strFast, strFastTarget, , , True)
        ' Index 6 is LastRunDate in the TB_BackSchedule column order. Setting it to yesterday
        ' means the fast row copies only changed.txt, which was written after it.
        objFast(6) = Now.AddDays(-1)
        fnClearData(fnSchedule(strSource, strTarget, , "tmp,skip"), objFast, fnSchedule(strUnchecked, strUnchecked & "_dst"))

        Using frm As frmMain = fnStartMain()
            ' The third row is unchecked, so its target folder must never be created.
            frm.lvPath.Items(2).Checked = False
            frm.btnDirectRun.PerformClick()
            ' The button reads "STOP" while a run is going and "RUN" again when the run has ended.
            ' Tests wait on this text.
            Assert.Equal("STOP", frm.btnDirectRun.Text)
            fnWait(Function() frm.btnDirectRun.Text = "RUN")
        End Using

        Assert.Equal("new", File.ReadAllText(Path.Combine(strTarget, "new.txt")))
        Assert.Equal("deep", File.ReadAllText(Path.Combine(strTarget, "sub", "deep.txt")))
        Assert.Equal("source", File.ReadAllText(Path.Combine(strTarget, "newer.txt")))
        Assert.Equal("target", File.ReadAllText(Path.Combine(strTarget, "older.txt")))
        Assert.Equal("source", File.ReadAllText(Path.Combine(strTarget, "readonly.txt")))
        Assert.False(Directory.Exists(Path.Combine(strTarget, "Skip")))
        Assert.Equal("kept", File.ReadAllText(Path.Combine(strTarget, "sk", "kept.txt")))
        Assert.True(File.Exists(Path.Combine(strFastTarget, "changed.txt")))
        Assert.False(File.Exists(Path.Combine(strFastTarget, "unchanged.txt")))
        Assert.False(Directory.Exists(strUnchecked & "_dst"))
        Dim strLines As String = File.ReadAllText(strLog)
        ' A new-file entry holds a padded type, the source write time, the size in bytes (3 for
        ' "new") and the source path.
        Assert.Contains("신규               " & vbTab & dtOld.ToString("yyyy-MM-dd HH:mm:ss") & vbTab & "3" & vbTab & Path.Combine(strSource, "new.txt"), strLines)
        ' older.txt gets a 백업수정 entry, because it was left as it was when the target was newer.
        Assert.Contains(vbTab & "백업수정" & vbTab & Path.Combine(strSource, "older.txt"), strLines)
        ' The run stamps LastRunDate on the first schedule.
        Assert.True(CDate(fnReadSchedules.Rows(0)("LastRunDate")) > Now.AddMinutes(-1))
    End Sub

    <Fact>
    Public Sub BackupNow_StopEndsTheRun_NothingCheckedShowsAMessage()
        Dim strSource As String = fnNewFolder("stop_src"), strTarget As String = fnNewFolder("stop_dst")
        ' 400 files keep the run going long enough for the second click to stop it.
        For i As Integer = 1 To 400
            fnWriteFile(Path.Combine(strSource, i & ".txt"), "x", Now)
        Next
        fnClearData(fnSchedule(strSource, strTarget))
        Using frm As frmMain = fnStartMain()
            frm.btnDirectRun.PerformClick()
            frm.btnDirectRun.PerformClick()
            fnWait(Function() frm.btnDirectRun.Text = "RUN")
            Assert.True(Directory.GetFiles(strTarget).Length < 400)

            ' With no schedule checked, the click shows the "Check Folder" message and the run
            ' never starts, so the button still reads "RUN" and the left panel stays enabled.
            frm.lvPath.Items(0).Checked = False
            frm.btnDirectRun.PerformClick()
            Assert.Equal("Check Folder", arlMessages(0))
            Assert.Equal("RUN", frm.btnDirectRun.Text)
            Assert.True(frm.pnlLeft.Enabled)
        End Using

        ' Stopped while the files are counted, after the target folders are made: the fast row's
        ' LastRunDate stays, so that a later fast run still copies them.
        Dim strFast As String = fnNewFolder("stop_fast"), strFastTarget As String = fnNewFolder("stop_fast_dst")
        ' 50 folders of 200 empty files (10,000) make the counting slow. The loop waits, for at
        ' most 10 seconds, until all 50 target folders exist, and then stops the run.
        Dim strMany As String = Path.Combine(strFast, "many"), strManyTarget As String = Path.Combine(strFastTarget, "many")
        For i As Integer = 1 To 50
            Directory.CreateDirectory(Path.Combine(strMany, "d" & i))
            For j As Integer = 1 To 200
                File.Create(Path.Combine(strMany, "d" & i, j & ".txt")).Dispose()
            Next
        Next
        fnClearData(fnSchedule(strFast, strFastTarget, , , True))
        Using frm As frmMain = fnStartMain()
            frm.btnDirectRun.PerformClick()
            Dim dtEnd As Date = Now.AddSeconds(10)
            Do Until (Directory.Exists(strManyTarget) AndAlso Directory.GetDirectories(strManyTarget).Length = 50) OrElse Now > dtEnd
            Loop
            frm.btnDirectRun.PerformClick()
            fnWait(Function() frm.btnDirectRun.Text = "RUN")
        End Using
        ' After the stopped fast run, LastRunDate still holds 1900-01-01, so every file stays due
        ' for the next fast run.
        Assert.Equal(New Date(1900, 1, 1), CDate(fnReadSchedules.Rows(0)("LastRunDate")))
    End Sub

    <Fact>
    Public Sub BackupNow_FilesAddedDuringTheRunAreCopied_WithoutEndingTheProgram()
        Dim strSource As String = fnNewFolder("added_src"), strTarget As String = fnNewFolder("added_dst")
        Dim strAdded As String = fnNewFolder("added_later")
        Directory.CreateDirectory(Path.Combine(strSource, "x", "y"))
        For i As Integer = 1 To 200
            File.WriteAllText(Path.Combine(strSource, "x", i & ".txt"), "x")
        Next
        For i As Integer = 1 To 2000
            File.WriteAllText(Path.Combine(strAdded, i & ".txt"), "y")
        Next
        fnClearData(fnSchedule(strSource, strTarget))
        Using frm As frmMain = fnStartMain()
            frm.btnDirectRun.PerformClick()
            ' Once x is being copied the count is done: the files put in x/y now take the copied
            ' number past it while the progress timer ticks.
            fnWait(Function() Directory.Exists(Path.Combine(strTarget, "x")) AndAlso Directory.GetFiles(Path.Combine(strTarget, "x")).Length > 0)
            ' The empty y folder is replaced by a folder of 2,000 files after the count, and the
            ' run must still copy them all.
            Directory.Delete(Path.Combine(strSource, "x", "y"))
            Directory.Move(strAdded, Path.Combine(strSource, "x", "y"))
            ' This wait is longer, up to 60 seconds, for the 2,200 files.
            fnWait(Function() frm.btnDirectRun.Text = "RUN", 60)
        End Using
        Assert.Equal(2000, Directory.GetFiles(Path.Combine(strTarget, "x", "y")).Length)
    End Sub

    <Fact>
    Public Sub BackupNow_WithAutoShutdown_CallsTheShutdownStandIn()
        ' Only the stand-in may answer: the test stops before the run if another shutdown comes first.
        Dim strShutdown As String = Environment.GetEnvironmentVariable("PATH").Split(":"c).Select(Function(strDir) Path.Combine(strDir, "shutdown")).First(Function(strFile) File.Exists(strFile))
        Assert.Contains("Stand-in", File.ReadAllText(strShutdown))
        ' The test expects the shutdown program found on PATH to write its arguments here. The
        ' file is deleted first so that only this run can create it.
        Dim strRecord As String = Path.Combine(If(Environment.GetEnvironmentVariable("TMPDIR"), "/tmp"), "shutdown-stand-in.txt")
        File.Delete(strRecord)
        Dim strSource As String = fnNewFolder("shutdown_src")
        fnClearData(fnSchedule(strSource, fnNewFolder("shutdown_dst")))
        Using frm As frmMain = fnStartMain()
            frm.chkAutoShutdown.Checked = True
            frm.btnDirectRun.PerformClick()
            fnWait(Function() File.Exists(strRecord))
        End Using
        ' An immediate shutdown, with no delay, is expected.
        Assert.Equal("-s -t 0", File.ReadAllText(strRecord).Trim)
    End Sub

    <Fact>
    Public Sub Timer_RunsTheSchedulesOfTodayAtTheirMinute()
        ' Far enough from the next minute for the window to be up when it comes.
        Do While Now.Second >= 50
            Threading.Thread.Sleep(200)
        Loop
        Dim dtNext As Date = Now.AddMinutes(1)
        ' The first three letters of the English day name, e.g. "Sat", match the English strWeeks
        ' names that the form uses outside ko-KR.
        Dim strToday As String = dtNext.DayOfWeek.ToString.Substring(0, 3)
        Dim strOtherDay As String = dtNext.AddDays(1).DayOfWeek.ToString.Substring(0, 3)
        Dim strSource As String = fnNewFolder("timer_src")
        fnWriteFile(Path.Combine(strSource, "a.txt"), "a", Now)
        Dim strDue As String = fnNewFolder("timer_due"), strOtherDayTarget As String = fnNewFolder("timer_day"), strOtherTimeTarget As String = fnNewFolder("timer_time")
        ' There are three rows from one source. The first is due today at the next minute and
        ' lists a second day to show that a list matches. The second is due at the same time on
        ' another day. The third is due today one minute later.
        fnClearData(fnSchedule(strSource, strDue, "T", , , , "Sat," & strToday, dtNext.ToString("tt hh:mm")),
                    fnSchedule(strSource, strOtherDayTarget, "T", , , , strOtherDay, dtNext.ToString("tt hh:mm")),
                    fnSchedule(strSource, strOtherTimeTarget, "T", , , , strToday, dtNext.AddMinutes(1).ToString("tt hh:mm")))
        Using frm As frmMain = fnStartMain()
            ' This waits up to 75 seconds, which covers reaching the next minute plus a margin.
            fnWait(Function() File.Exists(Path.Combine(strDue, "a.txt")), 75)
            fnWait(Function() frm.btnDirectRun.Text = "RUN")
        End Using
        Assert.Empty(Directory.GetFiles(strOtherDayTarget))
        Assert.Empty(Directory.GetFiles(strOtherTimeTarget))
    End Sub

    <Fact>
    Public Sub RealTime_CopiesCreatedAndChangedFilesSoonAfter()
        Dim strSource As String = fnNewFolder("real_src"), strTarget As String = fnNewFolder("real_dst")
        Directory.CreateDirectory(Path.Combine(strSource, "skip"))
        Directory.CreateDirectory(Path.Combine(strSource, "sub"))
        ' A real-time row, marked "C", with "skip" excluded. Files are written only after the form
        ' starts, so they can be copied only by the real-time watch.
        fnClearData(fnSchedule(strSource, strTarget, , "skip", , "C"))
        Using frm As frmMain = fnStartMain()
            fnWriteFile(Path.Combine(strSource, "skip", "no.txt"), "no", Now)
            fnWriteFile(Path.Combine(strSource, "sub", "new.txt"), "first", Now)
            fnWait(Function() File.Exists(Path.Combine(strTarget, "sub", "new.txt")))
            ' The write time is 5 seconds ahead, so the change is newer than the first copy and
            ' must be copied again.
            fnWriteFile(Path.Combine(strSource, "sub", "new.txt"), "second", Now.AddSeconds(5))
            fnWait(Function() File.ReadAllText(Path.Combine(strTarget, "sub", "new.txt")) = "second")
        End Using
        Assert.False(File.Exists(Path.Combine(strTarget, "skip", "no.txt")))
        ' The size 5 is the byte count of "first", logged when the new file was first copied.
        Assert.Contains(vbTab & "5" & vbTab & Path.Combine(strSource, "sub", "new.txt"), File.ReadAllText(strLog))
    End Sub

    <Fact>
    Public Sub JobLog_PrevNextAndLastWalkTheDays()
        fnClearData()
        Directory.CreateDirectory(fnStartupFile("LOG"))
        ' The size is stored in bytes; the list shows 1536 as "1.5", in KB.
        File.WriteAllText(fnStartupFile("LOG", "Log_20200101.log"), "신규" & vbTab & "2020-01-01 10:00:00" & vbTab & "1536" & vbTab & "/src/a.txt" & vbCrLf)
        ' A 백업수정 line, with a date in the first field instead of a type; the list shows it in
        ' column 2 with a red size column.
        File.WriteAllText(fnStartupFile("LOG", "Log_20200105.log"), "2020-01-04 10:00:00" & vbTab & "2020-01-03 10:00:00" & vbTab & "백업수정" & vbTab & "/src/b.txt" & vbCrLf)
        ' A file not named like a log is ignored when the days are walked.
        File.WriteAllText(fnStartupFile("LOG", "notes.txt"), "not a log")
        Using frm As frmMain = fnStartMain()
            ' The form opens on the latest log day.
            Assert.Equal("2020-01-05", frm.txtLog.Text)
            Assert.Equal("/src/b.txt", frm.lvLog.Items(0).Text)
            Assert.Equal(Color.Red, frm.lvLog.Items(0).SubItems(1).ForeColor)
            Assert.Equal("2020-01-04 10:00:00", frm.lvLog.Items(0).SubItems(2).Text)
            ' "Prev" moves to the previous day that has a log, skipping days with no file.
            frm.btnLogPre.PerformClick()
            Assert.Equal("2020-01-01", frm.txtLog.Text)
            Assert.Equal("1.5", frm.lvLog.Items(0).SubItems(1).Text)
            frm.btnLogPre.PerformClick()
            ' Going past the first log shows "No Log" and clears the list.
            Assert.Equal("No Log", frm.txtLog.Text)
            Assert.Empty(frm.lvLog.Items)
            frm.txtLog.Text = "2020-01-01"
            ' "Next" from 2020-01-01 moves to 2020-01-05, skipping the days without logs in
            ' between.
            frm.btnLogNext.PerformClick()
            Assert.Equal("2020-01-05", frm.txtLog.Text)
            frm.btnLogPre.PerformClick()
            ' "Last" returns to the latest log day wherever the view is.
            frm.btnLast.PerformClick()
            Assert.Equal("2020-01-05", frm.txtLog.Text)
        End Using
    End Sub
End Class
