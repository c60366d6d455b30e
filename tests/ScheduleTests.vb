''' <summary>The start, the schedule list and its dialog.</summary>
Public Class ScheduleTests

    <Fact>
    Public Sub Start_ShowsTheListVersionAndClock_RunsStartUpSchedules_ReconnectsTheDrive()
        ' fnNewFolder deletes and recreates each folder, so the target starts empty.
        Dim strSource As String = fnNewFolder("start_src"), strTarget As String = fnNewFolder("start_dst")
        fnWriteFile(Path.Combine(strSource, "a.txt"), "a", Now)
        ' The "S" schedule's source holds a.txt; the "T" schedule's source does not exist. The
        ' wait for a.txt in the target shows that the start-up schedule runs.
        fnClearData(fnSchedule(strSource, strTarget, "S"), fnSchedule(strSource & "_other", strTarget, "T"))
        DF.fnConnectNetDirDis("Q")
        ' No Save is needed here: objSettings is the settings instance the form reads in this
        ' process.
        objSettings.SET_Net_Alpha = "Q"
        objSettings.SET_Net_IP = "server"
        objSettings.SET_Net_Home = "share"
        objSettings.SET_Net_ID = "user"
        Using frm As frmMain = fnStartMain()
            Assert.Equal(2, frm.lvPath.Items.Count)
            Assert.Equal("ver." & GetType(frmMain).Assembly.GetName.Version.ToString, frm.lblVer.Text)
            Dim strTime As String = frm.lblTime.Text
            ' The first clock text was awaited by fnStartMain; waiting for a change shows the
            ' timer keeps ticking.
            fnWait(Function() frm.lblTime.Text <> strTime)
            fnWait(Function() File.Exists(Path.Combine(strTarget, "a.txt")))
            ' The answer for Q is "B", the same answer given for a letter still connected, so the
            ' start reconnected the saved drive.
            Assert.Equal("B", DF.fnConnectNetDir("Q:", "server\share", "user", ""))
        End Using
        ' The letter is cleared and Q disconnected so that later starts do not reconnect it.
        objSettings.SET_Net_Alpha = ""
        DF.fnConnectNetDirDis("Q")
    End Sub

    <Fact>
    Public Sub Start_MakesAnEmptyScheduleFileWhenMissing()
        fnClearData()
        ' The file is deleted after fnClearData has rewritten it, so the start finds no schedule
        ' file and must create an empty one.
        File.Delete(mdCommonFunction.fnGetXml)
        Using frm As frmMain = fnStartMain()
            Assert.Empty(frm.lvPath.Items)
            Assert.True(File.Exists(fnStartupFile("FlieListData", "BackSchedule.dt")))
        End Using
    End Sub

    <Fact>
    Public Sub Add_SavesTheNewScheduleAndKeepsItAfterARestart()
        fnClearData()
        Using frm As frmMain = fnStartMain()
            ' The action is queued before the click because the dialog opens modally; PerformClick
            ' returns only after the dialog has closed.
            fnOnDialog(Of frmCfgSelectFolder)(
                Sub(dlg)
                    dlg.txtSource.Text = "/data/src"
                    dlg.txtTarget.Text = "/data/dst"
                    dlg.chkMon.Checked = True
                    dlg.chkFri.Checked = True
                    dlg.txtNoBackup.Text = "tmp,cache"
                    dlg.btnOK.PerformClick()
                End Sub)
            frm.btnItemAdd.PerformClick()
            Assert.Equal("/data/src", frm.lvPath.Items(0).Text)
        End Using
        Dim dr As DataRow = fnReadSchedules.Rows(0)
        Assert.Equal("/data/dst", dr("TargetFolder"))
        Assert.Equal("C", dr("Status"))
        ' With weekdays checked the row is stored with RunAT "T" and the days joined by commas.
        Assert.Equal("T", dr("RunAT"))
        Assert.Equal("Mon,Fri", dr("RunWeek"))
        Assert.Equal("tmp,cache", dr("NoBackup"))
        ' A new form reads the file again, so the row must survive the restart.
        Using frm As frmMain = fnStartMain()
            Assert.Equal("/data/src", frm.lvPath.Items(0).Text)
        End Using
    End Sub

    <Fact>
    Public Sub Add_RefusesAnEmptyFolder()
        fnClearData()
        Dim drResult As DialogResult
        Using frm As frmMain = fnStartMain()
            fnOnDialog(Of frmCfgSelectFolder)(
                Sub(dlg)
                    ' The target is left empty, so OK shows a message and leaves DialogResult at
                    ' None; Cancel then closes the dialog so that the Add click can return.
                    dlg.txtSource.Text = "/data/src"
                    dlg.btnOK.PerformClick()
                    drResult = dlg.DialogResult
                    dlg.btnCancel.PerformClick()
                End Sub)
            frm.btnItemAdd.PerformClick()
            Assert.Equal(DialogResult.None, drResult)
            Assert.Equal("Enter the source and target folders.", arlMessages(0))
            Assert.Empty(frm.lvPath.Items)
        End Using
        Assert.Equal(0, fnReadSchedules.Rows.Count)
    End Sub

    <Fact>
    Public Sub Modify_CancelKeepsTheRow_OKSavesIt()
        fnClearData(fnSchedule("/data/src", "/data/dst", "S"))
        Using frm As frmMain = fnStartMain()
            frm.lvPath.Items(0).Selected = True
            fnOnDialog(Of frmCfgSelectFolder)(
                Sub(dlg)
                    dlg.txtTarget.Text = "/data/cancelled"
                    dlg.btnCancel.PerformClick()
                End Sub)
            frm.btnItemModify.PerformClick()
            ' The list shows the target with a trailing backslash, while the file keeps it without
            ' one, as the check after the form closes shows.
            Assert.Equal("/data/dst\", frm.lvPath.Items(0).SubItems(1).Text)
            fnOnDialog(Of frmCfgSelectFolder)(
                Sub(dlg)
                    dlg.txtTarget.Text = "/data/new"
                    dlg.chkRealTime.Checked = True
                    dlg.btnOK.PerformClick()
                End Sub)
            ' A double-click on the row opens the dialog too.
            GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm.lvPath, {EventArgs.Empty})
            Assert.Equal("/data/new\", frm.lvPath.Items(0).SubItems(1).Text)
            ' The row is still selected after the modify.
            Assert.True(frm.lvPath.Items(0).Selected)
        End Using
        Assert.Equal("/data/new", fnReadSchedules.Rows(0)("TargetFolder"))
        ' Checking real time is stored as "C" in the RealTime column.
        Assert.Equal("C", fnReadSchedules.Rows(0)("RealTime"))
    End Sub

    <Fact>
    Public Sub Delete_AsksRemovesAndLogs_NothingSelectedShowsAMessage()
        fnClearData(fnSchedule("/data/one", "/data/dst"), fnSchedule("/data/two", "/data/dst"))
        ' The work log is named by today's date in the current folder; File.Delete ignores a
        ' missing file, so the check below sees only this run's entry.
        Dim strWorkLog As String = "WorkLog_" & Now.ToString("yyyyMMdd") & ".txt"
        File.Delete(strWorkLog)
        Using frm As frmMain = fnStartMain()
            frm.btnItemDel.PerformClick()
            Assert.Equal("Select an item.", arlMessages(0))
            Assert.Equal(2, frm.lvPath.Items.Count)

            fnAnswerMessages(DialogResult.No)
            frm.lvPath.Items(1).Selected = True
            frm.btnItemDel.PerformClick()
            Assert.Equal(2, fnReadSchedules.Rows.Count)

            fnAnswerMessages(DialogResult.Yes)
            frm.btnItemDel.PerformClick()
            ' Index 1 is the question answered No, 2 the same question answered Yes, and 3 the
            ' message that followed the deletion.
            Assert.Equal("Delete ?", arlMessages(1))
            Assert.Equal("Deleted.", arlMessages(3))
            Assert.Equal(1, frm.lvPath.Items.Count)
        End Using
        Assert.Equal("/data/one", fnReadSchedules.Rows(0)("SourceFolder"))
        ' The log line holds a fixed word, a tab and the source of the removed row.
        Assert.Contains("삭제" & vbTab & "/data/two", File.ReadAllText(strWorkLog))
    End Sub

    <Fact>
    Public Sub List_HeaderClickSorts_ColumnWidthsAreKept()
        fnClearData(fnSchedule("/b", "/x"), fnSchedule("/a", "/y"), fnSchedule("/c", "/z"))
        Using frm As frmMain = fnStartMain()
            ' OnColumnClick is protected, so it is called by reflection in place of a real header
            ' click.
            Dim mi As Reflection.MethodInfo = GetType(ListView).GetMethod("OnColumnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            mi.Invoke(frm.lvPath, {New ColumnClickEventArgs(0)})
            Assert.Equal({"/a", "/b", "/c"}, frm.lvPath.Items.Cast(Of ListViewItem).Select(Function(lvi) lvi.Text))
            mi.Invoke(frm.lvPath, {New ColumnClickEventArgs(0)})
            ' A second click on the same column reverses the order.
            Assert.Equal({"/c", "/b", "/a"}, frm.lvPath.Items.Cast(Of ListViewItem).Select(Function(lvi) lvi.Text))
            ' The width is changed just before the form is disposed; the next start shows 222, so
            ' the width is stored when the form closes.
            frm.lvPath.Columns(0).Width = 222
        End Using
        Using frm As frmMain = fnStartMain()
            Assert.Equal(222, frm.lvPath.Columns(0).Width)
        End Using
    End Sub
End Class
