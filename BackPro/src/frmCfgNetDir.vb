''' <summary>
''' Dialog that edits the network-drive settings held in My.Settings and maps the drive. Load copies
''' the stored values into the text boxes and remembers the current drive letter. OK checks that the
''' two password boxes match and drops the remembered mapping. It then cleans up the inputs and
''' either confirms a disconnect when no letter is given or maps the share and reacts to the result
''' code. The dialog closes with OK only on a confirmed disconnect or a successful mapping.
''' </summary>
Public Class frmCfgNetDir

    ''' <summary>
    ''' Holds the drive letter mapped when the dialog opened, so OK can drop that mapping before
    ''' connecting again. Once dropped it is empty.
    ''' </summary>
    Private strDir As String = ""
    Private Sub frmCfgNetDir_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Kept apart from txtAlpha so OK can drop the old mapping even if the user types a new
        ' letter.
        strDir = My.Settings.SET_Net_Alpha
        txtIP.Text = My.Settings.SET_Net_IP
        txtAlpha.Text = My.Settings.SET_Net_Alpha
        txtHome.Text = My.Settings.SET_Net_Home
        txtUserID.Text = My.Settings.SET_Net_ID
        txtPass.Text = My.Settings.SET_Net_PWD
        ' Both password boxes start equal, so OK passes the check unless the user edits one.
        txtPass2.Text = My.Settings.SET_Net_PWD
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' A mismatch stops here, before any mapping is dropped or any setting changed.
        If Not txtPass.Text = txtPass2.Text Then

            If VARS_CONFIG.VAR_KOREA_TF Then
                fnMessageBox(MessageType.MsgEtcExclamation, "비밀번호를 확인하세요.")
            Else
                fnMessageBox(MessageType.MsgEtcExclamation, "Check Password.")
            End If
            txtPass.Focus()
            Exit Sub
        End If
        If strDir.Length > 0 Then
            ' A failed disconnect is ignored, and strDir is cleared either way, so a later OK in
            ' the same session never disconnects again.
            Try
                fnConnectNetDirDis(strDir)
            Catch ex As Exception

            End Try
            strDir = ""
        End If
        With My.Settings
            Try

                ' Settings are changed in memory before connecting, but only the Save on result
                ' "A" persists them. Example: IP "\\srv", letter "Z:" and home "data\" become
                ' "srv", "Z" and "data".
                .SET_Net_IP = txtIP.Text.Replace("\", "")
                .SET_Net_Alpha = txtAlpha.Text.Replace(":", "")
                .SET_Net_Home = txtHome.Text.TrimEnd("\"c)
                .SET_Net_ID = txtUserID.Text
                .SET_Net_PWD = txtPass.Text
                ' An empty letter means disconnect; the old mapping is already gone by now,
                ' whether or not the user confirms.
                If txtAlpha.Text.Length = 0 Then
                    If VARS_CONFIG.VAR_KOREA_TF Then
                        If fnMessageBox(MessageType.MsgEtcExclamation, "연결을 제제거 하시겠습니까?") Then
                            Me.DialogResult = DialogResult.OK
                        End If
                    Else
                        If fnMessageBox(MessageType.MsgEtcExclamation, "Disconect ?") Then
                            Me.DialogResult = DialogResult.OK
                        End If
                    End If

                Else
                    ' Example: letter Z, IP srv and home data give drive "Z:" and path "srv\data".
                    Dim strResult As String = fnConnectNetDir(.SET_Net_Alpha & ":", .SET_Net_IP & "\" & .SET_Net_Home, .SET_Net_ID, .SET_Net_PWD)

                    ' Any result other than "A" shows a message, focuses the field to fix and
                    ' leaves the dialog open.
                    Select Case strResult
                        Case Is = "A"

                            fnMessageBox(MessageType.MsgCompliteInsert)
                            .Save()
                            Me.DialogResult = DialogResult.OK


                        Case Is = "B"
                            If VARS_CONFIG.VAR_KOREA_TF Then
                                fnMessageBox(MessageType.MsgEtcExclamation, "이미사용중인 문자입니다.")
                            Else
                                fnMessageBox(MessageType.MsgEtcExclamation, "The drive letter is already in use.")
                            End If
                            txtAlpha.Focus()
                            Exit Sub
                        Case Is = "D"
                            If VARS_CONFIG.VAR_KOREA_TF Then
                                fnMessageBox(MessageType.MsgEtcExclamation, "계정정보를 확인하세요.")
                            Else
                                fnMessageBox(MessageType.MsgEtcExclamation, "Check ID or Password.")
                            End If
                            txtUserID.Focus()
                            Exit Sub

                        Case Is = "F"
                            If VARS_CONFIG.VAR_KOREA_TF Then
                                fnMessageBox(MessageType.MsgEtcExclamation, "아이피 또는 디렉토리를 확인하세요.")
                            Else
                                fnMessageBox(MessageType.MsgEtcExclamation, "Check IP or Home Directory.")
                            End If
                            txtIP.Focus()
                            Exit Sub
                        Case Else
                            If VARS_CONFIG.VAR_KOREA_TF Then
                                fnMessageBox(MessageType.MsgEtcExclamation, "설정을 확인하세요.")
                            Else
                                fnMessageBox(MessageType.MsgEtcExclamation, "Check Connection Info.")
                            End If
                            txtIP.Focus()
                            Exit Sub
                    End Select
                End If
            Catch ex As Exception
                ' Errors are reported and the dialog stays open without a DialogResult.
                fnErrorReport(Me.Text, ex)
            Finally

            End Try

        End With
    End Sub
End Class
