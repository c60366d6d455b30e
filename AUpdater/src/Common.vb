Option Explicit On
Imports System.IO
Module Common
    Public Sub fnErrorReport(ByVal ex As Exception)
        fnErrorReport("", ex)
    End Sub

    Public Sub fnErrorReport(ByVal strSender As String, ByVal ex As Exception)
        fnErrorReport(strSender, ex, "")
    End Sub

    Public Sub fnErrorReport(ByVal strSender As String, ByVal ex As Exception, ByVal strEtcMemo As String)
        fnErrorReport(strSender, ex.Message, ex.StackTrace, strEtcMemo)
    End Sub

    ''' <summary>
    ''' The shorter overloads all end here and fill in the missing text with empty strings. The path
    ''' is relative, so the daily log lands in the current working directory, and each call appends
    ''' one tab-separated line.
    ''' </summary>
    Public Sub fnErrorReport(ByVal strSender As String, ByVal strExMessage As String, ByVal strExTrace As String, ByVal strEtcMemo As String)
        Dim strErrorFile As String = "Error_" + Now.ToString("yyyyMMdd") + ".txt"

        Try
            Using sw As New System.IO.StreamWriter(strErrorFile, True)
                sw.WriteLine("[" + Now.ToString + "]" + strSender + vbTab + strExMessage + vbTab + strExTrace + vbTab + strEtcMemo)
                sw.Close()
            End Using
        Catch ex As Exception
        End Try
    End Sub

    Public Function FormatComma(ByVal Value As String) As String
        Return ReturnMoney(2, Value)
    End Function

    Public Function FormatInteger(ByVal Value As String) As String
        Return ReturnMoney(1, Value)
    End Function

    Public Function ReturnMoney(ByVal wkstyle As Integer, ByVal wkmoney As String) As String
        ' Any style other than 1 or 2 returns this empty string.
        ReturnMoney = ""
        Select Case wkstyle
            Case 1
                Try
                    ' Style 1 only removes commas; a null input throws and gives "0".
                    ReturnMoney = wkmoney.Replace(",", "")
                    If ReturnMoney.Length = 0 Then ReturnMoney = "0"
                Catch ex As Exception
                    ReturnMoney = "0"
                End Try
            Case 2
                Try
                    If Not IsNumeric(wkmoney) Then
                        ReturnMoney = "0"
                    ElseIf Trim(wkmoney) = "" Or wkmoney = "0" Then
                        ReturnMoney = "0"
                    Else
                        ' Commas are removed before Val, and "#,##0" groups thousands and rounds
                        ' away decimals, so "1234567.6" becomes "1,234,568".
                        ReturnMoney = Format(Val(wkmoney.Replace(",", "")), "#,##0").ToString
                    End If
                Catch ex As Exception
                    ReturnMoney = "0"
                End Try
        End Select
        Return ReturnMoney
    End Function
End Module
