' Stand-in for the maker's shared library DF, which cannot be had. It holds only the members that
' BackPro calls, each doing its work plainly. The network drive part maps nothing: there is no
' Windows networking here, so it answers from its input (see fnConnectNetDir).

Public Enum MessageType
    MsgEtcExclamation
    MsgCompliteInsert
    MsgQuestionDelete
    MsgCompliteDelete
    MsgClose
End Enum

Public Enum ValidListItem
    SelectedItemsCount
End Enum

Public Module DF_COMMON
    ''' <summary>Drive letters connected in this run, without their colon.</summary>
    Private arlNetDir As New ArrayList

    Private Function fnKoreaTF() As Boolean
        Return Application.CurrentCulture.Name = "ko-KR"
    End Function

    ''' <summary>
    ''' Shows the message for the type followed by strAddMessage. True when the answer is Yes or OK.
    ''' </summary>
    Public Function fnMessageBox(ByVal MsgType As MessageType, ByVal strAddMessage As String, ByVal strTitle As String) As Boolean
        Dim strMessage As String = ""
        Dim mbButtons As MessageBoxButtons = MessageBoxButtons.OK
        Dim mbIcon As MessageBoxIcon = MessageBoxIcon.Information
        Select Case MsgType
            Case MessageType.MsgEtcExclamation
                mbButtons = MessageBoxButtons.OKCancel
                mbIcon = MessageBoxIcon.Exclamation
            Case MessageType.MsgCompliteInsert
                strMessage = IIf(fnKoreaTF(), "저장되었습니다.", "Saved.")
            Case MessageType.MsgCompliteDelete
                strMessage = IIf(fnKoreaTF(), "삭제되었습니다.", "Deleted.")
            Case MessageType.MsgQuestionDelete
                strMessage = IIf(fnKoreaTF(), "삭제하시겠습니까?", "Delete ?")
                mbButtons = MessageBoxButtons.YesNo
                mbIcon = MessageBoxIcon.Question
            Case MessageType.MsgClose
                strMessage = IIf(fnKoreaTF(), "프로그램을 종료하시겠습니까?", "Exit the program ?")
                mbButtons = MessageBoxButtons.YesNo
                mbIcon = MessageBoxIcon.Question
        End Select
        If strAddMessage.Length > 0 Then
            If strMessage.Length > 0 Then strMessage &= vbCrLf
            strMessage &= strAddMessage
        End If
        Select Case MessageBox.Show(strMessage, strTitle, mbButtons, mbIcon)
            Case DialogResult.OK, DialogResult.Yes
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' With blnFileTF True, appends the error line to the day's error file.
    ''' </summary>
    Public Sub fnErrorReport(ByVal blnFileTF As Boolean, ByVal strSender As String, ByVal strExMessage As String, ByVal strExTrace As String, ByVal strEtcMemo As String)
        If blnFileTF = False Then Exit Sub
        Try
            Using sw As New StreamWriter("Error_" + Now.ToString("yyyyMMdd") + ".txt", True)
                sw.WriteLine("[" + Now.ToString + "]" + strSender + vbTab + strExMessage + vbTab + strExTrace + vbTab + strEtcMemo)
            End Using
        Catch ex As Exception
        End Try
    End Sub

    Public Function fnGetDate(ByVal strDate As String) As Date
        Return Date.ParseExact(strDate, "yyyyMMdd", Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Thousands separators; with blnDecimal up to intDigits decimals (all of them with blnFixed).
    ''' </summary>
    Public Function fnFormatComma(ByVal objValue As Object, ByVal intDigits As Integer, ByVal blnDecimal As Boolean, ByVal blnFixed As Boolean) As String
        Dim strFormat As String = "#,##0"
        If blnDecimal And intDigits > 0 Then strFormat &= "." & New String(IIf(blnFixed, "0"c, "#"c), intDigits)
        Return CDec(objValue).ToString(strFormat)
    End Function

    ''' <summary>
    ''' With blnUpdateTF True, starts AUpdater.exe from the program's folder and returns "1" so that
    ''' the program ends. With False (just started again by the updater) returns "100".
    ''' </summary>
    Public Function fnInitProgramUpdate(ByVal strCode As String, ByVal strProductName As String, ByVal blnUpdateTF As Boolean) As String
        If blnUpdateTF = False Then Return "100"
        Try
            Process.Start(Path.Combine(Application.StartupPath, "AUpdater.exe"), strCode & " " & strProductName & ".exe")
            Return "1"
        Catch ex As Exception
            fnErrorReport(True, "fnInitProgramUpdate", ex.Message, ex.StackTrace, strCode)
            Return "-1"
        End Try
    End Function

    ''' <summary>
    ''' Maps nothing. "B" when the letter is connected in this run, "F" when the address or the home
    ''' folder is empty, "D" when the user ID is empty, otherwise records the letter and gives "A".
    ''' </summary>
    Public Function fnConnectNetDir(ByVal strLetter As String, ByVal strPath As String, ByVal strID As String, ByVal strPWD As String) As String
        Dim strKey As String = strLetter.TrimEnd(":"c).ToUpper
        If arlNetDir.Contains(strKey) Then Return "B"
        If strPath.StartsWith("\") Or strPath.EndsWith("\") Then Return "F"
        If strID.Length = 0 Then Return "D"
        arlNetDir.Add(strKey)
        Return "A"
    End Function

    Public Sub fnConnectNetDirDis(ByVal strLetter As String)
        arlNetDir.Remove(strLetter.TrimEnd(":"c).ToUpper)
    End Sub

    Public Sub fnViewWebPage(ByVal strURL As String)
        Try
            Process.Start(strURL)
        Catch ex As Exception
            fnErrorReport(True, "fnViewWebPage", ex.Message, ex.StackTrace, strURL)
        End Try
    End Sub
End Module

Public Module DF_FILE_INFO
    Public Function fnFileLastWriteTime(ByVal strPath As String) As Date
        Return File.GetLastWriteTime(strPath)
    End Function
End Module
