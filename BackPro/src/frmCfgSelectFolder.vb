''' <summary>
''' Edits one backup schedule row in place. The constructor copies each column into a control, and
''' OK validates the folders and writes every control back before setting DialogResult to OK. The
''' row keeps its stored conventions: Status and RealTime hold "C" or an empty string, RunAT holds
''' "S" or "T", RunWeek holds a comma list of day names in the UI language, and RunTime holds text
''' in the format "tt hh:mm". That format is parsed on load and produced on save, so both must stay
''' the same. Both folder buttons share one browse handler.
''' </summary>
Public Class frmCfgSelectFolder

    ''' <summary>
    ''' The schedule row shown. OK writes the fields into it; Cancel leaves it as it was.
    ''' </summary>
    Private drSchedule As DataRow
    Private chkWeeks() As CheckBox
    ''' <summary>The day names that Timer1_Tick looks for in RunWeek.</summary>
    Private strWeeks() As String

    Public Sub New(ByVal blnNewTF As Boolean, ByVal drSchedule As DataRow)
        InitializeComponent()
        Me.drSchedule = drSchedule
        ' The check boxes and day names are matched by position, Monday to Sunday, so the two
        ' arrays must stay in the same order.
        chkWeeks = New CheckBox() {chkMon, chkTue, chkWed, chkThu, chkFri, chkSat, chkSun}
        If VARS_CONFIG.VAR_KOREA_TF Then
            strWeeks = New String() {"월", "화", "수", "목", "금", "토", "일"}
        Else
            strWeeks = New String() {"Mon", "Tue", "Wed", "Thu", "Fri", "Sat", "Sun"}
        End If
        dtpRunTime.CustomFormat = "tt hh:mm"

        txtSource.Text = drSchedule("SourceFolder").ToString
        txtTarget.Text = drSchedule("TargetFolder").ToString
        ' A new schedule always opens checked, whatever its Status holds.
        chkStatus.Checked = blnNewTF Or drSchedule("Status").ToString = "C"
        rdoStart.Checked = drSchedule("RunAT").ToString = "S"
        rdoTime.Checked = Not rdoStart.Checked
        For i As Integer = 0 To chkWeeks.Length - 1
            ' This is a substring match: RunWeek "Sat,Sun" ticks only Saturday and Sunday. Names
            ' saved under the other UI language match no box.
            chkWeeks(i).Checked = InStr(drSchedule("RunWeek").ToString, strWeeks(i)) > 0
        Next
        Dim dtRunTime As DateTime
        ' A RunTime that does not parse leaves the picker at its current value rather than
        ' failing. With no provider given, the current culture's AM/PM designator is expected.
        If DateTime.TryParseExact(drSchedule("RunTime").ToString, "tt hh:mm", Nothing, Globalization.DateTimeStyles.None, dtRunTime) Then
            dtpRunTime.Value = dtRunTime
        End If
        txtNoBackup.Text = drSchedule("NoBackup").ToString
        chkRealTime.Checked = drSchedule("RealTime").ToString = "C"
        ' The DBNull test comes first, and AndAlso stops there, so rows with no FastBackup value
        ' open unchecked instead of failing the conversion.
        chkFastBackup.Checked = drSchedule("FastBackup") Is DBNull.Value = False AndAlso drSchedule("FastBackup")
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' fnUpdateList_BackSchedule and the backup need both folders.
        If txtSource.Text.Trim.Length = 0 Or txtTarget.Text.Trim.Length = 0 Then
            If VARS_CONFIG.VAR_KOREA_TF Then
                fnMessageBox(MessageType.MsgEtcExclamation, "원본 폴더와 대상 폴더를 입력하세요.")
            Else
                fnMessageBox(MessageType.MsgEtcExclamation, "Enter the source and target folders.")
            End If
            ' Leaving here keeps the dialog open and the row unchanged.
            Exit Sub
        End If
        Dim arlWeek As New ArrayList
        For i As Integer = 0 To chkWeeks.Length - 1
            If chkWeeks(i).Checked Then arlWeek.Add(strWeeks(i))
        Next
        drSchedule("SourceFolder") = txtSource.Text.Trim
        drSchedule("TargetFolder") = txtTarget.Text.Trim
        drSchedule("Status") = IIf(chkStatus.Checked, "C", "")
        drSchedule("RunAT") = IIf(rdoStart.Checked, "S", "T")
        drSchedule("RunWeek") = String.Join(",", arlWeek.ToArray)
        ' This uses the same format that the constructor parses. For example, 14:05 in en-US is
        ' saved as "PM 02:05".
        drSchedule("RunTime") = dtpRunTime.Value.ToString("tt hh:mm")
        drSchedule("NoBackup") = txtNoBackup.Text.Trim
        drSchedule("RealTime") = IIf(chkRealTime.Checked, "C", "")
        drSchedule("FastBackup") = chkFastBackup.Checked
        ' Setting DialogResult closes the modal dialog and tells the caller that the row was
        ' changed.
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSource.Click, btnTarget.Click
        ' The sender decides which text box is read as the start folder and filled with the
        ' choice. Cancel leaves it as it was.
        Dim txtFolder As TextBox = IIf(sender Is btnSource, txtSource, txtTarget)
        Using dlgFolder As New FolderBrowserDialog
            dlgFolder.SelectedPath = txtFolder.Text
            If dlgFolder.ShowDialog(Me) = DialogResult.OK Then txtFolder.Text = dlgFolder.SelectedPath
        End Using
    End Sub

    Private Sub btnNetDir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNetDir.Click
        Using frmNetDir As New frmCfgNetDir
            frmNetDir.ShowDialog(Me)
        End Using
    End Sub
End Class
