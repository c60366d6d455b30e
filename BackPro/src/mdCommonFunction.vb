' Shared helpers for the backup program. Work-log lines are written to a dated text file, with
' each job kind turned into a label. Message-box and error-report calls are forwarded to the DF
' library, and fnGetXml locates the schedule data file. On first use fnGetXml creates that file
' with only the schedule table's layout, so later readers find the expected columns. Failures in
' logging and file setup go to fnErrorReport instead of being thrown.
#Region "Imports"

Imports DF
Imports System
Imports System.Data
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms


#End Region

Module mdCommonFunction
#Region "Enum"

    ''' <summary>
    ''' Job kinds recorded in the work log; fnGetJobLogDivText turns each into its label.
    ''' </summary>
    Public Enum WorkingLogDiv
        WorkIngLogDivNon
        WorkIngLogDivShow
        WorkIngLogDivRun
        WorkIngLogDivInsert
        WorkIngLogDivUpdate
        WorkIngLogDivDelete

    End Enum

#End Region
#Region "업무로그통합관리"


#Region "작업구분값 환원"
    Public Function fnGetJobLogDivText(ByVal wldWork As mdCommonFunction.WorkingLogDiv) As String


        ' Non and any value outside the enum both give an empty label, leaving an empty field
        ' between the tabs of the log line.
        Select Case wldWork

            Case WorkingLogDiv.WorkIngLogDivDelete
                Return "삭제"

            Case WorkingLogDiv.WorkIngLogDivInsert
                Return "입력"

            Case WorkingLogDiv.WorkIngLogDivNon
                Return ""

            Case WorkingLogDiv.WorkIngLogDivRun
                Return "실행"

            Case WorkingLogDiv.WorkIngLogDivShow
                Return "조회"

            Case WorkingLogDiv.WorkIngLogDivUpdate
                Return "수정"

            Case Else
                Return ""

        End Select

    End Function
#End Region


    ''' <summary>
    ''' Appends one line (time, form, job, item) to the day's work-log file beside the error file.
    ''' </summary>
    Public Sub fnWorkingLog(ByVal strFormName As String, ByVal JobDiv As WorkingLogDiv, ByVal strWorkLog As String)
        Try
            ' The relative path resolves against the process's current directory, not the startup
            ' folder. Appending creates today's file or extends it, so the yyyyMMdd name gives one
            ' file per calendar day.
            Using sw As New StreamWriter("WorkLog_" + Now.ToString("yyyyMMdd") + ".txt", True)
                sw.WriteLine("[" + Now.ToString + "]" + strFormName + vbTab + fnGetJobLogDivText(JobDiv) + vbTab + strWorkLog)
            End Using
        Catch ex As Exception
            ' A write failure is reported, not rethrown, so logging never interrupts the caller.
            fnErrorReport("fnWorkingLog", ex)
        End Try
    End Sub
#End Region
#Region "메세지 표기"

#Region "메세지 박스 표기를 위한 함수"
    Public Function fnMessageBox(ByVal MsgType As MessageType) As Boolean
        Return fnMessageBox(MsgType, "")
    End Function

    ''' <summary>
    ''' Both overloads end here and always add the fixed program name as DF's third argument.
    ''' </summary>
    Public Function fnMessageBox(ByVal MsgType As MessageType, ByVal strAddMessage As String) As Boolean
        Return DF.fnMessageBox(MsgType, strAddMessage, "BackPro")

    End Function
#End Region
#End Region
#Region "에러 출력"


#Region "Error발생시 메시지 출력 함수"
    ''' <summary>
    ''' Each shorter overload fills missing parts with empty strings and ends in the four-string
    ''' form, which passes the exception as message and stack trace and always sends True to DF.
    ''' </summary>
    Public Sub fnErrorReport(ByVal ex As System.Exception)
        fnErrorReport("", ex)

    End Sub

    Public Sub fnErrorReport(ByVal strSender As String, ByVal ex As System.Exception)
        fnErrorReport(strSender, ex, "")

    End Sub

    Public Sub fnErrorReport(ByVal strSender As String, ByVal ex As System.Exception, ByVal strEtcMemo As String)
        fnErrorReport(strSender, ex.Message, ex.StackTrace, strEtcMemo)

    End Sub

    Public Sub fnErrorReport(ByVal strSender As String, ByVal strExMessage As String, _
                                  ByVal strExTrace As String, ByVal strEtcMemo As String)
        Call DF.fnErrorReport(True, strSender, strExMessage, strExTrace, strEtcMemo)

    End Sub
#End Region


#End Region
#Region "XML Setting"
    Public Function fnGetXml() As String
        Dim strXmlFile As String = ""
        Dim strDirectory As String = Application.StartupPath & "\FlieListData\"

        Try
            ' If creation fails the error is only reported and execution continues, so the file
            ' check and creation below may fail as well.
            If Not Directory.Exists(strDirectory) Then Directory.CreateDirectory(strDirectory)

        Catch ex As Exception
            fnErrorReport("MdCommonFunction::fnSetXml", ex)
        End Try

        ' The resulting path is the startup folder plus FlieListData\BackSchedule.dt.
        strXmlFile = strDirectory + "BackSchedule"
        strXmlFile = strXmlFile + ".dt"

        ' Only a missing file is created; an existing one is returned unchanged, whatever it
        ' holds.
        If Not File.Exists(strXmlFile) Then fnCreateXmlFile_Schedule(strXmlFile)

        Return strXmlFile
    End Function

    Private Sub fnCreateXmlFile_Schedule(ByVal strXmlFileName As String)
        Try
            Dim dt As New DataTable("TB_BackSchedule")
            With dt.Columns
                .Add("SourceFolder", GetType(String))
                .Add("TargetFolder", GetType(String))
                .Add("Status", GetType(String))
                .Add("RunWeek", GetType(String))
                .Add("RunTime", GetType(String))
                .Add("RunAT", GetType(String))
                .Add("LastRunDate", GetType(Date))
                .Add("NoBackup", GetType(String))
                .Add("RealTime", GetType(String))
                .Add("FastBackup", GetType(Boolean))
            End With
            ' Only the schema of the empty table is written, no rows, so the file defines the ten
            ' columns for later loading.
            dt.WriteXmlSchema(strXmlFileName)
        Catch ex As Exception
            fnErrorReport("MdCommonFunction::lfnCreateXmlFile_Schedule", ex)
        End Try
    End Sub

#End Region

End Module
