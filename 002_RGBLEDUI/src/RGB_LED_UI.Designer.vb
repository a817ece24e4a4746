<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RGB_LED_UI
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RGB_LED_UI))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.mnuPorts = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuOpenPort = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuClosePort = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuLog = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSetLimits = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuLowLimit = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHighLimit = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuMode = New System.Windows.Forms.ToolStripMenuItem
        Me.btnExe = New System.Windows.Forms.Button
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.lblMsg = New System.Windows.Forms.ToolStripStatusLabel
        Me.Label1 = New System.Windows.Forms.Label
        Me.cboCmd = New System.Windows.Forms.ComboBox
        Me.scrR = New System.Windows.Forms.HScrollBar
        Me.lblR = New System.Windows.Forms.Label
        Me.lblG = New System.Windows.Forms.Label
        Me.scrG = New System.Windows.Forms.HScrollBar
        Me.lblB = New System.Windows.Forms.Label
        Me.scrB = New System.Windows.Forms.HScrollBar
        Me.lblA = New System.Windows.Forms.Label
        Me.scrA = New System.Windows.Forms.HScrollBar
        Me.chkTie = New System.Windows.Forms.CheckBox
        Me.chkR = New System.Windows.Forms.CheckBox
        Me.chkG = New System.Windows.Forms.CheckBox
        Me.chkB = New System.Windows.Forms.CheckBox
        Me.chkA = New System.Windows.Forms.CheckBox
        Me.txtR = New System.Windows.Forms.TextBox
        Me.txtG = New System.Windows.Forms.TextBox
        Me.txtB = New System.Windows.Forms.TextBox
        Me.txtA = New System.Windows.Forms.TextBox
        Me.MenuStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPorts, Me.mnuOpenPort, Me.mnuClosePort, Me.mnuLog, Me.mnuSetLimits})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(340, 24)
        Me.MenuStrip1.TabIndex = 26
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'mnuPorts
        '
        Me.mnuPorts.Name = "mnuPorts"
        Me.mnuPorts.Size = New System.Drawing.Size(46, 20)
        Me.mnuPorts.Text = "Ports"
        '
        'mnuOpenPort
        '
        Me.mnuOpenPort.Enabled = False
        Me.mnuOpenPort.Name = "mnuOpenPort"
        Me.mnuOpenPort.Size = New System.Drawing.Size(48, 20)
        Me.mnuOpenPort.Text = "Open"
        '
        'mnuClosePort
        '
        Me.mnuClosePort.Enabled = False
        Me.mnuClosePort.Name = "mnuClosePort"
        Me.mnuClosePort.Size = New System.Drawing.Size(48, 20)
        Me.mnuClosePort.Text = "Close"
        '
        'mnuLog
        '
        Me.mnuLog.Enabled = False
        Me.mnuLog.Name = "mnuLog"
        Me.mnuLog.Size = New System.Drawing.Size(67, 20)
        Me.mnuLog.Text = "Error Log"
        '
        'mnuSetLimits
        '
        Me.mnuSetLimits.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuLowLimit, Me.mnuHighLimit, Me.mnuMode})
        Me.mnuSetLimits.Name = "mnuSetLimits"
        Me.mnuSetLimits.Size = New System.Drawing.Size(51, 20)
        Me.mnuSetLimits.Text = "Limits"
        '
        'mnuLowLimit
        '
        Me.mnuLowLimit.Name = "mnuLowLimit"
        Me.mnuLowLimit.Size = New System.Drawing.Size(130, 22)
        Me.mnuLowLimit.Text = "Low Limit"
        '
        'mnuHighLimit
        '
        Me.mnuHighLimit.Name = "mnuHighLimit"
        Me.mnuHighLimit.Size = New System.Drawing.Size(130, 22)
        Me.mnuHighLimit.Text = "High Limit"
        '
        'mnuMode
        '
        Me.mnuMode.Name = "mnuMode"
        Me.mnuMode.Size = New System.Drawing.Size(130, 22)
        Me.mnuMode.Text = "Mode"
        '
        'btnExe
        '
        Me.btnExe.Enabled = False
        Me.btnExe.Location = New System.Drawing.Point(185, 45)
        Me.btnExe.Name = "btnExe"
        Me.btnExe.Size = New System.Drawing.Size(54, 23)
        Me.btnExe.TabIndex = 30
        Me.btnExe.Text = "Execute"
        Me.btnExe.UseVisualStyleBackColor = True
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblMsg})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 212)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(340, 22)
        Me.StatusStrip1.TabIndex = 27
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'lblMsg
        '
        Me.lblMsg.Name = "lblMsg"
        Me.lblMsg.Size = New System.Drawing.Size(53, 17)
        Me.lblMsg.Text = "Message"
        Me.lblMsg.TextAlign = System.Drawing.ContentAlignment.TopLeft
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 30)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(85, 13)
        Me.Label1.TabIndex = 32
        Me.Label1.Text = "Direct Command"
        '
        'cboCmd
        '
        Me.cboCmd.FormattingEnabled = True
        Me.cboCmd.Location = New System.Drawing.Point(14, 46)
        Me.cboCmd.Name = "cboCmd"
        Me.cboCmd.Size = New System.Drawing.Size(165, 21)
        Me.cboCmd.TabIndex = 54
        '
        'scrR
        '
        Me.scrR.Enabled = False
        Me.scrR.LargeChange = 1
        Me.scrR.Location = New System.Drawing.Point(14, 81)
        Me.scrR.Name = "scrR"
        Me.scrR.Size = New System.Drawing.Size(250, 18)
        Me.scrR.TabIndex = 55
        '
        'lblR
        '
        Me.lblR.AutoSize = True
        Me.lblR.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblR.ForeColor = System.Drawing.Color.Red
        Me.lblR.Location = New System.Drawing.Point(318, 84)
        Me.lblR.Name = "lblR"
        Me.lblR.Size = New System.Drawing.Size(16, 13)
        Me.lblR.TabIndex = 56
        Me.lblR.Text = "R"
        '
        'lblG
        '
        Me.lblG.AutoSize = True
        Me.lblG.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblG.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblG.Location = New System.Drawing.Point(318, 116)
        Me.lblG.Name = "lblG"
        Me.lblG.Size = New System.Drawing.Size(16, 13)
        Me.lblG.TabIndex = 58
        Me.lblG.Text = "G"
        '
        'scrG
        '
        Me.scrG.Enabled = False
        Me.scrG.LargeChange = 1
        Me.scrG.Location = New System.Drawing.Point(14, 113)
        Me.scrG.Name = "scrG"
        Me.scrG.Size = New System.Drawing.Size(250, 18)
        Me.scrG.TabIndex = 57
        '
        'lblB
        '
        Me.lblB.AutoSize = True
        Me.lblB.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblB.ForeColor = System.Drawing.Color.Blue
        Me.lblB.Location = New System.Drawing.Point(318, 148)
        Me.lblB.Name = "lblB"
        Me.lblB.Size = New System.Drawing.Size(15, 13)
        Me.lblB.TabIndex = 60
        Me.lblB.Text = "B"
        '
        'scrB
        '
        Me.scrB.Enabled = False
        Me.scrB.LargeChange = 1
        Me.scrB.Location = New System.Drawing.Point(14, 145)
        Me.scrB.Name = "scrB"
        Me.scrB.Size = New System.Drawing.Size(250, 18)
        Me.scrB.TabIndex = 59
        '
        'lblA
        '
        Me.lblA.AutoSize = True
        Me.lblA.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblA.ForeColor = System.Drawing.Color.Yellow
        Me.lblA.Location = New System.Drawing.Point(318, 182)
        Me.lblA.Name = "lblA"
        Me.lblA.Size = New System.Drawing.Size(15, 13)
        Me.lblA.TabIndex = 62
        Me.lblA.Text = "A"
        '
        'scrA
        '
        Me.scrA.Enabled = False
        Me.scrA.LargeChange = 1
        Me.scrA.Location = New System.Drawing.Point(14, 179)
        Me.scrA.Name = "scrA"
        Me.scrA.Size = New System.Drawing.Size(250, 18)
        Me.scrA.TabIndex = 61
        '
        'chkTie
        '
        Me.chkTie.AutoSize = True
        Me.chkTie.Location = New System.Drawing.Point(278, 52)
        Me.chkTie.Name = "chkTie"
        Me.chkTie.Size = New System.Drawing.Size(41, 17)
        Me.chkTie.TabIndex = 63
        Me.chkTie.Text = "Tie"
        Me.chkTie.UseVisualStyleBackColor = True
        '
        'chkR
        '
        Me.chkR.AutoSize = True
        Me.chkR.Enabled = False
        Me.chkR.Location = New System.Drawing.Point(303, 84)
        Me.chkR.Name = "chkR"
        Me.chkR.Size = New System.Drawing.Size(15, 14)
        Me.chkR.TabIndex = 64
        Me.chkR.UseVisualStyleBackColor = True
        '
        'chkG
        '
        Me.chkG.AutoSize = True
        Me.chkG.Enabled = False
        Me.chkG.Location = New System.Drawing.Point(303, 117)
        Me.chkG.Name = "chkG"
        Me.chkG.Size = New System.Drawing.Size(15, 14)
        Me.chkG.TabIndex = 65
        Me.chkG.UseVisualStyleBackColor = True
        '
        'chkB
        '
        Me.chkB.AutoSize = True
        Me.chkB.Enabled = False
        Me.chkB.Location = New System.Drawing.Point(303, 149)
        Me.chkB.Name = "chkB"
        Me.chkB.Size = New System.Drawing.Size(15, 14)
        Me.chkB.TabIndex = 66
        Me.chkB.UseVisualStyleBackColor = True
        '
        'chkA
        '
        Me.chkA.AutoSize = True
        Me.chkA.Enabled = False
        Me.chkA.Location = New System.Drawing.Point(303, 181)
        Me.chkA.Name = "chkA"
        Me.chkA.Size = New System.Drawing.Size(15, 14)
        Me.chkA.TabIndex = 67
        Me.chkA.UseVisualStyleBackColor = True
        '
        'txtR
        '
        Me.txtR.Location = New System.Drawing.Point(269, 81)
        Me.txtR.Name = "txtR"
        Me.txtR.Size = New System.Drawing.Size(29, 20)
        Me.txtR.TabIndex = 68
        '
        'txtG
        '
        Me.txtG.Location = New System.Drawing.Point(269, 113)
        Me.txtG.Name = "txtG"
        Me.txtG.Size = New System.Drawing.Size(29, 20)
        Me.txtG.TabIndex = 69
        '
        'txtB
        '
        Me.txtB.Location = New System.Drawing.Point(269, 145)
        Me.txtB.Name = "txtB"
        Me.txtB.Size = New System.Drawing.Size(29, 20)
        Me.txtB.TabIndex = 70
        '
        'txtA
        '
        Me.txtA.Location = New System.Drawing.Point(269, 179)
        Me.txtA.Name = "txtA"
        Me.txtA.Size = New System.Drawing.Size(29, 20)
        Me.txtA.TabIndex = 71
        '
        'RGB_LED_UI
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(340, 234)
        Me.Controls.Add(Me.txtA)
        Me.Controls.Add(Me.txtB)
        Me.Controls.Add(Me.txtG)
        Me.Controls.Add(Me.txtR)
        Me.Controls.Add(Me.chkA)
        Me.Controls.Add(Me.chkB)
        Me.Controls.Add(Me.chkG)
        Me.Controls.Add(Me.chkR)
        Me.Controls.Add(Me.chkTie)
        Me.Controls.Add(Me.lblA)
        Me.Controls.Add(Me.scrA)
        Me.Controls.Add(Me.lblB)
        Me.Controls.Add(Me.scrB)
        Me.Controls.Add(Me.lblG)
        Me.Controls.Add(Me.scrG)
        Me.Controls.Add(Me.lblR)
        Me.Controls.Add(Me.scrR)
        Me.Controls.Add(Me.cboCmd)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnExe)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "RGB_LED_UI"
        Me.Text = "RGB LED UI"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuPorts As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLog As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnExe As System.Windows.Forms.Button
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents lblMsg As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents mnuOpenPort As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuClosePort As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboCmd As System.Windows.Forms.ComboBox
    Friend WithEvents scrR As System.Windows.Forms.HScrollBar
    Friend WithEvents lblR As System.Windows.Forms.Label
    Friend WithEvents lblG As System.Windows.Forms.Label
    Friend WithEvents scrG As System.Windows.Forms.HScrollBar
    Friend WithEvents lblB As System.Windows.Forms.Label
    Friend WithEvents scrB As System.Windows.Forms.HScrollBar
    Friend WithEvents lblA As System.Windows.Forms.Label
    Friend WithEvents scrA As System.Windows.Forms.HScrollBar
    Friend WithEvents chkTie As System.Windows.Forms.CheckBox
    Friend WithEvents mnuSetLimits As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLowLimit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHighLimit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents chkR As System.Windows.Forms.CheckBox
    Friend WithEvents chkG As System.Windows.Forms.CheckBox
    Friend WithEvents chkB As System.Windows.Forms.CheckBox
    Friend WithEvents chkA As System.Windows.Forms.CheckBox
    Friend WithEvents txtR As System.Windows.Forms.TextBox
    Friend WithEvents txtG As System.Windows.Forms.TextBox
    Friend WithEvents txtB As System.Windows.Forms.TextBox
    Friend WithEvents txtA As System.Windows.Forms.TextBox
    Friend WithEvents mnuMode As System.Windows.Forms.ToolStripMenuItem

End Class
