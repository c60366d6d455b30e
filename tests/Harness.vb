Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts frmMain as the program does, in the test host's folder, and answers its dialogs.
''' </summary>
Module Harness
    ''' <summary>The texts of the message boxes answered so far.</summary>
    Public arlMessages As New ArrayList
    Public objSettings As Global.BackPro.My.MySettings = Global.BackPro.My.MySettings.Default
    Private drAnswer As DialogResult = DialogResult.OK
    Private WithEvents tmrDialogs As New Timer With {.Interval = 50}
    Private arlDialogActions As New ArrayList

    Public Function fnStartupFile(ByVal ParamArray strParts() As String) As String
        Return Path.Combine(Application.StartupPath, Path.Combine(strParts))
    End Function

    ''' <summary>
    ''' Clears the program's data folders and writes the given schedules into BackSchedule.dt.
    ''' </summary>
    Public Sub fnClearData(ByVal ParamArray objSchedules As Object()())
        For Each strDir As String In {"FlieListData", "LOG"}
            If Directory.Exists(fnStartupFile(strDir)) Then Directory.Delete(fnStartupFile(strDir), True)
        Next
        Dim dt As DataTable = fnReadSchedules()
        For Each objRow As Object() In objSchedules
            dt.Rows.Add(objRow)
        Next
        dt.WriteXml(mdCommonFunction.fnGetXml, XmlWriteMode.WriteSchema, True)
    End Sub

    ''' <summary>Shows a new frmMain as the program starts it and waits for its clock.</summary>
    Public Function fnStartMain() As frmMain
        arlMessages.Clear()
        fnAnswerMessages(DialogResult.OK)
        Dim frm As New frmMain
        frm.Show()
        fnWait(Function() frm.lblTime.Text <> "")
        Return frm
    End Function

    Public Function fnReadSchedules() As DataTable
        Dim dt As New DataTable
        dt.ReadXml(mdCommonFunction.fnGetXml)
        Return dt
    End Function

    ''' <summary>A schedule row: source, target, status, week, time, run at, last run, no backup, real time, fast.</summary>
    Public Function fnSchedule(ByVal strSource As String, ByVal strTarget As String, Optional ByVal strRunAT As String = "", Optional ByVal strNoBackup As String = "", Optional ByVal blnFast As Boolean = False, Optional ByVal strRealTime As String = "", Optional ByVal strWeek As String = "", Optional ByVal strTime As String = "") As Object()
        Return New Object() {strSource, strTarget, "C", strWeek, strTime, strRunAT, New Date(1900, 1, 1), strNoBackup, strRealTime, blnFast}
    End Function

    Public Function fnNewFolder(ByVal strName As String) As String
        Dim strPath As String = Path.Combine(Path.GetTempPath, "BackProTests", strName)
        If Directory.Exists(strPath) Then Directory.Delete(strPath, True)
        Directory.CreateDirectory(strPath)
        Return strPath
    End Function

    Public Sub fnWriteFile(ByVal strPath As String, ByVal strText As String, ByVal dtWrite As Date)
        Directory.CreateDirectory(Path.GetDirectoryName(strPath))
        File.WriteAllText(strPath, strText)
        File.SetLastWriteTime(strPath, dtWrite)
    End Sub

    ''' <summary>
    ''' Pumps the form's messages until the condition holds; fails after the timeout. Mono times a
    ''' timer's next tick from when it was handled, so a longer sleep here makes the clock drift.
    ''' </summary>
    Public Sub fnWait(ByVal fnCondition As Func(Of Boolean), Optional ByVal intSeconds As Integer = 10)
        Dim dtEnd As Date = Now.AddSeconds(intSeconds)
        Do Until fnCondition() OrElse Now > dtEnd
            Application.DoEvents()
            Threading.Thread.Sleep(1)
        Loop
        Assert.True(fnCondition(), "timed out")
    End Sub

    ''' <summary>From now on message boxes are answered with drResult and their texts kept.</summary>
    Public Sub fnAnswerMessages(ByVal drResult As DialogResult)
        drAnswer = drResult
        tmrDialogs.Start()
    End Sub

    ''' <summary>The next time a dialog of type T shows, the action runs on it.</summary>
    Public Sub fnOnDialog(Of T As Form)(ByVal actDialog As Action(Of T))
        arlDialogActions.Add(actDialog)
        tmrDialogs.Start()
    End Sub

    Private Sub tmrDialogs_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrDialogs.Tick
        For Each frm As Form In Application.OpenForms
            If frm.Visible = False Then Continue For
            If frm.GetType.Name = "MessageBoxForm" Then
                arlMessages.Add(frm.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(frm))
                frm.DialogResult = drAnswer
                Exit Sub
            End If
            For Each actRun As [Delegate] In arlDialogActions
                If actRun.Method.GetParameters(0).ParameterType Is frm.GetType Then
                    arlDialogActions.Remove(actRun)
                    ' Run outside the tick, so that a dialog that the action opens is answered too.
                    frm.BeginInvoke(actRun, frm)
                    Exit Sub
                End If
            Next
        Next
    End Sub
End Module
