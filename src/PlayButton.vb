''' <summary>
''' The small button beside a music download: a click plays that row's file.
''' </summary>
Public Class PlayButton
    Inherits System.Windows.Forms.Button

    Sub New()
        'On the download list; Init_Downloads and Add_Download set its bounds there
        Me.Parent = Panel.ListView_download
        Me.FlatStyle = FlatStyle.Flat
        Me.FlatAppearance.BorderSize = 0
        Me.BackColor = Color.Black
        Me.BackgroundImage = My.Resources.play
        Me.BackgroundImageLayout = ImageLayout.Center
        Me.Cursor = Cursors.Hand
        Me.TabStop = False
    End Sub

    Protected Overrides Sub OnClick(ByVal e As System.EventArgs)
        MyBase.OnClick(e)
        'Select this button's row and play it as the Play menu item does
        For i As Integer = 0 To Panel.DL_Array.Length - 1
            If Panel.DL_Array(i).PlayButton Is Me Then
                Panel.ListView_download.Items(i).Selected = True
                Panel.ToolStripMenuItem_Play.PerformClick()
                Exit For
            End If
        Next
    End Sub

End Class
