' Backs up folders listed in an XML schedule table to target folders, on timed runs and on demand,
' and copies single files as real-time watchers report them. Schedule rows are loaded into
' dtBackSchedule and shown in lvPath, and each list item is tagged with its DataRow. fnTimerRun
' (called from Timer1 and once at startup) or fnDirectRun (called from the run button) hands a
' list of those rows to BackgroundWorker1. Its fnRunBackMain mirrors each folder tree, copies new
' or newer files and appends tab-separated lines to a daily log. RunWorkerCompleted then writes
' the table back to XML, so each row's updated LastRunDate persists, and reloads the list.
' FileSystemWatchers queue changed files in dtRealTime, and Timer2 copies that queue while no
' backup run is busy.
Imports System.IO
Imports System.ComponentModel
Imports System.Runtime.InteropServices

Public Class frmMain
    ''' <summary>
    ''' Schedule rows read from the XML file. The same DataRow objects serve as list item Tags,
    ''' worker arguments and dialog input, so a change made through any of them is saved by the next
    ''' WriteXml.
    ''' </summary>
    Dim dtBackSchedule As New DataTable
    Dim strCurrentFileName As String = ""
    ''' <summary>
    ''' Files to visit in the schedule row being backed up, and files visited so far. fnRunBackMain
    ''' resets and raises both on the worker thread, and TimerProgress_Tick reads them for the
    ''' progress bar.
    ''' </summary>
    Dim intAllCount As Integer = 0
    Dim intAllCount_Current As Integer = 0
    ''' <summary>
    ''' True only for runs started by the run button. After such a run, RunWorkerCompleted shuts the
    ''' machine down when chkAutoShutdown is checked.
    ''' </summary>
    Dim blnDirectRunTF As Boolean = False
    ''' <summary>
    ''' Run flag shared with the worker. It is set True when a run starts and False by the stop
    ''' button. fnRunBackMain and fnGetDirectorys poll it between folders and files to end the run
    ''' early.
    ''' </summary>
    Dim blnRunTF As Boolean = False
    ''' <summary>
    ''' Set at the end of the load sequence. Until then chkAutoStart_CheckedChanged ignores changes
    ''' and FormClosing lets any close through.
    ''' </summary>
    Dim blnFormLoadComplete As Boolean = False
    ''' <summary>
    ''' While True, a user close only hides the form to the tray. btnExit_Click clears it so that
    ''' the close goes through.
    ''' </summary>
    Dim VAR_PROGRAM_RUN As Boolean = False
    ''' <summary>
    ''' Start of the elapsed time shown after a run; btnDirectRun_Click resets it.
    ''' </summary>
    Dim dtStartTime As DateTime = Now
    ''' <summary>
    ''' Queue of files reported by the watchers. BackupTF is 0 while a row is pending and 1 once
    ''' Timer2_Tick has handled it.
    ''' </summary>
    Private dtRealTime As DataTable
    ''' <summary>
    ''' FileSystemWatcher objects now active, kept so that fnSetRealTimeWatcher can dispose them
    ''' before building new ones.
    ''' </summary>
    Private arlWatcher As New ArrayList
    ''' <summary>
    ''' Signature used to marshal fnReceiveShowReal onto the form's thread.
    ''' </summary>
    Delegate Sub fnReceiveShowDele(ByVal dtFileListNew As DataTable)

    Public Sub New()
        ' The language flag is set from the current culture before anything else. Every
        ' user-facing text, and the weekday names matched in Timer1_Tick, use Korean or English
        ' according to it.
        If System.Windows.Forms.Application.CurrentCulture.Name = "ko-KR" Then
            VARS_CONFIG.VAR_KOREA_TF = True
        Else
            VARS_CONFIG.VAR_KOREA_TF = False
        End If
        InitializeComponent()
        dtRealTime = New DataTable               '실시간 추가 변경될 파일 리스트
        With dtRealTime
            .Columns.Add("RegDate", GetType(DateTime))
            .Columns.Add("FullName", GetType(String))
            .Columns.Add("BackupTF", GetType(Integer))
            .Columns.Add("SourceFolder", GetType(String))
        End With
    End Sub
    ''' <summary>
    ''' Reloads dtBackSchedule from the XML file and rebuilds both the watchers and the list. It is
    ''' called after every save and after each backup run.
    ''' </summary>
    Private Sub fnUpdateList_BackSchedule(ByVal lvListItem As VistaList)
        Me.Cursor = Cursors.WaitCursor
        Try
            ' Clear keeps the columns and ReadXml then fills the rows. The four columns added
            ' below cover files that lack them, so later code can read those fields without a
            ' missing-column error.
            dtBackSchedule.Clear()
            dtBackSchedule.ReadXml(mdCommonFunction.fnGetXml)
            If dtBackSchedule.Columns.Contains("RunAT") = False Then
                dtBackSchedule.Columns.Add("RunAT", GetType(String))
            End If
            If dtBackSchedule.Columns.Contains("NoBackup") = False Then
                dtBackSchedule.Columns.Add("NoBackup", GetType(String))
            End If
            If dtBackSchedule.Columns.Contains("RealTime") = False Then
                dtBackSchedule.Columns.Add("RealTime", GetType(String))
            End If
            If dtBackSchedule.Columns.Contains("FastBackup") = False Then
                dtBackSchedule.Columns.Add("FastBackup", GetType(Boolean))
            End If

        Catch ex As Exception
            Call mdCommonFunction.fnErrorReport(Me.Text, ex)
        End Try
        Try
            ' Timer2 is stopped while the watchers are rebuilt. Queued rows still marked 0 wait
            ' until the next watcher event starts it again.
            Timer2.Stop()
            Call fnSetRealTimeWatcher()
            lvListItem.BeginUpdate()
            lvListItem.Items.Clear()
            If dtBackSchedule.Rows.Count > 0 Then
                Try
                    For Each dr As DataRow In dtBackSchedule.Rows
                        '폴더별 옵션
                        If dr("TargetFolder").ToString.Substring(dr("TargetFolder").ToString.Length - 1, 1) <> "\" Then
                            dr("TargetFolder") = dr("TargetFolder").ToString & "\"
                        End If
                        ' These defaults change only the in-memory row and reach the file with the
                        ' next WriteXml. The early LastRunDate default makes every file count as
                        ' changed on the first fast backup.
                        If dr("FastBackup") Is DBNull.Value Then dr("FastBackup") = False
                        If dr("LastRunDate") Is DBNull.Value Then dr("LastRunDate") = "1900-01-01"

                        With lvListItem.Items.Add(dr("SourceFolder").ToString, 0)
                            .UseItemStyleForSubItems = False
                            .ImageIndex = IIf(dr("Status").ToString = "C", 4, 6)
                            ' The Tag holds the DataRow itself, which fnDirectRun,
                            ' fnScheduleModify and btnItemDel_Click read back.
                            .Tag = dr
                            ' Every item starts checked, so a direct run covers all schedules
                            ' unless the user unchecks some.
                            .Checked = True
                            .SubItems.Add(dr("TargetFolder"))
                            If IsDate(dr("LastRunDate")) Then
                                .SubItems.Add(CDate(dr("LastRunDate")).ToString("yyyy-MM-dd HH:mm:ss"))
                            Else
                                If VARS_CONFIG.VAR_KOREA_TF = True Then .SubItems.Add("실행전") Else .SubItems.Add("Non")
                            End If
                            ' Status C marks the rows that fnTimerRun selects and that get
                            ' watchers.
                            If dr("Status").ToString = "C" Then
                                .SubItems.Add("○")
                            Else
                                .SubItems.Add("")
                            End If


                            ' Clear dropped the selection, so it is restored by matching the
                            ' source folder to the list's current key.
                            If dr("SourceFolder").ToString = lvListItem.fnCurrentListItemKey Then
                                lvListItem.fnSelectedIndex = .Index
                            End If
                        End With

                    Next
                Catch ex As Exception
                    Call mdCommonFunction.fnErrorReport(Me.Text, ex)
                Finally
                End Try
            End If
            lvListItem.EndUpdate()
        Catch ex As Exception
            Call mdCommonFunction.fnErrorReport(Me.Text, ex)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Shows one daily log file in lvLog, chosen relative to the date in txtLog. With blnPreTF True
    ''' it takes the newest log dated before that date, otherwise the oldest log dated after it.
    ''' txtLog then shows the chosen date, or the no-log text when no log qualifies.
    ''' </summary>
    Private Sub fnUpdateList_BackJobLog(ByVal blnPreTF As Boolean)
        Me.Cursor = Cursors.WaitCursor
        Dim strSelectDate As String = ""
        Dim strNextDate As String = ""
        Dim strNextFileName As String = ""
        Dim blnExistsTF As Boolean = False
        Try
            lvLog.BeginUpdate()
            lvLog.Items.Clear()
            Dim dtSelectDate As DateTime
            If VARS_CONFIG.VAR_KOREA_TF = True Then
                ' When the box holds the no-log text, the search starts from tomorrow and runs
                ' backwards, which finds the newest log up to today.
                If Me.txtLog.Text = "기록없음" Then
                    dtSelectDate = Now
                    dtSelectDate = dtSelectDate.AddDays(1)
                    strSelectDate = dtSelectDate.ToString("yyyy-MM-dd")
                    blnPreTF = True
                Else
                    strSelectDate = txtLog.Text
                End If

            Else
                If Me.txtLog.Text = "No Log" Then
                    dtSelectDate = Now
                    dtSelectDate = dtSelectDate.AddDays(1)
                    strSelectDate = dtSelectDate.ToString("yyyy-MM-dd")
                    blnPreTF = True
                Else
                    strSelectDate = txtLog.Text
                End If

            End If
            If IO.Directory.Exists(Application.StartupPath & "\LOG") = False Then
                IO.Directory.CreateDirectory(Application.StartupPath & "\LOG")
            End If

            For Each strFile As FileInfo In New DirectoryInfo(Application.StartupPath & "\LOG").GetFiles()
                Try

                    ' Only names of the form Log_<yyyyMMdd>.log count. The date parts are compared
                    ' as text, which orders the same as the dates because they are fixed-width
                    ' digits. A name that passes the first test but lacks the dot or the date part
                    ' throws; the catch reports it and the loop goes on.
                    If strFile.Name.Split(".")(0).Split("_")(0) = "Log" Then
                        If strFile.Name.Split(".")(1) = "log" Then
                            If blnPreTF = True Then
                                ' The backward search keeps the largest date below the selected
                                ' one, and the forward branch below keeps the smallest date above
                                ' it.
                                If strSelectDate.Replace("-", "") > strFile.Name.Split(".")(0).Split("_")(1) Then
                                    If strNextDate = "" Or strNextDate < strFile.Name.Split(".")(0).Split("_")(1) Then
                                        strNextDate = strFile.Name.Split(".")(0).Split("_")(1)
                                        strNextFileName = strFile.FullName
                                    End If
                                End If
                            Else
                                If strSelectDate.Replace("-", "") < strFile.Name.Split(".")(0).Split("_")(1) Then
                                    If strNextDate = "" Or strNextDate > strFile.Name.Split(".")(0).Split("_")(1) Then
                                        strNextDate = strFile.Name.Split(".")(0).Split("_")(1)
                                        strNextFileName = strFile.FullName
                                    End If

                                End If
                            End If
                        End If
                    End If
                Catch ex As Exception
                    Call mdCommonFunction.fnErrorReport(Me.Text, ex)
                Finally
                End Try
            Next
            If strNextDate = "" Then
                If VARS_CONFIG.VAR_KOREA_TF = True Then
                    Me.txtLog.Text = "기록없음"
                Else
                    Me.txtLog.Text = "No Log"
                End If

            Else
                Me.txtLog.Text = DF.fnGetDate(strNextDate).ToString("yyyy-MM-dd")

                Try
                    If IO.File.Exists(strNextFileName) Then
                        ' Each line is tab-separated as fnRunBackMain writes it: state, source
                        ' write time, size or marker, and full path. Failure lines add an error
                        ' message that is not shown here.
                        Using sr As New StreamReader(strNextFileName, System.Text.Encoding.UTF8)
                            Dim line As String
                            ' Read and display the lines from the file until the end
                            ' Of the file Is reached.
                            Do
                                line = sr.ReadLine
                                If line IsNot Nothing Then
                                    If line.Length > 0 Then
                                        ' Lines with fewer than four fields are skipped, and the
                                        ' path becomes the first column.
                                        If line.Split(vbTab).Length > 3 Then
                                            With Me.lvLog.Items.Add(line.Split(vbTab)(3).Trim, 0)
                                                .UseItemStyleForSubItems = False
                                                .Tag = line
                                                ' A numeric third field is a size in bytes, divided
                                                ' by 1024 before formatting, so 2048 gives 2. Any
                                                ' other text, such as the marker for a backup copy
                                                ' newer than its source, is shown in red.
                                                If IsNumeric(line.Split(vbTab)(2).Trim) Then
                                                    .SubItems.Add(DF.fnFormatComma(CDec(line.Split(vbTab)(2).Trim) / 1024, 2, True, False))
                                                Else
                                                    .SubItems.Add(line.Split(vbTab)(2).Trim).ForeColor = Color.Red
                                                End If
                                                .SubItems.Add(line.Split(vbTab)(0).Trim)
                                                .SubItems.Add(line.Split(vbTab)(1).Trim)
                                            End With
                                        End If
                                    End If
                                End If
                            Loop While line IsNot Nothing
                            sr.Close()
                        End Using
                    End If
                Catch ex As Exception
                    Call mdCommonFunction.fnErrorReport(Me.Text, ex)
                Finally
                End Try

            End If
        Catch ex As Exception
            Call mdCommonFunction.fnErrorReport(Me.Text, ex)
        Finally
            lvLog.EndUpdate()
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Fills a list from a per-day file under LOG\&lt;year&gt;\Log&lt;yyyyMMdd&gt;.txt, named from
    ''' the date in txtLog, with columns for name, size and two times. It clears the list and stops
    ''' when txtLog holds the no-log text or the file is absent.
    ''' </summary>
    Private Sub lfnUpdateList_BackFileList(ByVal lvListItem As VistaList, ByVal strFileName As String)
        Me.Cursor = Cursors.WaitCursor
        Dim strSelectedFile As String = ""
        Dim blnPreTF As Boolean = False
        Try

            If VARS_CONFIG.VAR_KOREA_TF Then
                If Me.txtLog.Text = "기록없음" Then
                    lvListItem.Items.Clear()
                    Exit Sub
                End If
            Else
                If Me.txtLog.Text = "No Log" Then
                    lvListItem.Items.Clear()
                    Exit Sub
                End If
            End If

            ' For date text yyyy-MM-dd, Split gives the year folder and Replace gives the
            ' eight-digit file date.
            Dim strSourceFile = Application.StartupPath & "\LOG\" & txtLog.Text.Split("-")(0) & "\" & "Log" & Me.txtLog.Text.Replace("-", "") & ".txt"

            If IO.File.Exists(strSourceFile) = False Then
                lvListItem.Items.Clear()
                Exit Sub
            End If
            lvListItem.BeginUpdate()
            lvListItem.Items.Clear()
            ' This file is read in the system default encoding, unlike the UTF-8 job log.
            Using sr As New StreamReader(strSourceFile, System.Text.Encoding.Default)
                Dim line As String
                ' Read and display the lines from the file until the end
                ' Of the file Is reached.
                Do
                    line = sr.ReadLine
                    If line IsNot Nothing Then
                        If line.Length > 0 Then
                            ' A malformed line throws inside this Try, is reported, and the next
                            ' line is read.
                            Try
                                With lvListItem.Items.Add(line.Split(vbTab)(0), 0)
                                    .UseItemStyleForSubItems = False
                                    ' Field 1 is a byte count rounded to whole KB before
                                    ' formatting: 1536 bytes gives 1.5, which rounds to 2, shown
                                    ' with the kb suffix.
                                    .SubItems.Add(DF.fnFormatComma(CStr(Math.Round(CDbl(line.Split(vbTab)(1)) / 1024)), 2, False, False) & "kb")
                                    If IsDate(line.Split(vbTab)(2)) Then
                                        .SubItems.Add(CDate(line.Split(vbTab)(2)).ToString("yy-MM-dd tthh:mm:ss"))
                                    Else
                                        .SubItems.Add("")
                                    End If
                                    If IsDate(line.Split(vbTab)(3)) Then
                                        .SubItems.Add(CDate(line.Split(vbTab)(3)).ToString("yy-MM-dd tthh:mm:ss"))
                                    Else
                                        .SubItems.Add("")
                                    End If
                                End With
                            Catch ex As Exception
                                Call mdCommonFunction.fnErrorReport(Me.Text, ex)
                            Finally
                            End Try

                        End If
                    End If
                Loop While line IsNot Nothing
                sr.Close()
            End Using
        Catch ex As Exception
            Call mdCommonFunction.fnErrorReport(Me.Text, ex)
        Finally
            lvListItem.EndUpdate()
            Me.Cursor = Cursors.Default
        End Try

    End Sub
    ''' <summary>
    ''' The dialog gets the selected item's DataRow. On OK the whole table is written back and the
    ''' list is rebuilt from the file.
    ''' </summary>
    Private Sub fnScheduleModify()
        If lvPath.fnValidListSelect(DF.ValidListItem.SelectedItemsCount) = False Then Exit Sub
        Dim frmSelect As New frmCfgSelectFolder(False, lvPath.SelectedItems(0).Tag)
        If frmSelect.ShowDialog() = Windows.Forms.DialogResult.OK Then
            dtBackSchedule.WriteXml(mdCommonFunction.fnGetXml, XmlWriteMode.WriteSchema, True)
            Call fnUpdateList_BackSchedule(lvPath)
        End If
    End Sub
    ''' <summary>
    ''' Collects the active rows whose RunAT equals strRunAT and starts the worker on them if it is
    ''' idle. And binds tighter than Or, so a row is taken when its RunWeek contains strWeek and its
    ''' RunTime equals strTime. It is also taken, with no other test, when strRunAT is S, as in the
    ''' startup call from frmMain_Load.
    ''' </summary>
    Private Function fnTimerRun(ByVal strWeek As String, ByVal strTime As String, ByVal strRunAT As String) As Boolean
        Dim arlBackupData As New ArrayList
        Try
            arlBackupData.Clear()
            For Each dr As DataRow In dtBackSchedule.Select("Status='C' AND RunAT = '" & strRunAT & "'")
                ' Example: at a tick with strWeek Mon and strTime AM 09:00, a T row with RunWeek
                ' Mon,Wed,Fri and RunTime AM 09:00 is taken, because InStr finds Mon.
                If InStr(dr("RunWeek").ToString, strWeek) > 0 And dr("RunTime").ToString = strTime Or strRunAT = "S" Then
                    arlBackupData.Add(dr)
                End If
            Next

        Catch ex As Exception
            Call mdCommonFunction.fnErrorReport(Me.Text, ex)
        End Try

        ' Nothing starts while a run is busy, and the due rows are not queued, so a schedule that
        ' falls during another run is skipped for that minute.
        If BackgroundWorker1.IsBusy = False Then
            If arlBackupData.Count > 0 Then
                ' blnDirectRunTF False keeps a timed run from triggering the auto shutdown. The
                ' button switches to its stop text so the user can end the run.
                blnDirectRunTF = False
                blnRunTF = True
                If VARS_CONFIG.VAR_KOREA_TF Then
                    btnDirectRun.Text = "중지"
                    strCurrentFileName = "파일목록 생성중입니다...."
                Else
                    btnDirectRun.Text = "STOP"
                    strCurrentFileName = "Update List...."
                End If
                ProgressBar1.Visible = True
                ProgressBar1.BringToFront()
                ProgressBar1.Value = 0
                TimerProgress.Start()
                pnlLeft.Enabled = False
                BackgroundWorker1.RunWorkerAsync(arlBackupData)
                If VARS_CONFIG.VAR_KOREA_TF Then
                    lblFile.Text = "파일 복사가 시직되었습니다."
                Else
                    lblFile.Text = "Copy Started."
                End If

            End If
        End If
    End Function
    ''' <summary>
    ''' Starts the worker on the rows of all checked items. The UI is put in its running state
    ''' first, and that state is undone below when nothing is checked.
    ''' </summary>
    Private Function fnDirectRun() As Boolean
        Dim arlBackupData As New ArrayList
        Try
            blnDirectRunTF = True
            blnRunTF = True
            If VARS_CONFIG.VAR_KOREA_TF Then
                strCurrentFileName = "파일목록 생성중입니다."
            Else
                strCurrentFileName = "Update List."
            End If
            ProgressBar1.Visible = True
            ProgressBar1.BringToFront()
            ProgressBar1.Value = 0
            TimerProgress.Start()
            pnlLeft.Enabled = False

            arlBackupData.Clear()
            ' Each Tag is the schedule DataRow, so the worker updates LastRunDate on the rows that
            ' dtBackSchedule holds.
            For Each lviItem As ListViewItem In lvPath.CheckedItems
                arlBackupData.Add(lviItem.Tag)
            Next
        Catch ex As Exception
            Call mdCommonFunction.fnErrorReport(Me.Text, ex)
        End Try
        If arlBackupData.Count > 0 Then
            If BackgroundWorker1.IsBusy = False Then
                BackgroundWorker1.RunWorkerAsync(arlBackupData)
                If VARS_CONFIG.VAR_KOREA_TF Then
                    lblFile.Text = "파일 복사가 시작되었습니다."
                Else
                    lblFile.Text = "Copy Started."
                End If
            Else
                If VARS_CONFIG.VAR_KOREA_TF Then
                    MsgBox("이미 백업 중입니다.", MsgBoxStyle.Exclamation)
                Else
                    MsgBox("Already Started.", MsgBoxStyle.Exclamation)
                End If
            End If
        Else
            If VARS_CONFIG.VAR_KOREA_TF Then
                MsgBox("백업할 폴더를 체크 하세요.", MsgBoxStyle.Exclamation)
            Else
                MsgBox("Check Folder", MsgBoxStyle.Exclamation)
            End If
            ' Nothing runs, so the run state set above is undone as RunWorkerCompleted does.
            btnDirectRun.Text = IIf(VARS_CONFIG.VAR_KOREA_TF, "즉시백업", "RUN")
            TimerProgress.Stop()
            ProgressBar1.Visible = False
            pnlLeft.Enabled = True
        End If
    End Function

    ''' <summary>
    ''' Runs on the worker thread. For each schedule row it lists the source tree, creates the
    ''' matching target folders, counts files for progress, then handles each file under the rules
    ''' below. It appends one tab-separated line to the daily log for each file copied, found older
    ''' than its backup, or failed.
    ''' </summary>
    Private Sub fnRunBackMain(ByVal worker As BackgroundWorker, ByVal e As DoWorkEventArgs)
        Dim arlBackupData As New ArrayList, intIndex As Integer   '백업할 폴더의 정보가 들어 있으며 해당 DataTable 내 Index
        Dim strSourceFolder As String = "", strTargetFolder As String = ""  '폴더정의
        Dim strRelPath As String = "", strRelFile As String = "", strCFileChangeState As String = "", dtLastRunDate As DateTime = Now
        Dim blnFastBackupTF As Boolean = False
        Dim sw As StreamWriter = Nothing

        Dim dirInfo As DirectoryInfo = Nothing
        ' One log per day, named Log_yyyyMMdd.log, which fnUpdateList_BackJobLog lists. It is
        ' opened for append, so runs on the same day add to it.
        Dim strLogFile As String = Application.StartupPath & "\LOG\Log_" & Now.ToString("yyyyMMdd") & ".log"
        Dim arlScheduleRows As ArrayList = CType(e.Argument, ArrayList)

        TimerProgress.Start()

        Try
            If IO.Directory.Exists(Application.StartupPath & "\LOG") = False Then
                IO.Directory.CreateDirectory(Application.StartupPath & "\LOG")
            End If
            sw = New StreamWriter(strLogFile, True)

            For Each dr As DataRow In arlScheduleRows
                ' These two values are read outside the inner Try, so a value that will not
                ' convert ends the whole run through the outer catch.
                dtLastRunDate = dr("LastRunDate")
                blnFastBackupTF = dr("FastBackup")
                Try
                    ' Exit Sub still runs the Finally below, so the log writer is closed on a
                    ' stop.
                    If blnRunTF = False Then
                        Exit Sub
                    End If
                    strSourceFolder = dr("SourceFolder")
                    strTargetFolder = dr("TargetFolder")

                    arlBackupData.Clear()
                    ' The counters restart for each row, so the progress bar shows progress within
                    ' the current schedule only.
                    intAllCount = 0
                    intAllCount_Current = 0
                    strRelFile = "폴더 생성중 - " & dr("SourceFolder")
                    ' Fills arlBackupData depth-first, with the source folder first and then its
                    ' subfolders; LastRunDate is stored with each entry.
                    Call fnGetDirectorys(dr("SourceFolder"), arlBackupData, dr("LastRunDate"))

                    For Each arr As MyCode In arlBackupData

                        dirInfo = arr(0)
                        If blnRunTF = False Then Exit For
                        ' Mid strips the source folder prefix: with source C:\Data and folder
                        ' C:\Data\Sub, strRelPath is \Sub.
                        strRelPath = Mid(dirInfo.FullName, strSourceFolder.Length + 1, dirInfo.FullName.Length)

                        Try
                            ' NoBackup is a comma-separated list of folder names. Only the
                            ' folder's own name is tested, upper-cased on both sides, with commas
                            ' around both so that only a whole entry matches.
                            If InStr("," & dr("NoBackup").ToString.ToUpper & ",", "," & dirInfo.Name.ToUpper & ",") = 0 Then
                                If IO.Directory.Exists(strTargetFolder & "\" & strRelPath) = False Then
                                    IO.Directory.CreateDirectory(strTargetFolder & "\" & strRelPath)
                                End If
                            End If
                        Catch ex As Exception
                        End Try

                    Next
                Catch ex As Exception
                    Call mdCommonFunction.fnErrorReport(Me.Text, ex)
                End Try

                If blnRunTF = False Then
                    Exit For
                End If

                ''파일 백업
                For Each arr As MyCode In arlBackupData

                    dirInfo = arr(0)
                    If blnRunTF = False Then Exit For
                    ' Only the folder's own name is tested, so a subfolder of an excluded folder
                    ' is still copied unless its own name is listed too.
                    If InStr("," & dr("NoBackup").ToString.ToUpper & ",", "," & dirInfo.Name.ToUpper & ",") = 0 Then
                        ' Files are counted before copying so that TimerProgress has a total.
                        ' Files added after this count push the copied number past it.
                        intAllCount += dirInfo.GetFiles.Length
                    End If
                Next

                Try

                    For Each arr As MyCode In arlBackupData
                        dirInfo = arr(0)
                        If blnRunTF = False Then Exit For
                        strRelPath = Mid(dirInfo.FullName, strSourceFolder.Length + 1, dirInfo.FullName.Length)
                        If InStr("," & dr("NoBackup").ToString.ToUpper & ",", "," & dirInfo.Name.ToUpper & ",") = 0 Then
                            For Each oInfo As FileInfo In dirInfo.GetFiles
                                If blnRunTF = False Then Exit Sub
                                strRelFile = Mid(oInfo.FullName, strSourceFolder.Length + 1, oInfo.FullName.Length)
                                Try
                                    ' With FastBackup off, every file is compared. With it on,
                                    ' only files written or created at or after the row's
                                    ' LastRunDate are considered.
                                    If blnFastBackupTF = False Or oInfo.LastWriteTime >= dtLastRunDate Or oInfo.CreationTime >= dtLastRunDate Then
                                        ' A missing target is copied and logged with the fixed
                                        ' new-file label, padded to line up with a date-time.
                                        If IO.File.Exists(strTargetFolder & strRelFile) = False Then
                                            strCurrentFileName = oInfo.FullName
                                            IO.File.Copy(oInfo.FullName, strTargetFolder & strRelFile, True)
                                            sw.WriteLine("신규               " & vbTab & oInfo.LastWriteTime.ToString("yyyy-MM-dd HH:mm:ss") & vbTab & oInfo.Length & vbTab & oInfo.FullName)
                                        Else
                                            ' A source newer than its backup is copied over it,
                                            ' and the backup's old write time is logged. For a
                                            ' source older than its backup nothing is copied, and
                                            ' the size field holds a text marker instead. Equal
                                            ' times write nothing.
                                            If oInfo.LastWriteTime > DF_FILE_INFO.fnFileLastWriteTime(strTargetFolder & strRelFile) Then
                                                strCurrentFileName = oInfo.FullName
                                                strCFileChangeState = DF_FILE_INFO.fnFileLastWriteTime(strTargetFolder & strRelFile).ToString("yyyy-MM-dd HH:mm:ss")
                                                IO.File.Copy(oInfo.FullName, strTargetFolder & strRelFile, True)
                                                sw.WriteLine(strCFileChangeState & vbTab & oInfo.LastWriteTime.ToString("yyyy-MM-dd HH:mm:ss") & vbTab & oInfo.Length & vbTab & oInfo.FullName)
                                            ElseIf oInfo.LastWriteTime < DF_FILE_INFO.fnFileLastWriteTime(strTargetFolder & strRelFile) Then
                                                strCurrentFileName = oInfo.FullName
                                                strCFileChangeState = (DF_FILE_INFO.fnFileLastWriteTime(strTargetFolder & strRelFile).ToString("yyyy-MM-dd HH:mm:ss"))
                                                sw.WriteLine(strCFileChangeState & vbTab & oInfo.LastWriteTime.ToString("yyyy-MM-dd HH:mm:ss") & vbTab & "백업수정" & vbTab & oInfo.FullName)
                                            End If
                                        End If
                                    End If
                                Catch ex As Exception
                                    ' A failed copy is retried once after resetting the target's
                                    ' attributes to Normal, which clears read-only.
                                    Try
                                        ''읽기전용은 에러 발생
                                        Dim fi As New System.IO.FileInfo(strTargetFolder & strRelFile)
                                        If fi.Attributes <> IO.FileAttributes.Normal Then
                                            fi.Attributes = IO.FileAttributes.Normal
                                        End If
                                        IO.File.Copy(oInfo.FullName, strTargetFolder & strRelFile, True)
                                        sw.WriteLine(strCFileChangeState & vbTab & oInfo.LastWriteTime.ToString("yyyy-MM-dd HH:mm:ss") & vbTab & oInfo.Length & vbTab & oInfo.FullName)

                                    Catch exFile As Exception
                                        strCFileChangeState = "실패"
                                        ' The failure line carries a fifth field with the first
                                        ' exception's message; fnUpdateList_BackJobLog shows only
                                        ' the first four fields.
                                        sw.WriteLine(strCFileChangeState & vbTab & oInfo.LastWriteTime.ToString("yyyy-MM-dd HH:mm:ss") & vbTab & oInfo.Length & vbTab & oInfo.FullName & vbTab & ex.Message)

                                    End Try
                                End Try
                                ' Counted for every file visited, whether it was copied or not.
                                intAllCount_Current += 1
                            Next
                        End If
                    Next

                    ' LastRunDate moves only after this row's file loop ends without a stop. It is
                    ' written to disk in RunWorkerCompleted.
                    If blnRunTF Then dr("LastRunDate") = Now

                Catch ex As Exception
                    Call mdCommonFunction.fnErrorReport(Me.Text, ex)
                End Try

            Next
        Catch ex As Exception
            Call mdCommonFunction.fnErrorReport(Me.Text, ex)
        Finally
            If sw IsNot Nothing Then sw.Close()
        End Try


    End Sub
    ''' <summary>
    ''' Adds strPath, then each subfolder recursively, skipping folders whose attributes include
    ''' System. It returns False only at the level where a stop is seen; callers ignore the value,
    ''' and each level's own check ends the unwinding. An error such as denied access is reported,
    ''' and that folder's remaining subfolders are left out while the folder itself stays listed.
    ''' </summary>
    Private Function fnGetDirectorys(ByVal strPath As String, ByRef arlDirList As ArrayList, ByVal dtLastRunDate As DateTime) As Boolean
        Try
            If Directory.Exists(strPath) Then
                Dim dirInfo As New DirectoryInfo(strPath)
                arlDirList.Add(New MyCode("", dirInfo, dtLastRunDate))
                For Each di As IO.DirectoryInfo In dirInfo.GetDirectories

                    If blnRunTF = False Then Return False
                    ' Attributes.ToString lists flag names, such as Hidden, System, Directory, so
                    ' the substring test catches any folder with the System flag.
                    If InStr(di.Attributes.ToString, "System") = 0 Then
                        fnGetDirectorys(di.FullName, arlDirList, dtLastRunDate)
                    End If
                Next
            End If
        Catch ex As Exception
            Call mdCommonFunction.fnErrorReport(Me.Text, ex)
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Invoke runs fnReceiveShowReal on the form's thread and blocks the calling thread until it
    ''' returns.
    ''' </summary>
    Private Sub fnReceiveShow(ByVal dtFileListNew As DataTable)
        Dim dlgReportCb As New fnReceiveShowDele(AddressOf fnReceiveShowReal)
        Me.Invoke(dlgReportCb, dtFileListNew)
    End Sub
    Private Sub fnReceiveShowReal(ByVal dtFileListNew As DataTable)
        Try

            Try
            Catch ex As Exception
                Call mdCommonFunction.fnErrorReport(Me.Text, ex)
            Finally
            End Try
        Catch ex As Exception
            Call mdCommonFunction.fnErrorReport(Me.Text, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Returns False, meaning keep the form, only when asked to confirm and the program is still
    ''' marked running. The form is then hidden and the tray icon shown instead of closing.
    ''' closeType is not read.
    ''' </summary>
    Private Function fnProgramEnd(ByVal blnMessageTF As Boolean, ByVal closeType As CloseReason) As Boolean
        If blnMessageTF = True And VAR_PROGRAM_RUN Then
            '최소화
            NotifyIcon1.Visible = True
            Me.Visible = False
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Before loading completes no close is cancelled, which lets the duplicate-instance check in
    ''' frmMain_Load close the form. Only a user close can be turned into hiding to the tray.
    ''' </summary>
    Private Sub frmMain_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If blnFormLoadComplete = True Then
            Select Case e.CloseReason
                Case CloseReason.UserClosing
                    If fnProgramEnd(True, e.CloseReason) = False Then e.Cancel = True
                Case CloseReason.WindowsShutDown
                    If fnProgramEnd(False, e.CloseReason) = False Then e.Cancel = True
                Case Else
                    If fnProgramEnd(False, e.CloseReason) = False Then e.Cancel = True
            End Select
        End If
    End Sub


    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim strUpdateTF As String = "-1"
        Me.lblVer.Text = "ver." & Application.ProductVersion
        ' 같은 프로세스가 실행중인지
        If UBound(System.Diagnostics.Process.GetProcessesByName(System.Diagnostics.Process.GetCurrentProcess().ProcessName)) > 0 Then
            Me.Close()
            End
        End If

        ' The update step runs only when the updater executable sits beside the program. A result
        ' of 1 saves the setting and ends this process.
        If IO.File.Exists(Application.StartupPath & "\AUpdater.exe") Then
            strUpdateTF = DF.fnInitProgramUpdate(VARS_CONFIG.VAR_PROGRAM_CODE, Application.ProductName, My.Settings.SET_IS_UPDATE)
            Select Case strUpdateTF

                Case Is = "1"
                    My.Settings.SET_IS_UPDATE = False
                    My.Settings.Save()
                    End
                Case Is = 100

                    'process is not running
                    My.Settings.SET_IS_UPDATE = False
                    My.Settings.Save()
            End Select
        End If

        VAR_PROGRAM_RUN = True

        '레지스트리 자동시작
        Try
            My.Settings.SET_IS_UPDATE = True
            Dim strSubKey As String = "Software\\Microsoft\\Windows\\CurrentVersion\\Run"
            ' Auto start is read from the Run key under HKEY_LOCAL_MACHINE, and any failure is
            ' reported. A non-empty value checks the box and starts the form minimized.
            Dim regKey As Microsoft.Win32.RegistryKey = My.Computer.Registry.LocalMachine.OpenSubKey(strSubKey, True)
            ' Setting Checked raises CheckedChanged, which returns at once because
            ' blnFormLoadComplete is still False, so loading never rewrites the key.
            Me.chkAutoStart.Checked = regKey.GetValue("100Pro", "").ToString <> ""
            regKey.Close()
            If chkAutoStart.Checked = True Then
                Me.WindowState = FormWindowState.Minimized
            End If
        Catch ex As Exception
            Call mdCommonFunction.fnErrorReport(Me.Text, ex)
        End Try
        Try
            '폴더 목록
            Call fnUpdateList_BackSchedule(lvPath)
            Call fnUpdateList_BackJobLog(True)
            ' Runs the schedules marked S once at startup.
            Call fnTimerRun("", "", "S")
            blnFormLoadComplete = True
        Catch ex As Exception
            Call mdCommonFunction.fnErrorReport(Me.Text, ex)
        End Try

        Dim strReturn As String = ""
        Try
            Dim objSettings As My.MySettings = My.Settings
            ' When a drive letter is configured, the network share is mapped to it with the stored
            ' account. Any result other than A is reported with the drive letter.
            If objSettings.SET_Net_Alpha.Length > 0 Then
                strReturn = DF.fnConnectNetDir(objSettings.SET_Net_Alpha & ":", objSettings.SET_Net_IP & "\" & objSettings.SET_Net_Home, objSettings.SET_Net_ID, objSettings.SET_Net_PWD)
                If strReturn <> "A" Then Call mdCommonFunction.fnErrorReport(Me.Text, "Network drive not connected: " & strReturn, "", objSettings.SET_Net_Alpha & ":")
            End If
        Catch ex As Exception
            Call mdCommonFunction.fnErrorReport(Me.Text, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Writes or deletes the Run value under HKEY_LOCAL_MACHINE to match the box, pointing it at
    ''' this executable's path.
    ''' </summary>
    Private Sub chkAutoStart_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAutoStart.CheckedChanged
        If blnFormLoadComplete = False Then Exit Sub
        Try
            Dim strSubKey As String = "Software\\Microsoft\\Windows\\CurrentVersion\\Run"
            Dim regKey As Microsoft.Win32.RegistryKey = My.Computer.Registry.LocalMachine.OpenSubKey(strSubKey, True)
            If chkAutoStart.Checked = True Then
                regKey.SetValue("100Pro", Application.ExecutablePath)
            Else
                If Not regKey.GetValue("100Pro") Is Nothing Then
                    regKey.DeleteValue("100Pro")
                End If
            End If
            regKey.Close()
        Catch ex As Exception
            Call mdCommonFunction.fnErrorReport(Me.Text, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the form's thread after the worker ends, stopped or not. Saving first makes the
    ''' LastRunDate values set by fnRunBackMain persist.
    ''' </summary>
    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        Try
            dtBackSchedule.WriteXml(mdCommonFunction.fnGetXml, XmlWriteMode.WriteSchema, True)
            ' When the box is checked, an immediate system shutdown follows a direct run, and the
            ' UI reset below is skipped.
            If blnDirectRunTF = True And Me.chkAutoShutdown.Checked = True Then
                System.Diagnostics.Process.Start("shutdown", "-s -t 0")
            Else
                btnDirectRun.Enabled = True
                TimerProgress.Stop()
                lblFile.Text = ""
                ProgressBar1.Visible = False
                If VARS_CONFIG.VAR_KOREA_TF = True Then
                    ' Elapsed seconds are counted from dtStartTime, which btnDirectRun_Click sets.
                    Me.lblFile.Text = "마지막 업데이트 : " & Now.ToString("yyyy-MM-dd tt hh:mm:ss") & "(" & Now.Subtract(dtStartTime).TotalSeconds & "초)"
                Else
                    Me.lblFile.Text = "Last Update : " & Now.ToString("yyyy-MM-dd tt hh:mm:ss") & "(" & Now.Subtract(dtStartTime).TotalSeconds & "sec)"
                End If
                ' Reloading reads back the file just written and rebuilds the watchers.
                Call fnUpdateList_BackSchedule(lvPath)
                pnlLeft.Enabled = True
                If VARS_CONFIG.VAR_KOREA_TF = True Then
                    btnDirectRun.Text = "즉시백업"
                Else
                    btnDirectRun.Text = "RUN"
                End If

            End If
        Catch ex As Exception
            Call mdCommonFunction.fnErrorReport(Me.Text, ex)
        End Try

    End Sub

    Private Sub BackgroundWorker1_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        ' Do some time-consuming work on this thread.
        Dim worker As BackgroundWorker = CType(sender, BackgroundWorker)
        Call fnRunBackMain(worker, e)
    End Sub

    Private Sub lvPath_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvPath.DoubleClick
        If lvPath.SelectedItems.Count = 0 Then Exit Sub
        Call fnScheduleModify()
    End Sub


    ''' <summary>
    ''' Each tick shows the time. At second 55 the visible page refreshes. At second 0 fnTimerRun
    ''' gets the weekday name in the current language and the time as tt hh:mm, which must match
    ''' RunWeek and RunTime as stored.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        lblTime.Text = Now().ToString("yyyy-MM-dd tt hh:mm:ss")
        If Now.Second = 55 Then
            If Me.Visible = True Then Me.WebBrowser1.Refresh()
        End If
        ' A schedule fires only on a tick that lands in second 0 of its minute.
        If Now().Second = 0 Then
            Dim strWeek As String = ""
            If VARS_CONFIG.VAR_KOREA_TF = True Then
                Select Case Now.DayOfWeek
                    Case Is = DayOfWeek.Monday
                        strWeek = "월"
                    Case Is = DayOfWeek.Tuesday
                        strWeek = "화"
                    Case Is = DayOfWeek.Wednesday
                        strWeek = "수"
                    Case Is = DayOfWeek.Thursday
                        strWeek = "목"
                    Case Is = DayOfWeek.Friday
                        strWeek = "금"
                    Case Is = DayOfWeek.Saturday
                        strWeek = "토"
                    Case Is = DayOfWeek.Sunday
                        strWeek = "일"
                End Select
            Else
                Select Case Now.DayOfWeek
                    Case Is = DayOfWeek.Monday
                        strWeek = "Mon"
                    Case Is = DayOfWeek.Tuesday
                        strWeek = "Tue"
                    Case Is = DayOfWeek.Wednesday
                        strWeek = "Wed"
                    Case Is = DayOfWeek.Thursday
                        strWeek = "Thu"
                    Case Is = DayOfWeek.Friday
                        strWeek = "Fri"
                    Case Is = DayOfWeek.Saturday
                        strWeek = "Sat"
                    Case Is = DayOfWeek.Sunday
                        strWeek = "Sun"
                End Select
            End If

            ' T runs are matched against this 12-hour text with the culture's AM/PM designator,
            ' for example AM 09:00 in an English culture.
            Call fnTimerRun(strWeek, Now.ToString("tt hh:mm"), "T")
        End If

    End Sub

    Private Sub NotifyIcon1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NotifyIcon1.Click
        WindowState = FormWindowState.Normal
    End Sub

    ''' <summary>
    ''' Runs on the form's thread and reads the counters and file name that the worker writes.
    ''' </summary>
    Private Sub TimerProgress_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerProgress.Tick
        lblFile.Text = DF.fnFormatComma(intAllCount_Current, 2, False, False) & "/" & DF.fnFormatComma(intAllCount, 2, False, False) & "    " & strCurrentFileName
        ' Maximum is set before Value because Value may not exceed Maximum. Files added after the
        ' count take the copied number past it.
        Me.ProgressBar1.Maximum = intAllCount
        Me.ProgressBar1.Value = Math.Min(intAllCount_Current, Me.ProgressBar1.Maximum)
    End Sub

    ''' <summary>
    ''' With SynchronizingObject set, this runs on the form's thread, as Timer2_Tick does, so
    ''' dtRealTime is only touched there. Each Created or Changed event queues one row, so one save
    ''' can queue a file more than once, and it is then copied once per row.
    ''' </summary>
    Private Sub OnFileChangedData(ByVal source As Object, ByVal e As System.IO.FileSystemEventArgs)
        Try
            Dim dr As DataRow = Me.dtRealTime.NewRow
            dr("RegDate") = Now
            dr("SourceFolder") = CType(source, System.IO.FileSystemWatcher).Path
            dr("FullName") = e.FullPath
            dr("BackupTF") = 0
            dtRealTime.Rows.Add(dr)
            ' Timer2 copies the queue on a later tick rather than inside the event.
            Timer2.Start()
        Catch ex As Exception
            mdCommonFunction.fnErrorReport(Me.Text, ex, "OnFileChangedData:" & e.FullPath)
        Finally
        End Try
    End Sub

    Private Sub lblRe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblRe.Click
        Me.WebBrowser1.Refresh()
    End Sub


    Private Sub btnInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInfo.Click
        If VARS_CONFIG.VAR_KOREA_TF Then
            DF.fnViewWebPage("http://blog.example/220527138929")
        Else
            DF.fnViewWebPage("http://help.example/530")
        End If

    End Sub

    ''' <summary>
    ''' NewRow gives a detached row. It joins the table and the file only when the dialog returns
    ''' OK, so a cancel leaves both unchanged.
    ''' </summary>
    Private Sub btnItemAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnItemAdd.Click
        Dim dr As DataRow = dtBackSchedule.NewRow
        Dim frmSelect As New frmCfgSelectFolder(True, dr)
        If frmSelect.ShowDialog() = Windows.Forms.DialogResult.OK Then
            dtBackSchedule.Rows.Add(dr)
            dtBackSchedule.WriteXml(mdCommonFunction.fnGetXml, XmlWriteMode.WriteSchema, True)
            Call fnUpdateList_BackSchedule(lvPath)
        End If
    End Sub

    Private Sub btnItemModify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnItemModify.Click
        Call fnScheduleModify()
    End Sub

    Private Sub btnItemDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnItemDel.Click
        If lvPath.fnValidListSelect(DF.ValidListItem.SelectedItemsCount) = False Then Exit Sub
        If mdCommonFunction.fnMessageBox(DF.MessageType.MsgQuestionDelete) = False Then Exit Sub
        Call mdCommonFunction.fnWorkingLog(Me.Text, mdCommonFunction.WorkingLogDiv.WorkIngLogDivDelete, lvPath.SelectedItems(0).SubItems(0).Text)

        ' The row is found by the Tag reference and removed, then the table is saved and the list
        ' reloaded.
        dtBackSchedule.Rows.Remove(lvPath.SelectedItems(0).Tag)
        dtBackSchedule.WriteXml(mdCommonFunction.fnGetXml, XmlWriteMode.WriteSchema, True)
        fnUpdateList_BackSchedule(lvPath)
        mdCommonFunction.fnMessageBox(DF.MessageType.MsgCompliteDelete)
    End Sub

    ''' <summary>
    ''' The button text holds the run state. The start text begins a direct run. Any other text
    ''' clears blnRunTF, which the worker polls to stop, and RunWorkerCompleted restores the start
    ''' text.
    ''' </summary>
    Private Sub btnDirectRun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDirectRun.Click
        dtStartTime = Now
        If VARS_CONFIG.VAR_KOREA_TF Then
            If Me.btnDirectRun.Text = "즉시백업" Then
                btnDirectRun.Text = "중지"
                Call fnDirectRun()
            Else
                blnRunTF = False
            End If
        Else
            If Me.btnDirectRun.Text = "RUN" Then
                btnDirectRun.Text = "STOP"
                Call fnDirectRun()
            Else
                blnRunTF = False
            End If
        End If


    End Sub

    Private Sub btnLogPre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLogPre.Click
        Call fnUpdateList_BackJobLog(True)
    End Sub

    Private Sub btnLogNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLogNext.Click
        Call fnUpdateList_BackJobLog(False)
    End Sub

    Private Sub btnLast_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLast.Click
        ' A far-future date with a backward search selects the newest log.
        txtLog.Text = "2100-01-01"
        Call fnUpdateList_BackJobLog(True)
    End Sub

    Private Sub btnShowLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShowLog.Click
        ' The folder is created first so that Process.Start has a path to open in the shell.
        If System.IO.Directory.Exists(Application.StartupPath & "\LOG") = False Then
            System.IO.Directory.CreateDirectory(Application.StartupPath & "\LOG")
        End If
        System.Diagnostics.Process.Start(Application.StartupPath & "\LOG")
    End Sub

    Private Sub btnShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShow.Click
        Me.Visible = True
        NotifyIcon1.Visible = False
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        If mdCommonFunction.fnMessageBox(DF.MessageType.MsgClose, "") Then
            ' Clearing VAR_PROGRAM_RUN before Close lets fnProgramEnd allow the close instead of
            ' hiding the form to the tray.
            VAR_PROGRAM_RUN = False
            Call Me.Close()
        End If

    End Sub

    Private Sub NotifyIcon1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NotifyIcon1.MouseDoubleClick
        Me.Visible = True
        NotifyIcon1.Visible = False
    End Sub

    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        ' Stopping first keeps the timer from ticking again while files are being copied.
        Timer2.Stop()
        ' While a backup run is busy the queued files wait for a later tick.
        If BackgroundWorker1.IsBusy Then
            Timer2.Start()
            Exit Sub
        End If
        Try
            ' The real-time copies append to the same daily log file that fnRunBackMain writes.
            Using sw As New StreamWriter(Application.StartupPath & "\LOG\Log_" & Now.ToString("yyyyMMdd") & ".log", True)
                For Each drFile As DataRow In dtRealTime.Select("BackupTF = 0")
                    For Each dr As DataRow In dtBackSchedule.Rows
                        ' A queued file is copied for each schedule row whose SourceFolder equals
                        ' the watcher's Path, which was built from that same field.
                        If dr("SourceFolder").ToString = drFile("SourceFolder") Then Call fnRealTimeCopy(sw, dr, drFile("FullName"))
                    Next
                    ' The row is marked handled whether or not the copy succeeded, so it is not
                    ' tried again.
                    drFile("BackupTF") = 1
                Next
            End Using
        Catch ex As Exception
            Call mdCommonFunction.fnErrorReport(Me.Text, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Makes anew one watcher for each schedule in use with real-time backup, on its source folder
    ''' and subfolders, raising its events on the form's thread.
    ''' </summary>
    Private Sub fnSetRealTimeWatcher()
        ' Old watchers are disposed first so a reload does not leave two watchers raising events
        ' for one folder.
        For Each fsw As FileSystemWatcher In arlWatcher
            fsw.Dispose()
        Next
        arlWatcher.Clear()
        For Each dr As DataRow In dtBackSchedule.Rows
            ' Only rows that are active (Status C) and flagged for real-time backup (RealTime C)
            ' get a watcher.
            If dr("Status").ToString = "C" And dr("RealTime").ToString = "C" Then
                Try
                    ' The constructor throws for a folder that does not exist; that row is
                    ' reported and gets no watcher.
                    Dim fsw As New FileSystemWatcher(dr("SourceFolder").ToString)
                    fsw.IncludeSubdirectories = True
                    fsw.SynchronizingObject = Me
                    AddHandler fsw.Created, AddressOf OnFileChangedData
                    AddHandler fsw.Changed, AddressOf OnFileChangedData
                    fsw.EnableRaisingEvents = True
                    arlWatcher.Add(fsw)
                Catch ex As Exception
                    Call mdCommonFunction.fnErrorReport(Me.Text, ex, dr("SourceFolder").ToString)
                End Try
            End If
        Next
    End Sub

    ''' <summary>
    ''' Copies one file of a real-time schedule to the same relative path under its TargetFolder,
    ''' unless its folder is named in NoBackup, and logs it in the layout fnRunBackMain uses.
    ''' </summary>
    Private Sub fnRealTimeCopy(ByVal sw As StreamWriter, ByVal dr As DataRow, ByVal strFullName As String)
        Try
            Dim oInfo As New FileInfo(strFullName)
            ' A path that no longer exists, or that names a directory, is skipped.
            If oInfo.Exists = False Then Exit Sub
            ' Only the file's parent folder name is matched against NoBackup.
            If InStr("," & dr("NoBackup").ToString.ToUpper & ",", "," & oInfo.Directory.Name.ToUpper & ",") > 0 Then Exit Sub
            ' The target is TargetFolder plus the part of the path after SourceFolder.
            Dim strTargetFile As String = dr("TargetFolder") & Mid(strFullName, dr("SourceFolder").ToString.Length + 1)
            Dim strCFileChangeState As String = "신규               "
            If IO.File.Exists(strTargetFile) Then strCFileChangeState = DF_FILE_INFO.fnFileLastWriteTime(strTargetFile).ToString("yyyy-MM-dd HH:mm:ss")
            ' CreateDirectory makes every missing level and does nothing when the folder already
            ' exists.
            IO.Directory.CreateDirectory(Path.GetDirectoryName(strTargetFile))
            IO.File.Copy(strFullName, strTargetFile, True)
            sw.WriteLine(strCFileChangeState & vbTab & oInfo.LastWriteTime.ToString("yyyy-MM-dd HH:mm:ss") & vbTab & oInfo.Length & vbTab & oInfo.FullName)
        Catch ex As Exception
            Call mdCommonFunction.fnErrorReport(Me.Text, ex, "fnRealTimeCopy:" & strFullName)
        End Try
    End Sub
End Class
