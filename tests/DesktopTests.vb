Imports Microsoft.Win32

''' <summary>Auto start, the tray icon and the network drive.</summary>
Public Class DesktopTests

    ''' <summary>
    ''' The Run key, opened by the same name as frmMain opens it, so that Mono's registry shares its
    ''' values. Opened anew for each use: there, closing one key empties the others of its name.
    ''' </summary>
    Private Function fnRunKey() As RegistryKey
        ' CreateSubKey opens the key for writing and makes it if it is absent, so the tests also
        ' run where the Run key has never been written.
        Return Registry.LocalMachine.CreateSubKey("Software\\Microsoft\\Windows\\CurrentVersion\\Run")
    End Function

    <Fact>
    Public Sub AutoStart_CheckBoxWritesAndRemovesTheRunValue_AndASetValueStartsMinimised()
        ' Passing False makes DeleteValue do nothing when the value is absent, so the first start
        ' below always sees auto start switched off.
        fnRunKey.DeleteValue("100Pro", False)
        ' With no schedules passed, the schedule file is rewritten with no rows and the data
        ' folders are emptied, so this start runs nothing.
        fnClearData()
        Using frm As frmMain = fnStartMain()
            Assert.False(frm.chkAutoStart.Checked)
            Assert.Equal(FormWindowState.Normal, frm.WindowState)
            frm.chkAutoStart.Checked = True
            ' Checking the box must write the running executable's path under the value name
            ' "100Pro" at once, without the form closing.
            Assert.Equal(Application.ExecutablePath, fnRunKey.GetValue("100Pro"))
            frm.chkAutoStart.Checked = False
            ' GetValue returns Nothing for a missing value, so this proves unchecking deleted the
            ' value rather than blanking it.
            Assert.Null(fnRunKey.GetValue("100Pro"))
            ' The box is left checked so that the value is still there when the second form
            ' starts.
            frm.chkAutoStart.Checked = True
        End Using
        Using frm As frmMain = fnStartMain()
            Assert.True(frm.chkAutoStart.Checked)
            ' The second start reads the stored value twice: once to tick the box and once to open
            ' minimised.
            Assert.Equal(FormWindowState.Minimized, frm.WindowState)
        End Using
        ' The value is removed at the end so later tests and later runs start with auto start off.
        Using regRun As RegistryKey = fnRunKey()
            regRun.DeleteValue("100Pro", False)
        End Using
    End Sub

    <Fact>
    Public Sub Tray_CloseHidesToTheIcon_ShowRestores_ExitAsksThenEnds()
        fnClearData()
        Dim frm As frmMain = fnStartMain()
        ' Close does not end the form: it is hidden and only the tray icon stays visible.
        frm.Close()
        Assert.False(frm.Visible)
        Assert.True(frm.NotifyIcon1.Visible)
        frm.btnShow.PerformClick()
        Assert.True(frm.Visible)
        Assert.False(frm.NotifyIcon1.Visible)
        frm.Close()
        ' A test cannot double-click the tray, so NotifyIcon's protected OnMouseDoubleClick is
        ' called by reflection with a two-click left-button event.
        GetType(NotifyIcon).GetMethod("OnMouseDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm.NotifyIcon1, {New MouseEventArgs(MouseButtons.Left, 2, 0, 0, 0)})
        Assert.True(frm.Visible)

        ' Answered No, the exit question leaves the form alive; its text becomes arlMessages(0).
        fnAnswerMessages(DialogResult.No)
        frm.btnExit.PerformClick()
        Assert.False(frm.IsDisposed)
        fnAnswerMessages(DialogResult.Yes)
        frm.btnExit.PerformClick()
        ' Index 1 is the second exit question, the one answered Yes; index 0 came from the No
        ' above.
        Assert.Equal("Exit the program ?", arlMessages(1))
        Assert.True(frm.IsDisposed)
    End Sub

    ''' <summary>
    ''' DF.fnConnectNetDirDis is called for each letter these tests use, then the drive settings are
    ''' saved; fnSaveDrive("") is how the tests reset the letter afterwards.
    ''' </summary>
    Private Sub fnSaveDrive(ByVal strLetter As String)
        For Each strConnected As String In {"D", "X", "Y", "Z"}
            DF.fnConnectNetDirDis(strConnected)
        Next
        objSettings.SET_Net_IP = "server"
        objSettings.SET_Net_Alpha = strLetter
        objSettings.SET_Net_Home = "share"
        objSettings.SET_Net_ID = "user"
        objSettings.SET_Net_PWD = "pw"
        objSettings.Save()
    End Sub

    <Fact>
    Public Sub NetworkDrive_TheScheduleDialogOpensIt_AConnectionReplacesTheSavedOne()
        fnSaveDrive("Z")
        ' One schedule is written so that there is a row to select and modify.
        fnClearData(fnSchedule("/data/src", "/data/dst"))
        Dim strShown As String = ""
        Dim drResult As DialogResult
        Using frm As frmMain = fnStartMain()
            frm.lvPath.Items(0).Selected = True
            ' Both actions are queued before the modal dialog opens: the first one's btnNetDir
            ' click opens frmCfgNetDir, which the second action handles because actions run
            ' outside the timer tick; Cancel then closes the schedule dialog.
            fnOnDialog(Of frmCfgSelectFolder)(
                Sub(dlg)
                    dlg.btnNetDir.PerformClick()
                    dlg.btnCancel.PerformClick()
                End Sub)
            fnOnDialog(Of frmCfgNetDir)(
                Sub(dlg)
                    ' The fields are filled from the saved settings, giving "server Z share user".
                    strShown = dlg.txtIP.Text & " " & dlg.txtAlpha.Text & " " & dlg.txtHome.Text & " " & dlg.txtUserID.Text
                    ' The trailing backslash is given on purpose: the saved home below is
                    ' "backup", so it is stripped before saving.
                    dlg.txtHome.Text = "backup\"
                    dlg.btnOK.PerformClick()
                    drResult = dlg.DialogResult
                End Sub)
            frm.btnItemModify.PerformClick()
        End Using
        Assert.Equal("server Z share user", strShown)
        Assert.Equal(DialogResult.OK, drResult)
        Assert.Equal("Saved.", arlMessages(0))
        Assert.Equal("backup", objSettings.SET_Net_Home)
        fnSaveDrive("")
    End Sub

    <Fact>
    Public Sub NetworkDrive_PasswordsMustMatch_AndEachConnectAnswerShowsItsMessage()
        fnSaveDrive("Z")
        ' Y and D are taken before the dialog opens, so the try with letter Y below is refused.
        DF.fnConnectNetDir("Y:", "server\share", "user", "")
        DF.fnConnectNetDir("D:", "server\share", "user", "")
        Using dlg As New frmCfgNetDir
            dlg.Show()
            ' A second password unlike the saved one is refused before anything is saved, so the
            ' home stays "share".
            Assert.Equal("Check Password.", fnConnect(dlg, "X", "share", "user", "other"))
            Assert.Equal("share", objSettings.SET_Net_Home)
            Assert.Equal("The drive letter is already in use.", fnConnect(dlg, "Y", "share", "user", "pw"))
            Assert.Equal("Check ID or Password.", fnConnect(dlg, "X", "share", "", "pw"))
            Assert.Equal("Check IP or Home Directory.", fnConnect(dlg, "X", "", "user", "pw"))
            ' None shows that none of the failed tries closed the dialog.
            Assert.Equal(DialogResult.None, dlg.DialogResult)
            ' The answers of the failed tries are not drive letters: D stays connected.
            Assert.Equal("B", DF.fnConnectNetDir("D:", "server\share", "user", ""))
            ' A letter given with its colon, "X:", is accepted and saved as plain "X".
            Assert.Equal("Saved.", fnConnect(dlg, "X:", "share", "user", "pw"))
            Assert.Equal(DialogResult.OK, dlg.DialogResult)
            Assert.Equal("X", objSettings.SET_Net_Alpha)
        End Using
        ' Opened again with X saved: an empty letter asks, then drops X.
        Using dlg As New frmCfgNetDir
            dlg.Show()
            ' With X saved, an empty letter brings up a question before closing with OK.
            Assert.Equal("Disconect ?", fnConnect(dlg, "", "share", "user", "pw"))
            Assert.Equal(DialogResult.OK, dlg.DialogResult)
        End Using
        ' The answer for X is compared with "A", where D, still connected, gave "B".
        Assert.Equal("A", DF.fnConnectNetDir("X:", "server\share", "user", ""))
        fnSaveDrive("")
    End Sub

    ''' <summary>
    ''' The first password field is left as the dialog filled it; only the second is set.
    ''' arlMessages(0) throws if OK shows no message box.
    ''' </summary>
    Private Function fnConnect(ByVal dlg As frmCfgNetDir, ByVal strLetter As String, ByVal strHome As String, ByVal strID As String, ByVal strPassword2 As String) As String
        arlMessages.Clear()
        dlg.txtAlpha.Text = strLetter
        dlg.txtHome.Text = strHome
        dlg.txtUserID.Text = strID
        dlg.txtPass2.Text = strPassword2
        dlg.btnOK.PerformClick()
        Return arlMessages(0)
    End Function
End Class
