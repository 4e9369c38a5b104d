<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_Update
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
        Me.GroupBox_Status = New System.Windows.Forms.GroupBox()
        Me.Label_Update = New System.Windows.Forms.Label()
        Me.ProgressBar_Update = New System.Windows.Forms.ProgressBar()
        Me.Button_Update = New System.Windows.Forms.Button()
        Me.GroupBox_Status.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox_Status
        '
        Me.GroupBox_Status.Controls.Add(Me.ProgressBar_Update)
        Me.GroupBox_Status.Controls.Add(Me.Label_Update)
        Me.GroupBox_Status.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox_Status.Name = "GroupBox_Status"
        Me.GroupBox_Status.Size = New System.Drawing.Size(360, 96)
        Me.GroupBox_Status.TabIndex = 0
        Me.GroupBox_Status.TabStop = False
        Me.GroupBox_Status.Text = "Status"
        '
        'Label_Update
        '
        Me.Label_Update.Location = New System.Drawing.Point(10, 22)
        Me.Label_Update.Name = "Label_Update"
        Me.Label_Update.Size = New System.Drawing.Size(340, 36)
        Me.Label_Update.TabIndex = 0
        '
        'ProgressBar_Update
        '
        Me.ProgressBar_Update.Location = New System.Drawing.Point(10, 62)
        Me.ProgressBar_Update.Name = "ProgressBar_Update"
        Me.ProgressBar_Update.Size = New System.Drawing.Size(340, 20)
        Me.ProgressBar_Update.TabIndex = 1
        '
        'Button_Update
        '
        Me.Button_Update.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_Update.Location = New System.Drawing.Point(242, 118)
        Me.Button_Update.Name = "Button_Update"
        Me.Button_Update.Size = New System.Drawing.Size(130, 28)
        Me.Button_Update.TabIndex = 1
        '
        'Form_Update
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(206, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(384, 158)
        Me.Controls.Add(Me.Button_Update)
        Me.Controls.Add(Me.GroupBox_Status)
        Me.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form_Update"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Evvibex Update"
        Me.TopMost = True
        Me.GroupBox_Status.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox_Status As System.Windows.Forms.GroupBox
    Friend WithEvents Label_Update As System.Windows.Forms.Label
    Friend WithEvents ProgressBar_Update As System.Windows.Forms.ProgressBar
    Friend WithEvents Button_Update As System.Windows.Forms.Button
End Class
