' Stand-in for Microsoft.VisualBasic.PowerPacks (the Visual Basic Power Packs shapes), which is not
' to be had on this machine. Only the members that Evvibex calls: a ShapeContainer control that
' draws the shapes it holds, and a RectangleShape with its border and fill.
Imports System.Drawing
Imports System.Windows.Forms

Namespace Global.Microsoft.VisualBasic.PowerPacks

    ''' <summary>
    ''' This stub declares only Transparent and Solid, while the Power Packs FillStyle enumeration
    ''' also has hatch patterns.
    ''' </summary>
    Public Enum FillStyle
        Transparent = 0
        Solid = 1
    End Enum

    Public MustInherit Class Shape
        Public Property Name As String
        Public Property Anchor As AnchorStyles
        Public Property BackColor As Color = Color.Transparent
        Public Property BorderColor As Color = Color.Black
        Public Property FillColor As Color = Color.Black
        Public Property FillStyle As FillStyle = FillStyle.Transparent
        Public Property Location As Point
        Public Property Size As Size
        Public Property Parent As ShapeContainer

        Public Sub SetBounds(ByVal x As Integer, ByVal y As Integer, ByVal width As Integer, ByVal height As Integer)
            Location = New Point(x, y)
            Size = New Size(width, height)
            If Parent IsNot Nothing Then Parent.Invalidate()
        End Sub

        Public MustOverride Sub Draw(ByVal g As Graphics)
    End Class

    Public Class RectangleShape
        Inherits Shape

        Public Overrides Sub Draw(ByVal g As Graphics)
            Dim r As New Rectangle(Location, Size)
            If FillStyle = FillStyle.Solid Then
                Using b As New SolidBrush(FillColor)
                    g.FillRectangle(b, r)
                End Using
            End If
            Using p As New Pen(BorderColor)
                g.DrawRectangle(p, r)
            End Using
        End Sub
    End Class

    Public Class ShapeCollection
        Inherits System.Collections.ObjectModel.Collection(Of Shape)

        Private ReadOnly Owner As ShapeContainer

        Public Sub New(ByVal owner As ShapeContainer)
            Me.Owner = owner
        End Sub

        Public Sub AddRange(ByVal shapes() As Shape)
            For Each s As Shape In shapes
                Add(s)
            Next
        End Sub

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As Shape)
            item.Parent = Owner
            MyBase.InsertItem(index, item)
            Owner.Invalidate()
        End Sub
    End Class

    ''' <summary>
    ''' Draws its shapes on its parent's background, behind the parent's controls; the container
    ''' itself stays hidden.
    ''' </summary>
    Public Class ShapeContainer
        Inherits UserControl

        Public ReadOnly Property Shapes As ShapeCollection
        Private Host As Control

        Public Sub New()
            Shapes = New ShapeCollection(Me)
            ' Here the container stays hidden and paints its shapes from its parent's Paint event,
            ' whereas the Power Packs ShapeContainer is a visible control that paints its shapes
            ' itself.
            Visible = False
        End Sub

        Protected Overrides Sub OnParentChanged(ByVal e As EventArgs)
            MyBase.OnParentChanged(e)
            If Host IsNot Nothing Then RemoveHandler Host.Paint, AddressOf Host_Paint
            Host = Parent
            If Host IsNot Nothing Then AddHandler Host.Paint, AddressOf Host_Paint
        End Sub

        Public Shadows Sub Invalidate()
            If Host IsNot Nothing Then Host.Invalidate()
        End Sub

        Private Sub Host_Paint(ByVal sender As Object, ByVal e As PaintEventArgs)
            For Each s As Shape In Shapes
                s.Draw(e.Graphics)
            Next
        End Sub
    End Class

End Namespace
