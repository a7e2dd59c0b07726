<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Welcome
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Welcome))
        Me.startgrade = New System.Windows.Forms.Button()
        Me.taskList = New System.Windows.Forms.ListBox()
        Me.refresh = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'startgrade
        '
        Me.startgrade.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.startgrade.Location = New System.Drawing.Point(291, 281)
        Me.startgrade.Name = "startgrade"
        Me.startgrade.Size = New System.Drawing.Size(75, 34)
        Me.startgrade.TabIndex = 0
        Me.startgrade.Text = "&Start"
        Me.startgrade.UseVisualStyleBackColor = True
        '
        'taskList
        '
        Me.taskList.BackColor = System.Drawing.Color.White
        Me.taskList.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.taskList.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.taskList.Font = New System.Drawing.Font("Arial", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.taskList.FormattingEnabled = True
        Me.taskList.IntegralHeight = False
        Me.taskList.ItemHeight = 24
        Me.taskList.Location = New System.Drawing.Point(12, 45)
        Me.taskList.Name = "taskList"
        Me.taskList.Size = New System.Drawing.Size(354, 226)
        Me.taskList.TabIndex = 1
        '
        'refresh
        '
        Me.refresh.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.refresh.Location = New System.Drawing.Point(210, 281)
        Me.refresh.Name = "refresh"
        Me.refresh.Size = New System.Drawing.Size(75, 34)
        Me.refresh.TabIndex = 2
        Me.refresh.Text = "&Refresh"
        Me.refresh.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.Label1.Location = New System.Drawing.Point(14, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(48, 18)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Tasks"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(12, 281)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(80, 34)
        Me.Button1.TabIndex = 4
        Me.Button1.Text = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'Welcome
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(378, 321)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.refresh)
        Me.Controls.Add(Me.taskList)
        Me.Controls.Add(Me.startgrade)
        Me.Font = New System.Drawing.Font("Arial", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Welcome"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Grade 3.2"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents startgrade As System.Windows.Forms.Button
    Friend WithEvents taskList As System.Windows.Forms.ListBox
    Friend WithEvents refresh As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
End Class
