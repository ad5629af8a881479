<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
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

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意:  以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.gbDeterminant = New System.Windows.Forms.GroupBox
        Me.txtDeterminant = New System.Windows.Forms.TextBox
        Me.gbOperate = New System.Windows.Forms.GroupBox
        Me.btnClear = New System.Windows.Forms.Button
        Me.btnExit = New System.Windows.Forms.Button
        Me.btnFont = New System.Windows.Forms.Button
        Me.btnHelp = New System.Windows.Forms.Button
        Me.btnCal = New System.Windows.Forms.Button
        Me.gbResult = New System.Windows.Forms.GroupBox
        Me.txtResult = New System.Windows.Forms.TextBox
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.lblHomePage = New System.Windows.Forms.ToolStripStatusLabel
        Me.prbCal = New System.Windows.Forms.ToolStripProgressBar
        Me.lklUpdate = New System.Windows.Forms.LinkLabel
        Me.gbDeterminant.SuspendLayout()
        Me.gbOperate.SuspendLayout()
        Me.gbResult.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbDeterminant
        '
        Me.gbDeterminant.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.gbDeterminant.Controls.Add(Me.txtDeterminant)
        Me.gbDeterminant.ForeColor = System.Drawing.Color.Blue
        Me.gbDeterminant.Location = New System.Drawing.Point(12, 14)
        Me.gbDeterminant.Name = "gbDeterminant"
        Me.gbDeterminant.Size = New System.Drawing.Size(268, 225)
        Me.gbDeterminant.TabIndex = 0
        Me.gbDeterminant.TabStop = False
        Me.gbDeterminant.Text = "行列式"
        '
        'txtDeterminant
        '
        Me.txtDeterminant.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDeterminant.BackColor = System.Drawing.Color.White
        Me.txtDeterminant.Location = New System.Drawing.Point(16, 20)
        Me.txtDeterminant.Multiline = True
        Me.txtDeterminant.Name = "txtDeterminant"
        Me.txtDeterminant.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtDeterminant.Size = New System.Drawing.Size(236, 192)
        Me.txtDeterminant.TabIndex = 3
        Me.txtDeterminant.Text = "在此输入行列式"
        Me.txtDeterminant.WordWrap = False
        '
        'gbOperate
        '
        Me.gbOperate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbOperate.Controls.Add(Me.btnClear)
        Me.gbOperate.Controls.Add(Me.btnExit)
        Me.gbOperate.Controls.Add(Me.btnFont)
        Me.gbOperate.Controls.Add(Me.btnHelp)
        Me.gbOperate.Controls.Add(Me.btnCal)
        Me.gbOperate.Location = New System.Drawing.Point(286, 14)
        Me.gbOperate.Name = "gbOperate"
        Me.gbOperate.Size = New System.Drawing.Size(85, 225)
        Me.gbOperate.TabIndex = 1
        Me.gbOperate.TabStop = False
        Me.gbOperate.Text = "操作"
        '
        'btnClear
        '
        Me.btnClear.Location = New System.Drawing.Point(4, 102)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(75, 35)
        Me.btnClear.TabIndex = 6
        Me.btnClear.Text = "清空(&L)"
        Me.btnClear.UseVisualStyleBackColor = True
        '
        'btnExit
        '
        Me.btnExit.Location = New System.Drawing.Point(4, 182)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(75, 35)
        Me.btnExit.TabIndex = 5
        Me.btnExit.Text = "退出(&X)"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'btnFont
        '
        Me.btnFont.Location = New System.Drawing.Point(4, 61)
        Me.btnFont.Name = "btnFont"
        Me.btnFont.Size = New System.Drawing.Size(75, 35)
        Me.btnFont.TabIndex = 4
        Me.btnFont.Text = "字体(&F)"
        Me.btnFont.UseVisualStyleBackColor = True
        '
        'btnHelp
        '
        Me.btnHelp.Location = New System.Drawing.Point(4, 141)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(75, 35)
        Me.btnHelp.TabIndex = 3
        Me.btnHelp.Text = "帮助(&H)"
        Me.btnHelp.UseVisualStyleBackColor = True
        '
        'btnCal
        '
        Me.btnCal.Location = New System.Drawing.Point(4, 20)
        Me.btnCal.Name = "btnCal"
        Me.btnCal.Size = New System.Drawing.Size(75, 35)
        Me.btnCal.TabIndex = 2
        Me.btnCal.Text = "计算(&C)"
        Me.btnCal.UseVisualStyleBackColor = True
        '
        'gbResult
        '
        Me.gbResult.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbResult.Controls.Add(Me.txtResult)
        Me.gbResult.Location = New System.Drawing.Point(12, 245)
        Me.gbResult.Name = "gbResult"
        Me.gbResult.Size = New System.Drawing.Size(359, 127)
        Me.gbResult.TabIndex = 2
        Me.gbResult.TabStop = False
        Me.gbResult.Text = "结果"
        '
        'txtResult
        '
        Me.txtResult.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtResult.Location = New System.Drawing.Point(6, 17)
        Me.txtResult.Multiline = True
        Me.txtResult.Name = "txtResult"
        Me.txtResult.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtResult.Size = New System.Drawing.Size(347, 101)
        Me.txtResult.TabIndex = 0
        Me.txtResult.WordWrap = False
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblHomePage, Me.prbCal})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 379)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(383, 22)
        Me.StatusStrip1.TabIndex = 4
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'lblHomePage
        '
        Me.lblHomePage.AutoToolTip = True
        Me.lblHomePage.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Left
        Me.lblHomePage.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.lblHomePage.ForeColor = System.Drawing.Color.Blue
        Me.lblHomePage.IsLink = True
        Me.lblHomePage.Name = "lblHomePage"
        Me.lblHomePage.Size = New System.Drawing.Size(99, 17)
        Me.lblHomePage.Text = "Made by quateDex"
        '
        'prbCal
        '
        Me.prbCal.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.prbCal.AutoSize = False
        Me.prbCal.Name = "prbCal"
        Me.prbCal.Size = New System.Drawing.Size(260, 16)
        '
        'lklUpdate
        '
        Me.lklUpdate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lklUpdate.AutoSize = True
        Me.lklUpdate.Location = New System.Drawing.Point(328, 0)
        Me.lklUpdate.Name = "lklUpdate"
        Me.lklUpdate.Size = New System.Drawing.Size(53, 12)
        Me.lklUpdate.TabIndex = 5
        Me.lklUpdate.TabStop = True
        Me.lklUpdate.Text = "检查更新"
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(383, 401)
        Me.Controls.Add(Me.lklUpdate)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.gbResult)
        Me.Controls.Add(Me.gbOperate)
        Me.Controls.Add(Me.gbDeterminant)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(391, 435)
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "行列式计算器 2.0"
        Me.gbDeterminant.ResumeLayout(False)
        Me.gbDeterminant.PerformLayout()
        Me.gbOperate.ResumeLayout(False)
        Me.gbResult.ResumeLayout(False)
        Me.gbResult.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents gbDeterminant As System.Windows.Forms.GroupBox
    Friend WithEvents txtDeterminant As System.Windows.Forms.TextBox
    Friend WithEvents gbOperate As System.Windows.Forms.GroupBox
    Friend WithEvents btnCal As System.Windows.Forms.Button
    Friend WithEvents gbResult As System.Windows.Forms.GroupBox
    Friend WithEvents txtResult As System.Windows.Forms.TextBox
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents btnFont As System.Windows.Forms.Button
    Friend WithEvents btnClear As System.Windows.Forms.Button
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents prbCal As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents lblHomePage As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lklUpdate As System.Windows.Forms.LinkLabel

End Class
