<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PrefForm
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
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.GeneralTab = New System.Windows.Forms.TabPage
        Me.CreateLogCheck = New System.Windows.Forms.CheckBox
        Me.TagsTab = New System.Windows.Forms.TabPage
        Me.ConfirmModCheck = New System.Windows.Forms.CheckBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button3 = New System.Windows.Forms.Button
        Me.TabControl1.SuspendLayout()
        Me.GeneralTab.SuspendLayout()
        Me.TagsTab.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.GeneralTab)
        Me.TabControl1.Controls.Add(Me.TagsTab)
        Me.TabControl1.Location = New System.Drawing.Point(12, 12)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(355, 213)
        Me.TabControl1.TabIndex = 0
        '
        'GeneralTab
        '
        Me.GeneralTab.BackColor = System.Drawing.Color.Transparent
        Me.GeneralTab.Controls.Add(Me.CreateLogCheck)
        Me.GeneralTab.Location = New System.Drawing.Point(4, 22)
        Me.GeneralTab.Name = "GeneralTab"
        Me.GeneralTab.Padding = New System.Windows.Forms.Padding(3)
        Me.GeneralTab.Size = New System.Drawing.Size(347, 187)
        Me.GeneralTab.TabIndex = 1
        Me.GeneralTab.Text = "General"
        Me.GeneralTab.UseVisualStyleBackColor = True
        '
        'CreateLogCheck
        '
        Me.CreateLogCheck.AutoSize = True
        Me.CreateLogCheck.Location = New System.Drawing.Point(6, 6)
        Me.CreateLogCheck.Name = "CreateLogCheck"
        Me.CreateLogCheck.Size = New System.Drawing.Size(99, 17)
        Me.CreateLogCheck.TabIndex = 2
        Me.CreateLogCheck.Text = "Create a log file"
        Me.CreateLogCheck.UseVisualStyleBackColor = True
        '
        'TagsTab
        '
        Me.TagsTab.BackColor = System.Drawing.Color.Transparent
        Me.TagsTab.Controls.Add(Me.ConfirmModCheck)
        Me.TagsTab.Location = New System.Drawing.Point(4, 22)
        Me.TagsTab.Name = "TagsTab"
        Me.TagsTab.Padding = New System.Windows.Forms.Padding(3)
        Me.TagsTab.Size = New System.Drawing.Size(347, 187)
        Me.TagsTab.TabIndex = 0
        Me.TagsTab.Text = "Tags"
        Me.TagsTab.UseVisualStyleBackColor = True
        '
        'ConfirmModCheck
        '
        Me.ConfirmModCheck.AutoSize = True
        Me.ConfirmModCheck.Enabled = False
        Me.ConfirmModCheck.Location = New System.Drawing.Point(6, 6)
        Me.ConfirmModCheck.Name = "ConfirmModCheck"
        Me.ConfirmModCheck.Size = New System.Drawing.Size(125, 17)
        Me.ConfirmModCheck.TabIndex = 2
        Me.ConfirmModCheck.Text = "Confirm modifications"
        Me.ConfirmModCheck.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(124, 231)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(77, 34)
        Me.Button1.TabIndex = 1
        Me.Button1.Text = "&Ok"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(290, 231)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(77, 34)
        Me.Button2.TabIndex = 2
        Me.Button2.Text = "&Cancel"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(207, 231)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(77, 34)
        Me.Button3.TabIndex = 3
        Me.Button3.Text = "&Apply"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'PrefForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(378, 273)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.TabControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "PrefForm"
        Me.Text = "VirtualDj DB Manager Preferences"
        Me.TabControl1.ResumeLayout(False)
        Me.GeneralTab.ResumeLayout(False)
        Me.GeneralTab.PerformLayout()
        Me.TagsTab.ResumeLayout(False)
        Me.TagsTab.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TagsTab As System.Windows.Forms.TabPage
    Friend WithEvents GeneralTab As System.Windows.Forms.TabPage
    Friend WithEvents ConfirmModCheck As System.Windows.Forms.CheckBox
    Friend WithEvents CreateLogCheck As System.Windows.Forms.CheckBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
End Class
