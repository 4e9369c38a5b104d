''' <summary>
''' A ListView that draws through a double buffer, so it does not flicker while its rows change.
''' </summary>
Public Class ListViewNoFlicker
    Inherits System.Windows.Forms.ListView

    Sub New()
        Me.SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint, True)
        Me.DoubleBuffered = True
    End Sub

End Class
