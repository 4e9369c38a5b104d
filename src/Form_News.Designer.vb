<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_News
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_News))
        Me.Label_News_Whatsnew = New System.Windows.Forms.Label()
        Me.RichTextBox_NewsPanel = New System.Windows.Forms.RichTextBox()
        Me.Label_newversion = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Label_News_Whatsnew
        '
        Me.Label_News_Whatsnew.AutoSize = True
        Me.Label_News_Whatsnew.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_News_Whatsnew.Location = New System.Drawing.Point(-4, 27)
        Me.Label_News_Whatsnew.Name = "Label_News_Whatsnew"
        Me.Label_News_Whatsnew.Size = New System.Drawing.Size(101, 19)
        Me.Label_News_Whatsnew.TabIndex = 0
        Me.Label_News_Whatsnew.Text = "What's new ?"
        '
        'RichTextBox_NewsPanel
        '
        Me.RichTextBox_NewsPanel.BackColor = System.Drawing.Color.White
        Me.RichTextBox_NewsPanel.Location = New System.Drawing.Point(0, 49)
        Me.RichTextBox_NewsPanel.Name = "RichTextBox_NewsPanel"
        Me.RichTextBox_NewsPanel.ReadOnly = True
        Me.RichTextBox_NewsPanel.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.ForcedVertical
        Me.RichTextBox_NewsPanel.Size = New System.Drawing.Size(506, 312)
        Me.RichTextBox_NewsPanel.TabIndex = 1
        Me.RichTextBox_NewsPanel.Text = ""
        '
        'Label_newversion
        '
        Me.Label_newversion.AutoSize = True
        Me.Label_newversion.Location = New System.Drawing.Point(138, 9)
        Me.Label_newversion.Name = "Label_newversion"
        Me.Label_newversion.Size = New System.Drawing.Size(238, 15)
        Me.Label_newversion.TabIndex = 2
        Me.Label_newversion.Text = "A new version of Evvibex was installed."
        Me.Label_newversion.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Form_News
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSize = True
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(206, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(507, 363)
        Me.Controls.Add(Me.Label_newversion)
        Me.Controls.Add(Me.RichTextBox_NewsPanel)
        Me.Controls.Add(Me.Label_News_Whatsnew)
        Me.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form_News"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Evvibex News"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label_News_Whatsnew As System.Windows.Forms.Label
    Friend WithEvents RichTextBox_NewsPanel As System.Windows.Forms.RichTextBox
    Friend WithEvents Label_newversion As System.Windows.Forms.Label
End Class
