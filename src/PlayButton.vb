''' <summary>
''' The small button beside a music download: a click plays that row's file.
''' </summary>
Public Class PlayButton
    Inherits System.Windows.Forms.Button

End Class
