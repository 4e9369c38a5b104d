<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_Startup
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
        Me.Startup_Welcome = New System.Windows.Forms.Label()
        Me.Startup_Description = New System.Windows.Forms.Label()
        Me.Startup_Language = New System.Windows.Forms.Label()
        Me.ComboBox_language_startup = New System.Windows.Forms.ComboBox()
        Me.Startup_DownloadDir = New System.Windows.Forms.Label()
        Me.TextBox_downloaddir_startup = New System.Windows.Forms.TextBox()
        Me.Button_downloaddir_startup = New System.Windows.Forms.Button()
        Me.Button_okstartup = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Startup_Welcome
        '
        Me.Startup_Welcome.AutoSize = True
        Me.Startup_Welcome.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Startup_Welcome.Location = New System.Drawing.Point(12, 9)
        Me.Startup_Welcome.Name = "Startup_Welcome"
        Me.Startup_Welcome.Size = New System.Drawing.Size(160, 19)
        Me.Startup_Welcome.TabIndex = 0
        Me.Startup_Welcome.Text = "Welcome to Evvibex"
        '
        'Startup_Description
        '
        Me.Startup_Description.Location = New System.Drawing.Point(12, 36)
        Me.Startup_Description.Name = "Startup_Description"
        Me.Startup_Description.Size = New System.Drawing.Size(400, 40)
        Me.Startup_Description.TabIndex = 1
        Me.Startup_Description.Text = "Choose your language and the folder where your downloads are stored."
        '
        'Startup_Language
        '
        Me.Startup_Language.AutoSize = True
        Me.Startup_Language.Location = New System.Drawing.Point(12, 86)
        Me.Startup_Language.Name = "Startup_Language"
        Me.Startup_Language.Size = New System.Drawing.Size(60, 15)
        Me.Startup_Language.TabIndex = 2
        Me.Startup_Language.Text = "Language"
        '
        'ComboBox_language_startup
        '
        Me.ComboBox_language_startup.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_language_startup.Location = New System.Drawing.Point(140, 83)
        Me.ComboBox_language_startup.Name = "ComboBox_language_startup"
        Me.ComboBox_language_startup.Size = New System.Drawing.Size(180, 23)
        Me.ComboBox_language_startup.TabIndex = 3
        '
        'Startup_DownloadDir
        '
        Me.Startup_DownloadDir.AutoSize = True
        Me.Startup_DownloadDir.Location = New System.Drawing.Point(12, 121)
        Me.Startup_DownloadDir.Name = "Startup_DownloadDir"
        Me.Startup_DownloadDir.Size = New System.Drawing.Size(110, 15)
        Me.Startup_DownloadDir.TabIndex = 4
        Me.Startup_DownloadDir.Text = "Download directory"
        '
        'TextBox_downloaddir_startup
        '
        Me.TextBox_downloaddir_startup.Location = New System.Drawing.Point(140, 118)
        Me.TextBox_downloaddir_startup.Name = "TextBox_downloaddir_startup"
        Me.TextBox_downloaddir_startup.ReadOnly = True
        Me.TextBox_downloaddir_startup.Size = New System.Drawing.Size(220, 23)
        Me.TextBox_downloaddir_startup.TabIndex = 5
        '
        'Button_downloaddir_startup
        '
        Me.Button_downloaddir_startup.Location = New System.Drawing.Point(366, 117)
        Me.Button_downloaddir_startup.Name = "Button_downloaddir_startup"
        Me.Button_downloaddir_startup.Size = New System.Drawing.Size(46, 25)
        Me.Button_downloaddir_startup.TabIndex = 6
        Me.Button_downloaddir_startup.Text = "..."
        '
        'Button_okstartup
        '
        Me.Button_okstartup.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_okstartup.Location = New System.Drawing.Point(322, 160)
        Me.Button_okstartup.Name = "Button_okstartup"
        Me.Button_okstartup.Size = New System.Drawing.Size(90, 28)
        Me.Button_okstartup.TabIndex = 7
        Me.Button_okstartup.Text = "OK"
        '
        'Form_Startup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(206, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(424, 200)
        Me.ControlBox = False
        Me.Controls.Add(Me.Button_okstartup)
        Me.Controls.Add(Me.Button_downloaddir_startup)
        Me.Controls.Add(Me.TextBox_downloaddir_startup)
        Me.Controls.Add(Me.Startup_DownloadDir)
        Me.Controls.Add(Me.ComboBox_language_startup)
        Me.Controls.Add(Me.Startup_Language)
        Me.Controls.Add(Me.Startup_Description)
        Me.Controls.Add(Me.Startup_Welcome)
        Me.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form_Startup"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Evvibex"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Startup_Welcome As System.Windows.Forms.Label
    Friend WithEvents Startup_Description As System.Windows.Forms.Label
    Friend WithEvents Startup_Language As System.Windows.Forms.Label
    Friend WithEvents ComboBox_language_startup As System.Windows.Forms.ComboBox
    Friend WithEvents Startup_DownloadDir As System.Windows.Forms.Label
    Friend WithEvents TextBox_downloaddir_startup As System.Windows.Forms.TextBox
    Friend WithEvents Button_downloaddir_startup As System.Windows.Forms.Button
    Friend WithEvents Button_okstartup As System.Windows.Forms.Button
End Class
