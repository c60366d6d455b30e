<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.btnDirectRun = New System.Windows.Forms.Button()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.lblStatus1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblTime = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblFile = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblVer = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnItemAdd = New System.Windows.Forms.Button()
        Me.btnItemDel = New System.Windows.Forms.Button()
        Me.btnItemModify = New System.Windows.Forms.Button()
        Me.btnShowLog = New System.Windows.Forms.Button()
        Me.chkAutoShutdown = New System.Windows.Forms.CheckBox()
        Me.chkAutoStart = New System.Windows.Forms.CheckBox()
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.lblRe = New System.Windows.Forms.Label()
        Me.WebBrowser1 = New System.Windows.Forms.WebBrowser()
        Me.pnlMain = New System.Windows.Forms.Panel()
        Me.pnlRight = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.VistaPanel4 = New System.Windows.Forms.Panel()
        Me.imgList2_18 = New System.Windows.Forms.ImageList(Me.components)
        Me.pnlRightTop = New System.Windows.Forms.Panel()
        Me.btnLast = New System.Windows.Forms.Button()
        Me.txtLog = New System.Windows.Forms.TextBox()
        Me.btnLogNext = New System.Windows.Forms.Button()
        Me.btnLogPre = New System.Windows.Forms.Button()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.Splitter2 = New System.Windows.Forms.Splitter()
        Me.pnlLeft = New System.Windows.Forms.Panel()
        Me.pnlLeftTop = New System.Windows.Forms.Panel()
        Me.lblCount = New System.Windows.Forms.Label()
        Me.btnInfo = New System.Windows.Forms.Button()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.btnShow = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.TimerProgress = New System.Windows.Forms.Timer(Me.components)
        Me.lvLog = New BackPro.VistaList()
        Me.ColumnHeader15 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader16 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lvPath = New BackPro.VistaList()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader10 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.StatusStrip1.SuspendLayout
        Me.pnlTop.SuspendLayout
        Me.pnlMain.SuspendLayout
        Me.pnlRight.SuspendLayout
        Me.Panel1.SuspendLayout
        Me.VistaPanel4.SuspendLayout
        Me.pnlRightTop.SuspendLayout
        Me.pnlLeft.SuspendLayout
        Me.pnlLeftTop.SuspendLayout
        Me.ContextMenuStrip1.SuspendLayout
        Me.SuspendLayout
        '
        'btnDirectRun
        '
        resources.ApplyResources(Me.btnDirectRun, "btnDirectRun")
        Me.btnDirectRun.Name = "btnDirectRun"
        Me.ToolTip1.SetToolTip(Me.btnDirectRun, resources.GetString("btnDirectRun.ToolTip"))
        Me.btnDirectRun.UseVisualStyleBackColor = true
        '
        'StatusStrip1
        '
        resources.ApplyResources(Me.StatusStrip1, "StatusStrip1")
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblStatus1, Me.lblTime, Me.lblFile, Me.lblVer})
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.ToolTip1.SetToolTip(Me.StatusStrip1, resources.GetString("StatusStrip1.ToolTip"))
        '
        'lblStatus1
        '
        resources.ApplyResources(Me.lblStatus1, "lblStatus1")
        Me.lblStatus1.BackColor = System.Drawing.SystemColors.Control
        Me.lblStatus1.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.lblStatus1.BorderStyle = System.Windows.Forms.Border3DStyle.Etched
        Me.lblStatus1.Name = "lblStatus1"
        '
        'lblTime
        '
        resources.ApplyResources(Me.lblTime, "lblTime")
        Me.lblTime.BackColor = System.Drawing.SystemColors.Control
        Me.lblTime.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.lblTime.BorderStyle = System.Windows.Forms.Border3DStyle.Etched
        Me.lblTime.Name = "lblTime"
        '
        'lblFile
        '
        resources.ApplyResources(Me.lblFile, "lblFile")
        Me.lblFile.BackColor = System.Drawing.SystemColors.Control
        Me.lblFile.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.lblFile.BorderStyle = System.Windows.Forms.Border3DStyle.Etched
        Me.lblFile.Name = "lblFile"
        Me.lblFile.Spring = true
        '
        'lblVer
        '
        resources.ApplyResources(Me.lblVer, "lblVer")
        Me.lblVer.BackColor = System.Drawing.SystemColors.Control
        Me.lblVer.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.lblVer.BorderStyle = System.Windows.Forms.Border3DStyle.Etched
        Me.lblVer.Name = "lblVer"
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        Me.Timer1.Enabled = true
        '
        'BackgroundWorker1
        '
        Me.BackgroundWorker1.WorkerReportsProgress = true
        Me.BackgroundWorker1.WorkerSupportsCancellation = true
        '
        'btnItemAdd
        '
        resources.ApplyResources(Me.btnItemAdd, "btnItemAdd")
        Me.btnItemAdd.Name = "btnItemAdd"
        Me.ToolTip1.SetToolTip(Me.btnItemAdd, resources.GetString("btnItemAdd.ToolTip"))
        Me.btnItemAdd.UseVisualStyleBackColor = true
        '
        'btnItemDel
        '
        resources.ApplyResources(Me.btnItemDel, "btnItemDel")
        Me.btnItemDel.Name = "btnItemDel"
        Me.ToolTip1.SetToolTip(Me.btnItemDel, resources.GetString("btnItemDel.ToolTip"))
        Me.btnItemDel.UseVisualStyleBackColor = true
        '
        'btnItemModify
        '
        resources.ApplyResources(Me.btnItemModify, "btnItemModify")
        Me.btnItemModify.Name = "btnItemModify"
        Me.ToolTip1.SetToolTip(Me.btnItemModify, resources.GetString("btnItemModify.ToolTip"))
        Me.btnItemModify.UseVisualStyleBackColor = true
        '
        'btnShowLog
        '
        resources.ApplyResources(Me.btnShowLog, "btnShowLog")
        Me.btnShowLog.Name = "btnShowLog"
        Me.ToolTip1.SetToolTip(Me.btnShowLog, resources.GetString("btnShowLog.ToolTip"))
        Me.btnShowLog.UseVisualStyleBackColor = true
        '
        'chkAutoShutdown
        '
        resources.ApplyResources(Me.chkAutoShutdown, "chkAutoShutdown")
        Me.chkAutoShutdown.BackColor = System.Drawing.Color.Transparent
        Me.chkAutoShutdown.Name = "chkAutoShutdown"
        Me.ToolTip1.SetToolTip(Me.chkAutoShutdown, resources.GetString("chkAutoShutdown.ToolTip"))
        Me.chkAutoShutdown.UseVisualStyleBackColor = false
        '
        'chkAutoStart
        '
        resources.ApplyResources(Me.chkAutoStart, "chkAutoStart")
        Me.chkAutoStart.BackColor = System.Drawing.Color.Transparent
        Me.chkAutoStart.Name = "chkAutoStart"
        Me.ToolTip1.SetToolTip(Me.chkAutoStart, resources.GetString("chkAutoStart.ToolTip"))
        Me.chkAutoStart.UseVisualStyleBackColor = false
        '
        'pnlTop
        '
        resources.ApplyResources(Me.pnlTop, "pnlTop")
        Me.pnlTop.BackColor = System.Drawing.Color.White
        Me.pnlTop.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlTop.Controls.Add(Me.lblRe)
        Me.pnlTop.Controls.Add(Me.WebBrowser1)
        Me.pnlTop.Controls.Add(Me.chkAutoStart)
        Me.pnlTop.Controls.Add(Me.chkAutoShutdown)
        Me.pnlTop.Controls.Add(Me.btnDirectRun)
        Me.pnlTop.Name = "pnlTop"
        Me.ToolTip1.SetToolTip(Me.pnlTop, resources.GetString("pnlTop.ToolTip"))
        '
        'lblRe
        '
        resources.ApplyResources(Me.lblRe, "lblRe")
        Me.lblRe.BackColor = System.Drawing.Color.Transparent
        Me.lblRe.Name = "lblRe"
        Me.ToolTip1.SetToolTip(Me.lblRe, resources.GetString("lblRe.ToolTip"))
        '
        'WebBrowser1
        '
        resources.ApplyResources(Me.WebBrowser1, "WebBrowser1")
        Me.WebBrowser1.AllowWebBrowserDrop = false
        Me.WebBrowser1.CausesValidation = false
        Me.WebBrowser1.Name = "WebBrowser1"
        Me.WebBrowser1.ScriptErrorsSuppressed = true
        Me.WebBrowser1.ScrollBarsEnabled = false
        Me.ToolTip1.SetToolTip(Me.WebBrowser1, resources.GetString("WebBrowser1.ToolTip"))
        Me.WebBrowser1.Url = New System.Uri("http://updates.example/ad/100pro.html", System.UriKind.Absolute)
        Me.WebBrowser1.WebBrowserShortcutsEnabled = false
        '
        'pnlMain
        '
        resources.ApplyResources(Me.pnlMain, "pnlMain")
        Me.pnlMain.Controls.Add(Me.pnlRight)
        Me.pnlMain.Controls.Add(Me.Splitter2)
        Me.pnlMain.Controls.Add(Me.pnlLeft)
        Me.pnlMain.Name = "pnlMain"
        Me.ToolTip1.SetToolTip(Me.pnlMain, resources.GetString("pnlMain.ToolTip"))
        '
        'pnlRight
        '
        resources.ApplyResources(Me.pnlRight, "pnlRight")
        Me.pnlRight.Controls.Add(Me.Panel1)
        Me.pnlRight.Controls.Add(Me.pnlRightTop)
        Me.pnlRight.Name = "pnlRight"
        Me.ToolTip1.SetToolTip(Me.pnlRight, resources.GetString("pnlRight.ToolTip"))
        '
        'Panel1
        '
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Controls.Add(Me.VistaPanel4)
        Me.Panel1.Name = "Panel1"
        Me.ToolTip1.SetToolTip(Me.Panel1, resources.GetString("Panel1.ToolTip"))
        '
        'VistaPanel4
        '
        resources.ApplyResources(Me.VistaPanel4, "VistaPanel4")
        Me.VistaPanel4.Controls.Add(Me.lvLog)
        Me.VistaPanel4.Name = "VistaPanel4"
        Me.ToolTip1.SetToolTip(Me.VistaPanel4, resources.GetString("VistaPanel4.ToolTip"))
        '
        'imgList2_18
        '
        Me.imgList2_18.ImageStream = CType(resources.GetObject("imgList2_18.ImageStream"),System.Windows.Forms.ImageListStreamer)
        Me.imgList2_18.TransparentColor = System.Drawing.Color.Transparent
        Me.imgList2_18.Images.SetKeyName(0, "Icon2_18_00.png")
        '
        'pnlRightTop
        '
        resources.ApplyResources(Me.pnlRightTop, "pnlRightTop")
        Me.pnlRightTop.BackColor = System.Drawing.Color.White
        Me.pnlRightTop.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlRightTop.Controls.Add(Me.btnLast)
        Me.pnlRightTop.Controls.Add(Me.txtLog)
        Me.pnlRightTop.Controls.Add(Me.btnLogNext)
        Me.pnlRightTop.Controls.Add(Me.btnLogPre)
        Me.pnlRightTop.Controls.Add(Me.btnShowLog)
        Me.pnlRightTop.Controls.Add(Me.ProgressBar1)
        Me.pnlRightTop.Name = "pnlRightTop"
        Me.ToolTip1.SetToolTip(Me.pnlRightTop, resources.GetString("pnlRightTop.ToolTip"))
        '
        'btnLast
        '
        resources.ApplyResources(Me.btnLast, "btnLast")
        Me.btnLast.Name = "btnLast"
        Me.ToolTip1.SetToolTip(Me.btnLast, resources.GetString("btnLast.ToolTip"))
        Me.btnLast.UseVisualStyleBackColor = true
        '
        'txtLog
        '
        resources.ApplyResources(Me.txtLog, "txtLog")
        Me.txtLog.ForeColor = System.Drawing.Color.Black
        Me.txtLog.Name = "txtLog"
        Me.txtLog.ReadOnly = true
        Me.ToolTip1.SetToolTip(Me.txtLog, resources.GetString("txtLog.ToolTip"))
        '
        'btnLogNext
        '
        resources.ApplyResources(Me.btnLogNext, "btnLogNext")
        Me.btnLogNext.Name = "btnLogNext"
        Me.ToolTip1.SetToolTip(Me.btnLogNext, resources.GetString("btnLogNext.ToolTip"))
        Me.btnLogNext.UseVisualStyleBackColor = true
        '
        'btnLogPre
        '
        resources.ApplyResources(Me.btnLogPre, "btnLogPre")
        Me.btnLogPre.Name = "btnLogPre"
        Me.ToolTip1.SetToolTip(Me.btnLogPre, resources.GetString("btnLogPre.ToolTip"))
        Me.btnLogPre.UseVisualStyleBackColor = true
        '
        'ProgressBar1
        '
        resources.ApplyResources(Me.ProgressBar1, "ProgressBar1")
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ToolTip1.SetToolTip(Me.ProgressBar1, resources.GetString("ProgressBar1.ToolTip"))
        '
        'Splitter2
        '
        resources.ApplyResources(Me.Splitter2, "Splitter2")
        Me.Splitter2.Name = "Splitter2"
        Me.Splitter2.TabStop = false
        Me.ToolTip1.SetToolTip(Me.Splitter2, resources.GetString("Splitter2.ToolTip"))
        '
        'pnlLeft
        '
        resources.ApplyResources(Me.pnlLeft, "pnlLeft")
        Me.pnlLeft.Controls.Add(Me.pnlLeftTop)
        Me.pnlLeft.Controls.Add(Me.lvPath)
        Me.pnlLeft.Name = "pnlLeft"
        Me.ToolTip1.SetToolTip(Me.pnlLeft, resources.GetString("pnlLeft.ToolTip"))
        '
        'pnlLeftTop
        '
        resources.ApplyResources(Me.pnlLeftTop, "pnlLeftTop")
        Me.pnlLeftTop.BackColor = System.Drawing.Color.White
        Me.pnlLeftTop.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlLeftTop.Controls.Add(Me.lblCount)
        Me.pnlLeftTop.Controls.Add(Me.btnItemAdd)
        Me.pnlLeftTop.Controls.Add(Me.btnInfo)
        Me.pnlLeftTop.Controls.Add(Me.btnItemDel)
        Me.pnlLeftTop.Controls.Add(Me.btnItemModify)
        Me.pnlLeftTop.Name = "pnlLeftTop"
        Me.ToolTip1.SetToolTip(Me.pnlLeftTop, resources.GetString("pnlLeftTop.ToolTip"))
        '
        'lblCount
        '
        resources.ApplyResources(Me.lblCount, "lblCount")
        Me.lblCount.BackColor = System.Drawing.Color.Transparent
        Me.lblCount.ForeColor = System.Drawing.Color.SteelBlue
        Me.lblCount.Name = "lblCount"
        Me.ToolTip1.SetToolTip(Me.lblCount, resources.GetString("lblCount.ToolTip"))
        '
        'btnInfo
        '
        resources.ApplyResources(Me.btnInfo, "btnInfo")
        Me.btnInfo.Name = "btnInfo"
        Me.ToolTip1.SetToolTip(Me.btnInfo, resources.GetString("btnInfo.ToolTip"))
        Me.btnInfo.UseVisualStyleBackColor = true
        '
        'ContextMenuStrip1
        '
        resources.ApplyResources(Me.ContextMenuStrip1, "ContextMenuStrip1")
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnShow, Me.ToolStripMenuItem1, Me.btnExit})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ToolTip1.SetToolTip(Me.ContextMenuStrip1, resources.GetString("ContextMenuStrip1.ToolTip"))
        '
        'btnShow
        '
        resources.ApplyResources(Me.btnShow, "btnShow")
        Me.btnShow.Name = "btnShow"
        '
        'ToolStripMenuItem1
        '
        resources.ApplyResources(Me.ToolStripMenuItem1, "ToolStripMenuItem1")
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        '
        'btnExit
        '
        resources.ApplyResources(Me.btnExit, "btnExit")
        Me.btnExit.Name = "btnExit"
        '
        'NotifyIcon1
        '
        resources.ApplyResources(Me.NotifyIcon1, "NotifyIcon1")
        Me.NotifyIcon1.ContextMenuStrip = Me.ContextMenuStrip1
        '
        'TimerProgress
        '
        Me.TimerProgress.Interval = 500
        '
        'lvLog
        '
        resources.ApplyResources(Me.lvLog, "lvLog")
        Me.lvLog.AllowColumnReorder = true
        Me.lvLog.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader15, Me.ColumnHeader16, Me.ColumnHeader2, Me.ColumnHeader3})
        Me.lvLog.fnAutoSizeColumn = false
        Me.lvLog.fnAutoSort = true
        Me.lvLog.fnAutoSortEndUpdate = true
        Me.lvLog.fnCurrentIndex = -1
        Me.lvLog.fnCurrentListItemKey = ""
        Me.lvLog.fnSelectedIndex = -1
        Me.lvLog.fnSetColumnSizeSaveTF = true
        Me.lvLog.fnUseFilterTF = false
        Me.lvLog.fnUseFinderTF = false
        Me.lvLog.fnUseHideTF = false
        Me.lvLog.FullRowSelect = true
        Me.lvLog.GridLines = true
        Me.lvLog.HideSelection = false
        Me.lvLog.MultiSelect = false
        Me.lvLog.Name = "lvLog"
        Me.lvLog.SmallImageList = Me.imgList2_18
        Me.ToolTip1.SetToolTip(Me.lvLog, resources.GetString("lvLog.ToolTip"))
        Me.lvLog.UseCompatibleStateImageBehavior = false
        Me.lvLog.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader15
        '
        resources.ApplyResources(Me.ColumnHeader15, "ColumnHeader15")
        '
        'ColumnHeader16
        '
        resources.ApplyResources(Me.ColumnHeader16, "ColumnHeader16")
        '
        'ColumnHeader2
        '
        resources.ApplyResources(Me.ColumnHeader2, "ColumnHeader2")
        '
        'ColumnHeader3
        '
        resources.ApplyResources(Me.ColumnHeader3, "ColumnHeader3")
        '
        'lvPath
        '
        resources.ApplyResources(Me.lvPath, "lvPath")
        Me.lvPath.AllowColumnReorder = true
        Me.lvPath.CheckBoxes = true
        Me.lvPath.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader10, Me.ColumnHeader5, Me.ColumnHeader4})
        Me.lvPath.fnAutoSizeColumn = false
        Me.lvPath.fnAutoSort = true
        Me.lvPath.fnAutoSortEndUpdate = true
        Me.lvPath.fnCurrentIndex = -1
        Me.lvPath.fnCurrentListItemKey = ""
        Me.lvPath.fnSelectedIndex = -1
        Me.lvPath.fnSetColumnSizeSaveTF = true
        Me.lvPath.fnUseFilterTF = false
        Me.lvPath.fnUseFinderTF = false
        Me.lvPath.fnUseHideTF = false
        Me.lvPath.FullRowSelect = true
        Me.lvPath.GridLines = true
        Me.lvPath.HideSelection = false
        Me.lvPath.Name = "lvPath"
        Me.lvPath.SmallImageList = Me.imgList2_18
        Me.ToolTip1.SetToolTip(Me.lvPath, resources.GetString("lvPath.ToolTip"))
        Me.lvPath.UseCompatibleStateImageBehavior = false
        Me.lvPath.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        resources.ApplyResources(Me.ColumnHeader1, "ColumnHeader1")
        '
        'ColumnHeader10
        '
        resources.ApplyResources(Me.ColumnHeader10, "ColumnHeader10")
        '
        'ColumnHeader5
        '
        resources.ApplyResources(Me.ColumnHeader5, "ColumnHeader5")
        '
        'ColumnHeader4
        '
        resources.ApplyResources(Me.ColumnHeader4, "ColumnHeader4")
        '
        'Timer2
        '
        Me.Timer2.Interval = 1000
        '
        'frmMain
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.pnlMain)
        Me.Controls.Add(Me.pnlTop)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Name = "frmMain"
        Me.ToolTip1.SetToolTip(Me, resources.GetString("$this.ToolTip"))
        Me.StatusStrip1.ResumeLayout(false)
        Me.StatusStrip1.PerformLayout
        Me.pnlTop.ResumeLayout(false)
        Me.pnlMain.ResumeLayout(false)
        Me.pnlRight.ResumeLayout(false)
        Me.Panel1.ResumeLayout(false)
        Me.VistaPanel4.ResumeLayout(false)
        Me.pnlRightTop.ResumeLayout(false)
        Me.pnlRightTop.PerformLayout
        Me.pnlLeft.ResumeLayout(false)
        Me.pnlLeftTop.ResumeLayout(false)
        Me.ContextMenuStrip1.ResumeLayout(false)
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub
    Public WithEvents lvPath As VistaList
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Public WithEvents btnDirectRun As System.Windows.Forms.Button
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents lblStatus1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblTime As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ColumnHeader10 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents NotifyIcon1 As System.Windows.Forms.NotifyIcon
    Friend WithEvents lblFile As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents TimerProgress As System.Windows.Forms.Timer
    Friend WithEvents chkAutoStart As System.Windows.Forms.CheckBox
    Public WithEvents btnItemAdd As System.Windows.Forms.Button
    Public WithEvents btnItemDel As System.Windows.Forms.Button
    Public WithEvents btnItemModify As System.Windows.Forms.Button
    Public WithEvents imgList2_18 As System.Windows.Forms.ImageList
    Friend WithEvents chkAutoShutdown As System.Windows.Forms.CheckBox
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents pnlMain As System.Windows.Forms.Panel
    Friend WithEvents Splitter2 As System.Windows.Forms.Splitter
    Friend WithEvents pnlLeft As System.Windows.Forms.Panel
    Friend WithEvents pnlLeftTop As System.Windows.Forms.Panel
    Friend WithEvents pnlRight As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents VistaPanel4 As System.Windows.Forms.Panel
    Public WithEvents lvLog As VistaList
    Friend WithEvents ColumnHeader15 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader16 As System.Windows.Forms.ColumnHeader
    Friend WithEvents pnlRightTop As System.Windows.Forms.Panel
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Public WithEvents btnLogNext As System.Windows.Forms.Button
    Public WithEvents btnLogPre As System.Windows.Forms.Button
    Public WithEvents btnShowLog As System.Windows.Forms.Button
    Friend WithEvents txtLog As System.Windows.Forms.TextBox
    Friend WithEvents lblCount As System.Windows.Forms.Label
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents WebBrowser1 As System.Windows.Forms.WebBrowser
    Public WithEvents btnInfo As System.Windows.Forms.Button
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents lblRe As System.Windows.Forms.Label
    Friend WithEvents lblVer As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents btnShow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnExit As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents btnLast As System.Windows.Forms.Button
    Friend WithEvents Timer2 As System.Windows.Forms.Timer

End Class
