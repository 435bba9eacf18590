' Stand-in for Microsoft.VisualBasic.PowerPacks (not to be had here): only the members that
' the side button panel uses. The container draws its line shapes on its own surface.
Namespace Global.Microsoft.VisualBasic.PowerPacks

    Public MustInherit Class Shape
        Public Property Name As String
        Friend Parent As ShapeContainer
        Friend MustOverride Sub Draw(ByVal g As System.Drawing.Graphics)

        Protected Sub Changed()
            If Parent IsNot Nothing Then Parent.Invalidate()
        End Sub
    End Class

    Public Class LineShape
        Inherits Shape
        Private Points(3) As Integer

        Public Property X1 As Integer
            Get
                Return Points(0)
            End Get
            Set(ByVal value As Integer)
                Points(0) = value : Changed()
            End Set
        End Property

        Public Property X2 As Integer
            Get
                Return Points(1)
            End Get
            Set(ByVal value As Integer)
                Points(1) = value : Changed()
            End Set
        End Property

        Public Property Y1 As Integer
            Get
                Return Points(2)
            End Get
            Set(ByVal value As Integer)
                Points(2) = value : Changed()
            End Set
        End Property

        Public Property Y2 As Integer
            Get
                Return Points(3)
            End Get
            Set(ByVal value As Integer)
                Points(3) = value : Changed()
            End Set
        End Property

        Friend Overrides Sub Draw(ByVal g As System.Drawing.Graphics)
            ' Every line is drawn with the fixed one-pixel black pen. The library's LineShape
            ' takes its color, width and dash style from BorderColor, BorderWidth and BorderStyle,
            ' which this stub does not have.
            g.DrawLine(System.Drawing.Pens.Black, X1, Y1, X2, Y2)
        End Sub
    End Class

    Public Class ShapeCollection
        Private Owner As ShapeContainer
        Friend Items As New System.Collections.Generic.List(Of Shape)

        Friend Sub New(ByVal container As ShapeContainer)
            Owner = container
        End Sub

        Public Sub AddRange(ByVal shapes As Shape())
            For Each s As Shape In shapes
                s.Parent = Owner
                Items.Add(s)
            Next
            Owner.Invalidate()
        End Sub
    End Class

    Public Class ShapeContainer
        Inherits System.Windows.Forms.UserControl
        Public ReadOnly Shapes As ShapeCollection

        Public Sub New()
            Shapes = New ShapeCollection(Me)
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
            MyBase.OnPaint(e)
            For Each s As Shape In Shapes.Items
                s.Draw(e.Graphics)
            Next
        End Sub
    End Class

End Namespace
