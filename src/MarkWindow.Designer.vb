<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MarkWindow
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

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MarkWindow))
        Me.taskName = New System.Windows.Forms.Label()
        Me.divline = New System.Windows.Forms.Label()
        Me.Nextone = New System.Windows.Forms.Button()
        Me.txtMark = New System.Windows.Forms.Label()
        Me.txtDisplay = New System.Windows.Forms.TextBox()
        Me.mark_space = New System.Windows.Forms.Panel()
        Me.item_space = New System.Windows.Forms.Panel()
        Me.ex_space = New System.Windows.Forms.Panel()
        Me.commList = New System.Windows.Forms.ListBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.plug_in = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.caRun = New System.Windows.Forms.Button()
        Me.caCompile = New System.Windows.Forms.Button()
        Me.ListFile = New System.Windows.Forms.ListBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.pushMsg = New System.Windows.Forms.Button()
        Me.getMsg = New System.Windows.Forms.Button()
        Me.Msg = New System.Windows.Forms.TextBox()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.dinfo = New System.Windows.Forms.ToolStripStatusLabel()
        Me.mark_space.SuspendLayout()
        Me.plug_in.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'taskName
        '
        Me.taskName.AutoSize = True
        Me.taskName.Font = New System.Drawing.Font("Arial", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel)
        Me.taskName.ForeColor = System.Drawing.Color.DarkSlateBlue
        Me.taskName.Location = New System.Drawing.Point(4, 6)
        Me.taskName.Name = "taskName"
        Me.taskName.Size = New System.Drawing.Size(51, 16)
        Me.taskName.TabIndex = 0
        Me.taskName.Text = "Name:"
        '
        'divline
        '
        Me.divline.AutoSize = True
        Me.divline.Location = New System.Drawing.Point(4, 13)
        Me.divline.Name = "divline"
        Me.divline.Size = New System.Drawing.Size(520, 16)
        Me.divline.TabIndex = 3
        Me.divline.Text = "................................................................................................................................"
        Me.divline.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Nextone
        '
        Me.Nextone.BackColor = System.Drawing.Color.LightGray
        Me.Nextone.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Nextone.Font = New System.Drawing.Font("Arial", 19.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel)
        Me.Nextone.Location = New System.Drawing.Point(445, 85)
        Me.Nextone.Name = "Nextone"
        Me.Nextone.Size = New System.Drawing.Size(89, 50)
        Me.Nextone.TabIndex = 5
        Me.Nextone.Text = "&NEXT"
        Me.Nextone.UseVisualStyleBackColor = False
        '
        'txtMark
        '
        Me.txtMark.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtMark.Font = New System.Drawing.Font("Arial", 34.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.txtMark.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txtMark.Location = New System.Drawing.Point(445, 32)
        Me.txtMark.Name = "txtMark"
        Me.txtMark.Size = New System.Drawing.Size(89, 50)
        Me.txtMark.TabIndex = 6
        Me.txtMark.Text = "100"
        Me.txtMark.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtDisplay
        '
        Me.txtDisplay.BackColor = System.Drawing.Color.LightYellow
        Me.txtDisplay.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDisplay.Font = New System.Drawing.Font("Consolas", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.txtDisplay.Location = New System.Drawing.Point(7, 32)
        Me.txtDisplay.Multiline = True
        Me.txtDisplay.Name = "txtDisplay"
        Me.txtDisplay.ReadOnly = True
        Me.txtDisplay.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtDisplay.Size = New System.Drawing.Size(431, 103)
        Me.txtDisplay.TabIndex = 7
        '
        'mark_space
        '
        Me.mark_space.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.mark_space.Controls.Add(Me.item_space)
        Me.mark_space.Controls.Add(Me.ex_space)
        Me.mark_space.Controls.Add(Me.commList)
        Me.mark_space.Controls.Add(Me.Label1)
        Me.mark_space.Location = New System.Drawing.Point(7, 141)
        Me.mark_space.Name = "mark_space"
        Me.mark_space.Size = New System.Drawing.Size(527, 265)
        Me.mark_space.TabIndex = 12
        '
        'item_space
        '
        Me.item_space.Location = New System.Drawing.Point(5, 62)
        Me.item_space.Name = "item_space"
        Me.item_space.Size = New System.Drawing.Size(185, 194)
        Me.item_space.TabIndex = 18
        '
        'ex_space
        '
        Me.ex_space.AutoSize = True
        Me.ex_space.Location = New System.Drawing.Point(5, 6)
        Me.ex_space.Name = "ex_space"
        Me.ex_space.Size = New System.Drawing.Size(513, 40)
        Me.ex_space.TabIndex = 17
        '
        'commList
        '
        Me.commList.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.commList.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.commList.Font = New System.Drawing.Font("Arial", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.commList.FormattingEnabled = True
        Me.commList.IntegralHeight = False
        Me.commList.ItemHeight = 26
        Me.commList.Items.AddRange(New Object() {"asdf", "asdf", "asdfasdc"})
        Me.commList.Location = New System.Drawing.Point(197, 62)
        Me.commList.Name = "commList"
        Me.commList.Size = New System.Drawing.Size(321, 194)
        Me.commList.TabIndex = 17
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 41)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(520, 16)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "................................................................................................................................"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'plug_in
        '
        Me.plug_in.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.plug_in.Controls.Add(Me.Label3)
        Me.plug_in.Controls.Add(Me.Panel1)
        Me.plug_in.Controls.Add(Me.Label2)
        Me.plug_in.Controls.Add(Me.pushMsg)
        Me.plug_in.Controls.Add(Me.getMsg)
        Me.plug_in.Controls.Add(Me.Msg)
        Me.plug_in.Location = New System.Drawing.Point(7, 411)
        Me.plug_in.Name = "plug_in"
        Me.plug_in.Size = New System.Drawing.Size(527, 171)
        Me.plug_in.TabIndex = 13
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(300, 1)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(130, 16)
        Me.Label3.TabIndex = 20
        Me.Label3.Text = "Compiling Assistant"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Button4)
        Me.Panel1.Controls.Add(Me.caRun)
        Me.Panel1.Controls.Add(Me.caCompile)
        Me.Panel1.Controls.Add(Me.ListFile)
        Me.Panel1.Location = New System.Drawing.Point(197, 20)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(321, 140)
        Me.Panel1.TabIndex = 19
        '
        'Button4
        '
        Me.Button4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button4.Location = New System.Drawing.Point(233, 100)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(83, 34)
        Me.Button4.TabIndex = 24
        Me.Button4.Text = "OPEN"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'caRun
        '
        Me.caRun.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.caRun.Location = New System.Drawing.Point(233, 45)
        Me.caRun.Name = "caRun"
        Me.caRun.Size = New System.Drawing.Size(83, 47)
        Me.caRun.TabIndex = 23
        Me.caRun.Text = "RUN"
        Me.caRun.UseVisualStyleBackColor = True
        '
        'caCompile
        '
        Me.caCompile.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.caCompile.Location = New System.Drawing.Point(233, 3)
        Me.caCompile.Name = "caCompile"
        Me.caCompile.Size = New System.Drawing.Size(83, 34)
        Me.caCompile.TabIndex = 22
        Me.caCompile.Text = "COMPILE"
        Me.caCompile.UseVisualStyleBackColor = True
        '
        'ListFile
        '
        Me.ListFile.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ListFile.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ListFile.Font = New System.Drawing.Font("Arial", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.ListFile.FormattingEnabled = True
        Me.ListFile.IntegralHeight = False
        Me.ListFile.ItemHeight = 16
        Me.ListFile.Location = New System.Drawing.Point(3, 3)
        Me.ListFile.Name = "ListFile"
        Me.ListFile.Size = New System.Drawing.Size(229, 127)
        Me.ListFile.TabIndex = 18
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(80, 1)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(36, 16)
        Me.Label2.TabIndex = 17
        Me.Label2.Text = "Post"
        '
        'pushMsg
        '
        Me.pushMsg.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.pushMsg.Location = New System.Drawing.Point(7, 126)
        Me.pushMsg.Name = "pushMsg"
        Me.pushMsg.Size = New System.Drawing.Size(83, 34)
        Me.pushMsg.TabIndex = 16
        Me.pushMsg.Text = "PUSH"
        Me.pushMsg.UseVisualStyleBackColor = True
        Me.pushMsg.Visible = False
        '
        'getMsg
        '
        Me.getMsg.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.getMsg.Location = New System.Drawing.Point(103, 126)
        Me.getMsg.Name = "getMsg"
        Me.getMsg.Size = New System.Drawing.Size(83, 34)
        Me.getMsg.TabIndex = 15
        Me.getMsg.Text = "GET"
        Me.getMsg.UseVisualStyleBackColor = True
        Me.getMsg.Visible = False
        '
        'Msg
        '
        Me.Msg.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Msg.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Msg.Font = New System.Drawing.Font("SimSun", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.Msg.ForeColor = System.Drawing.Color.Lime
        Me.Msg.Location = New System.Drawing.Point(6, 20)
        Me.Msg.Multiline = True
        Me.Msg.Name = "Msg"
        Me.Msg.Size = New System.Drawing.Size(180, 140)
        Me.Msg.TabIndex = 14
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.dinfo})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 591)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(541, 22)
        Me.StatusStrip1.TabIndex = 14
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.IsLink = True
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(92, 17)
        Me.ToolStripStatusLabel1.Text = "软件介绍与帮助"
        Me.ToolStripStatusLabel1.TextDirection = System.Windows.Forms.ToolStripTextDirection.Horizontal
        '
        'dinfo
        '
        Me.dinfo.IsLink = True
        Me.dinfo.Name = "dinfo"
        Me.dinfo.Size = New System.Drawing.Size(38, 17)
        Me.dinfo.Text = "dinfo"
        Me.dinfo.Visible = False
        '
        'MarkWindow
        '
        Me.AllowDrop = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(541, 613)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.txtDisplay)
        Me.Controls.Add(Me.plug_in)
        Me.Controls.Add(Me.mark_space)
        Me.Controls.Add(Me.txtMark)
        Me.Controls.Add(Me.Nextone)
        Me.Controls.Add(Me.taskName)
        Me.Controls.Add(Me.divline)
        Me.Font = New System.Drawing.Font("Arial", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(5)
        Me.MaximizeBox = False
        Me.Name = "MarkWindow"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Grade 3.2"
        Me.TopMost = True
        Me.mark_space.ResumeLayout(False)
        Me.mark_space.PerformLayout()
        Me.plug_in.ResumeLayout(False)
        Me.plug_in.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents taskName As System.Windows.Forms.Label
    Friend WithEvents divline As System.Windows.Forms.Label
    Friend WithEvents Nextone As System.Windows.Forms.Button
    Friend WithEvents txtMark As System.Windows.Forms.Label
    Friend WithEvents txtDisplay As System.Windows.Forms.TextBox
    Friend WithEvents mark_space As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents commList As System.Windows.Forms.ListBox
    Friend WithEvents plug_in As System.Windows.Forms.Panel
    Friend WithEvents ex_space As System.Windows.Forms.Panel
    Friend WithEvents item_space As System.Windows.Forms.Panel
    Friend WithEvents Msg As System.Windows.Forms.TextBox
    Friend WithEvents pushMsg As System.Windows.Forms.Button
    Friend WithEvents getMsg As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ListFile As System.Windows.Forms.ListBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents caCompile As System.Windows.Forms.Button
    Friend WithEvents caRun As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents dinfo As System.Windows.Forms.ToolStripStatusLabel

End Class
