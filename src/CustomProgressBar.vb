''' <summary>
''' The progress bar drawn over a download row's % column, with its percentage in the middle.
''' </summary>
Public Class CustomProgressBar
    Inherits System.Windows.Forms.Control

    ''' <summary>
    ''' Percent done. The Value setter keeps it between 0 and 100, so OnPaint can scale the fill
    ''' without checking it.
    ''' </summary>
    Private _Value As Integer
    Private _ProgressBarColor As Color = Color.DodgerBlue

    Sub New()
        ' The control paints itself entirely in OnPaint, through an off-screen buffer, so the
        ' repaint after each value change does not flicker.
        Me.SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint, True)
        Me.BackColor = Color.Black
        Me.ForeColor = Color.White
    End Sub

    Public Property Value() As Integer
        Get
            Return _Value
        End Get
        Set(ByVal value As Integer)
            ' Input outside the range is clamped: 150 becomes 100 and -5 becomes 0. Invalidate
            ' then queues a repaint.
            _Value = Math.Max(0, Math.Min(100, value))
            Me.Invalidate()
        End Set
    End Property

    Public Property ProgressBarColor() As Color
        Get
            Return _ProgressBarColor
        End Get
        Set(ByVal value As Color)
            _ProgressBarColor = value
            Me.Invalidate()
        End Set
    End Property

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        ' The fill leaves a one-pixel border. On a 102-pixel-wide bar at 40, it is (100 * 40 /
        ' 100) = 40 pixels wide, starting at x = 1.
        Dim Fill As New Rectangle(1, 1, CInt((Me.Width - 2) * _Value / 100), Me.Height - 2)
        Using B As New SolidBrush(_ProgressBarColor)
            e.Graphics.FillRectangle(B, Fill)
        End Using
        e.Graphics.DrawRectangle(Pens.DimGray, 0, 0, Me.Width - 1, Me.Height - 1)
        ' Panel's percent font is used when it is set, otherwise the control's own font.
        Dim F As Font = Panel.Font_Percent_Progressbar
        If F Is Nothing Then F = Me.Font
        TextRenderer.DrawText(e.Graphics, _Value & "%", F, Me.ClientRectangle, Me.ForeColor, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
    End Sub

End Class
