<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCfgSelectFolder
    Inherits System.Windows.Forms.Form

    'Form은 Dispose를 재정의하여 구성 요소 목록을 정리합니다.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows Form 디자이너에 필요합니다.
    Private components As System.ComponentModel.IContainer

    '참고: 다음 프로시저는 Windows Form 디자이너에 필요합니다.
    '수정하려면 Windows Form 디자이너를 사용하십시오.  
    '코드 편집기를 사용하여 수정하지 마십시오.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCfgSelectFolder))
        Me.VistaPanel1 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtSource = New System.Windows.Forms.TextBox()
        Me.btnSource = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtTarget = New System.Windows.Forms.TextBox()
        Me.btnTarget = New System.Windows.Forms.Button()
        Me.btnNetDir = New System.Windows.Forms.Button()
        Me.chkStatus = New System.Windows.Forms.CheckBox()
        Me.rdoStart = New System.Windows.Forms.RadioButton()
        Me.rdoTime = New System.Windows.Forms.RadioButton()
        Me.chkMon = New System.Windows.Forms.CheckBox()
        Me.chkTue = New System.Windows.Forms.CheckBox()
        Me.chkWed = New System.Windows.Forms.CheckBox()
        Me.chkThu = New System.Windows.Forms.CheckBox()
        Me.chkFri = New System.Windows.Forms.CheckBox()
        Me.chkSat = New System.Windows.Forms.CheckBox()
        Me.chkSun = New System.Windows.Forms.CheckBox()
        Me.dtpRunTime = New System.Windows.Forms.DateTimePicker()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtNoBackup = New System.Windows.Forms.TextBox()
        Me.chkRealTime = New System.Windows.Forms.CheckBox()
        Me.chkFastBackup = New System.Windows.Forms.CheckBox()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.VistaPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'VistaPanel1
        '
        resources.ApplyResources(Me.VistaPanel1, "VistaPanel1")
        Me.VistaPanel1.BackColor = System.Drawing.Color.White
        Me.VistaPanel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.VistaPanel1.Controls.Add(Me.Label1)
        Me.VistaPanel1.Controls.Add(Me.txtSource)
        Me.VistaPanel1.Controls.Add(Me.btnSource)
        Me.VistaPanel1.Controls.Add(Me.Label2)
        Me.VistaPanel1.Controls.Add(Me.txtTarget)
        Me.VistaPanel1.Controls.Add(Me.btnTarget)
        Me.VistaPanel1.Controls.Add(Me.btnNetDir)
        Me.VistaPanel1.Controls.Add(Me.chkStatus)
        Me.VistaPanel1.Controls.Add(Me.rdoStart)
        Me.VistaPanel1.Controls.Add(Me.rdoTime)
        Me.VistaPanel1.Controls.Add(Me.chkMon)
        Me.VistaPanel1.Controls.Add(Me.chkTue)
        Me.VistaPanel1.Controls.Add(Me.chkWed)
        Me.VistaPanel1.Controls.Add(Me.chkThu)
        Me.VistaPanel1.Controls.Add(Me.chkFri)
        Me.VistaPanel1.Controls.Add(Me.chkSat)
        Me.VistaPanel1.Controls.Add(Me.chkSun)
        Me.VistaPanel1.Controls.Add(Me.dtpRunTime)
        Me.VistaPanel1.Controls.Add(Me.Label3)
        Me.VistaPanel1.Controls.Add(Me.txtNoBackup)
        Me.VistaPanel1.Controls.Add(Me.chkRealTime)
        Me.VistaPanel1.Controls.Add(Me.chkFastBackup)
        Me.VistaPanel1.Name = "VistaPanel1"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label1.Name = "Label1"
        '
        'txtSource
        '
        resources.ApplyResources(Me.txtSource, "txtSource")
        Me.txtSource.Name = "txtSource"
        '
        'btnSource
        '
        resources.ApplyResources(Me.btnSource, "btnSource")
        Me.btnSource.Name = "btnSource"
        Me.btnSource.UseVisualStyleBackColor = True
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label2.Name = "Label2"
        '
        'txtTarget
        '
        resources.ApplyResources(Me.txtTarget, "txtTarget")
        Me.txtTarget.Name = "txtTarget"
        '
        'btnTarget
        '
        resources.ApplyResources(Me.btnTarget, "btnTarget")
        Me.btnTarget.Name = "btnTarget"
        Me.btnTarget.UseVisualStyleBackColor = True
        '
        'btnNetDir
        '
        resources.ApplyResources(Me.btnNetDir, "btnNetDir")
        Me.btnNetDir.Name = "btnNetDir"
        Me.btnNetDir.UseVisualStyleBackColor = True
        '
        'chkStatus
        '
        resources.ApplyResources(Me.chkStatus, "chkStatus")
        Me.chkStatus.BackColor = System.Drawing.Color.Transparent
        Me.chkStatus.Name = "chkStatus"
        '
        'rdoStart
        '
        resources.ApplyResources(Me.rdoStart, "rdoStart")
        Me.rdoStart.BackColor = System.Drawing.Color.Transparent
        Me.rdoStart.Name = "rdoStart"
        '
        'rdoTime
        '
        resources.ApplyResources(Me.rdoTime, "rdoTime")
        Me.rdoTime.BackColor = System.Drawing.Color.Transparent
        Me.rdoTime.Name = "rdoTime"
        '
        'chkMon
        '
        resources.ApplyResources(Me.chkMon, "chkMon")
        Me.chkMon.BackColor = System.Drawing.Color.Transparent
        Me.chkMon.Name = "chkMon"
        '
        'chkTue
        '
        resources.ApplyResources(Me.chkTue, "chkTue")
        Me.chkTue.BackColor = System.Drawing.Color.Transparent
        Me.chkTue.Name = "chkTue"
        '
        'chkWed
        '
        resources.ApplyResources(Me.chkWed, "chkWed")
        Me.chkWed.BackColor = System.Drawing.Color.Transparent
        Me.chkWed.Name = "chkWed"
        '
        'chkThu
        '
        resources.ApplyResources(Me.chkThu, "chkThu")
        Me.chkThu.BackColor = System.Drawing.Color.Transparent
        Me.chkThu.Name = "chkThu"
        '
        'chkFri
        '
        resources.ApplyResources(Me.chkFri, "chkFri")
        Me.chkFri.BackColor = System.Drawing.Color.Transparent
        Me.chkFri.Name = "chkFri"
        '
        'chkSat
        '
        resources.ApplyResources(Me.chkSat, "chkSat")
        Me.chkSat.BackColor = System.Drawing.Color.Transparent
        Me.chkSat.Name = "chkSat"
        '
        'chkSun
        '
        resources.ApplyResources(Me.chkSun, "chkSun")
        Me.chkSun.BackColor = System.Drawing.Color.Transparent
        Me.chkSun.Name = "chkSun"
        '
        'dtpRunTime
        '
        resources.ApplyResources(Me.dtpRunTime, "dtpRunTime")
        Me.dtpRunTime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpRunTime.ShowUpDown = True
        Me.dtpRunTime.Name = "dtpRunTime"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label3.Name = "Label3"
        '
        'txtNoBackup
        '
        resources.ApplyResources(Me.txtNoBackup, "txtNoBackup")
        Me.txtNoBackup.Name = "txtNoBackup"
        '
        'chkRealTime
        '
        resources.ApplyResources(Me.chkRealTime, "chkRealTime")
        Me.chkRealTime.BackColor = System.Drawing.Color.Transparent
        Me.chkRealTime.Name = "chkRealTime"
        '
        'chkFastBackup
        '
        resources.ApplyResources(Me.chkFastBackup, "chkFastBackup")
        Me.chkFastBackup.BackColor = System.Drawing.Color.Transparent
        Me.chkFastBackup.Name = "chkFastBackup"
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.btnOK.Name = "btnOK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'frmCfgSelectFolder
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.VistaPanel1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCfgSelectFolder"
        Me.VistaPanel1.ResumeLayout(False)
        Me.VistaPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents VistaPanel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtSource As System.Windows.Forms.TextBox
    Public WithEvents btnSource As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtTarget As System.Windows.Forms.TextBox
    Public WithEvents btnTarget As System.Windows.Forms.Button
    Public WithEvents btnNetDir As System.Windows.Forms.Button
    Friend WithEvents chkStatus As System.Windows.Forms.CheckBox
    Friend WithEvents rdoStart As System.Windows.Forms.RadioButton
    Friend WithEvents rdoTime As System.Windows.Forms.RadioButton
    Friend WithEvents chkMon As System.Windows.Forms.CheckBox
    Friend WithEvents chkTue As System.Windows.Forms.CheckBox
    Friend WithEvents chkWed As System.Windows.Forms.CheckBox
    Friend WithEvents chkThu As System.Windows.Forms.CheckBox
    Friend WithEvents chkFri As System.Windows.Forms.CheckBox
    Friend WithEvents chkSat As System.Windows.Forms.CheckBox
    Friend WithEvents chkSun As System.Windows.Forms.CheckBox
    Friend WithEvents dtpRunTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtNoBackup As System.Windows.Forms.TextBox
    Friend WithEvents chkRealTime As System.Windows.Forms.CheckBox
    Friend WithEvents chkFastBackup As System.Windows.Forms.CheckBox
    Public WithEvents btnCancel As System.Windows.Forms.Button
    Public WithEvents btnOK As System.Windows.Forms.Button
End Class
