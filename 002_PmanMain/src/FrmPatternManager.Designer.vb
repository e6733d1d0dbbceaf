<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmPatternManager
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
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

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmPatternManager))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.tsmFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmFile_Monitor = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmFile_Pgm = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmFile_Log = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmFile_End = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmTool = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmTool_Func = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmTool_Convert = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmHelp_Ver = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmLanguage = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmLanguage_J = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmLanguage_E = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmdFunction = New System.Windows.Forms.Button()
        Me.showTimer_P = New System.Windows.Forms.Timer(Me.components)
        Me.showTimer_L = New System.Windows.Forms.Timer(Me.components)
        Me.cmdLog = New System.Windows.Forms.Button()
        Me.cmdPgm = New System.Windows.Forms.Button()
        Me.cmdMonitor = New System.Windows.Forms.Button()
        Me.showTimer_PM = New System.Windows.Forms.Timer(Me.components)
        Me.usbTimer = New System.Windows.Forms.Timer(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmFile, Me.tsmTool, Me.tsmHelp, Me.tsmLanguage})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(344, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'tsmFile
        '
        Me.tsmFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmFile_Monitor, Me.tsmFile_Pgm, Me.tsmFile_Log, Me.tsmFile_End})
        Me.tsmFile.Name = "tsmFile"
        Me.tsmFile.Size = New System.Drawing.Size(66, 20)
        Me.tsmFile.Text = "ファイル(&F)"
        '
        'tsmFile_Monitor
        '
        Me.tsmFile_Monitor.Name = "tsmFile_Monitor"
        Me.tsmFile_Monitor.Size = New System.Drawing.Size(154, 22)
        Me.tsmFile_Monitor.Text = "モニター(&M)"
        '
        'tsmFile_Pgm
        '
        Me.tsmFile_Pgm.Name = "tsmFile_Pgm"
        Me.tsmFile_Pgm.Size = New System.Drawing.Size(154, 22)
        Me.tsmFile_Pgm.Text = "プログラム編集(&P)"
        '
        'tsmFile_Log
        '
        Me.tsmFile_Log.Name = "tsmFile_Log"
        Me.tsmFile_Log.Size = New System.Drawing.Size(154, 22)
        Me.tsmFile_Log.Text = "ログビューア(&L)"
        '
        'tsmFile_End
        '
        Me.tsmFile_End.Name = "tsmFile_End"
        Me.tsmFile_End.Size = New System.Drawing.Size(154, 22)
        Me.tsmFile_End.Text = "終了(&X)"
        '
        'tsmTool
        '
        Me.tsmTool.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmTool_Func, Me.tsmTool_Convert})
        Me.tsmTool.Name = "tsmTool"
        Me.tsmTool.Size = New System.Drawing.Size(61, 20)
        Me.tsmTool.Text = "ツール(&T)"
        '
        'tsmTool_Func
        '
        Me.tsmTool_Func.Name = "tsmTool_Func"
        Me.tsmTool_Func.Size = New System.Drawing.Size(226, 22)
        Me.tsmTool_Func.Text = "機能設定(&O)"
        '
        'tsmTool_Convert
        '
        Me.tsmTool_Convert.Name = "tsmTool_Convert"
        Me.tsmTool_Convert.Size = New System.Drawing.Size(226, 22)
        Me.tsmTool_Convert.Text = "プログラムパターンファイル変換(&C)"
        '
        'tsmHelp
        '
        Me.tsmHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmHelp_Ver})
        Me.tsmHelp.Name = "tsmHelp"
        Me.tsmHelp.Size = New System.Drawing.Size(62, 20)
        Me.tsmHelp.Text = "ヘルプ(&H)"
        '
        'tsmHelp_Ver
        '
        Me.tsmHelp_Ver.Name = "tsmHelp_Ver"
        Me.tsmHelp_Ver.Size = New System.Drawing.Size(155, 22)
        Me.tsmHelp_Ver.Text = "バージョン情報(&A)"
        '
        'tsmLanguage
        '
        Me.tsmLanguage.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmLanguage_J, Me.tsmLanguage_E})
        Me.tsmLanguage.Name = "tsmLanguage"
        Me.tsmLanguage.Size = New System.Drawing.Size(79, 20)
        Me.tsmLanguage.Text = "Language(&L)"
        '
        'tsmLanguage_J
        '
        Me.tsmLanguage_J.Name = "tsmLanguage_J"
        Me.tsmLanguage_J.Size = New System.Drawing.Size(134, 22)
        Me.tsmLanguage_J.Text = "Japanese(&J)"
        '
        'tsmLanguage_E
        '
        Me.tsmLanguage_E.Name = "tsmLanguage_E"
        Me.tsmLanguage_E.Size = New System.Drawing.Size(134, 22)
        Me.tsmLanguage_E.Text = "English(&E)"
        '
        'cmdFunction
        '
        Me.cmdFunction.Image = My.Resources.Resources.P_Setting
        Me.cmdFunction.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdFunction.Location = New System.Drawing.Point(248, 42)
        Me.cmdFunction.Name = "cmdFunction"
        Me.cmdFunction.Size = New System.Drawing.Size(66, 70)
        Me.cmdFunction.TabIndex = 4
        Me.cmdFunction.Text = "機能設定"
        Me.cmdFunction.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdFunction.UseVisualStyleBackColor = True
        '
        'showTimer_P
        '
        '
        'showTimer_L
        '
        '
        'cmdLog
        '
        Me.cmdLog.Image = My.Resources.Resources.P_Viewer
        Me.cmdLog.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdLog.Location = New System.Drawing.Point(176, 42)
        Me.cmdLog.Name = "cmdLog"
        Me.cmdLog.Size = New System.Drawing.Size(66, 70)
        Me.cmdLog.TabIndex = 3
        Me.cmdLog.Text = "ログ"
        Me.cmdLog.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdLog.UseVisualStyleBackColor = True
        '
        'cmdPgm
        '
        Me.cmdPgm.Image = My.Resources.Resources.P_Editor
        Me.cmdPgm.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdPgm.Location = New System.Drawing.Point(104, 42)
        Me.cmdPgm.Name = "cmdPgm"
        Me.cmdPgm.Size = New System.Drawing.Size(66, 70)
        Me.cmdPgm.TabIndex = 2
        Me.cmdPgm.Text = "エディタ"
        Me.cmdPgm.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdPgm.UseVisualStyleBackColor = True
        '
        'cmdMonitor
        '
        Me.cmdMonitor.Image = My.Resources.Resources.P_Monitor
        Me.cmdMonitor.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdMonitor.Location = New System.Drawing.Point(32, 42)
        Me.cmdMonitor.Name = "cmdMonitor"
        Me.cmdMonitor.Size = New System.Drawing.Size(66, 70)
        Me.cmdMonitor.TabIndex = 1
        Me.cmdMonitor.Text = "モニター"
        Me.cmdMonitor.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdMonitor.UseVisualStyleBackColor = True
        '
        'showTimer_PM
        '
        '
        'usbTimer
        '
        '
        'FrmPatternManager
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(344, 128)
        Me.Controls.Add(Me.cmdFunction)
        Me.Controls.Add(Me.cmdLog)
        Me.Controls.Add(Me.cmdPgm)
        Me.Controls.Add(Me.cmdMonitor)
        Me.Controls.Add(Me.MenuStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.Name = "FrmPatternManager"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "パターンマネージャーメイン"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents tsmFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmFile_Monitor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmFile_Pgm As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmFile_Log As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmFile_End As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmTool As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmTool_Func As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmHelp_Ver As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmdMonitor As System.Windows.Forms.Button
    Friend WithEvents cmdPgm As System.Windows.Forms.Button
    Friend WithEvents cmdLog As System.Windows.Forms.Button
    Friend WithEvents cmdFunction As System.Windows.Forms.Button
    Friend WithEvents showTimer_P As System.Windows.Forms.Timer
    Friend WithEvents tsmLanguage As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmLanguage_J As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmLanguage_E As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents showTimer_L As System.Windows.Forms.Timer
    Friend WithEvents tsmTool_Convert As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents showTimer_PM As System.Windows.Forms.Timer
    Friend WithEvents usbTimer As System.Windows.Forms.Timer
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip

End Class
