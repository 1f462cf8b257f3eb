' Stand-in for Microsoft.VisualBasic.PowerPacks (line and shape controls), which is not on this
' machine: a ShapeContainer control that draws the borders of the rectangles it holds.
Imports System.ComponentModel

Namespace Microsoft.VisualBasic.PowerPacks

    Public MustInherit Class Shape
        Inherits Component
        Public Property Name As String
        Public Property BorderWidth As Integer = 1
        Public MustOverride Sub Draw(ByVal g As Graphics)
    End Class

    Public Class RectangleShape
        Inherits Shape
        Public Property Location As Point
        Public Property Size As Size

        Public Overrides Sub Draw(ByVal g As Graphics)
            Using pen As New Pen(SystemColors.WindowText, BorderWidth)
                g.DrawRectangle(pen, New Rectangle(Location, Size))
            End Using
        End Sub
    End Class

    ''' <summary>
    ''' A transparent control over its parent that paints the shapes it holds.
    ''' </summary>
    Public Class ShapeContainer
        Inherits Control

        Public ReadOnly Property Shapes As New List(Of Shape)

        Public Sub New()
            SetStyle(ControlStyles.SupportsTransparentBackColor, True)
            BackColor = Color.Transparent
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            For Each s As Shape In Shapes
                s.Draw(e.Graphics)
            Next
        End Sub
    End Class

End Namespace
