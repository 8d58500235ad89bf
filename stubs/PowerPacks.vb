' Stand-in for the Visual Basic PowerPacks line shapes, which are not to be had here: a container that
' fills its parent and draws each visible line, moving the lines with their anchors as it is resized.
Namespace Global.Microsoft.VisualBasic.PowerPacks

    Public Class ShapeContainer
        Inherits System.Windows.Forms.UserControl
        Public ReadOnly Shapes As New ShapeCollection(Me)
        Private Before As System.Drawing.Size

        Public Sub New()
            Dock = System.Windows.Forms.DockStyle.Fill
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
            ' Each item is read as a LineShape, so only lines are drawn here; the PowerPacks
            ' ShapeContainer also draws OvalShape and RectangleShape items.
            For Each l As LineShape In Shapes
                If l.Visible Then
                    Using p As New System.Drawing.Pen(l.BorderColor, l.BorderWidth)
                        e.Graphics.DrawLine(p, l.X1, l.Y1, l.X2, l.Y2)
                    End Using
                End If
            Next
        End Sub

        Protected Overrides Sub OnSizeChanged(ByVal e As System.EventArgs)
            MyBase.OnSizeChanged(e)
            If Not Before.IsEmpty Then
                For Each l As LineShape In Shapes
                    l.Follow(Width - Before.Width, Height - Before.Height)
                Next
            End If
            Before = Size
            Invalidate()
        End Sub
    End Class

    Public Class ShapeCollection
        Inherits System.Collections.Generic.List(Of Shape)
        Private Owner As ShapeContainer

        Friend Sub New(ByVal container As ShapeContainer)
            Owner = container
        End Sub

        Public Overloads Sub AddRange(ByVal items As Shape())
            MyBase.AddRange(items)
            For Each s As Shape In items
                s.Parent = Owner
            Next
        End Sub
    End Class

    Public MustInherit Class Shape
        Friend Parent As ShapeContainer
        Private VisibleValue As Boolean = True
        Public Name As String
        Public Anchor As System.Windows.Forms.AnchorStyles = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left
        Public BorderColor As System.Drawing.Color = System.Drawing.Color.Black
        Public BorderWidth As Integer = 1

        Public Property Visible As Boolean
            Get
                Return VisibleValue
            End Get
            Set(ByVal value As Boolean)
                VisibleValue = value
                If Parent IsNot Nothing Then Parent.Invalidate()
            End Set
        End Property
    End Class

    Public Class LineShape
        Inherits Shape
        Public X1, Y1, X2, Y2 As Integer

        ' Anchored to the far side only, the line moves; anchored to both sides, its far end stretches.
        Friend Sub Follow(ByVal dw As Integer, ByVal dh As Integer)
            Dim a As System.Windows.Forms.AnchorStyles = Anchor
            If (a And System.Windows.Forms.AnchorStyles.Right) <> 0 Then
                If (a And System.Windows.Forms.AnchorStyles.Left) = 0 OrElse X1 > X2 Then X1 += dw
                If (a And System.Windows.Forms.AnchorStyles.Left) = 0 OrElse X2 > X1 Then X2 += dw
            End If
            If (a And System.Windows.Forms.AnchorStyles.Bottom) <> 0 Then
                If (a And System.Windows.Forms.AnchorStyles.Top) = 0 OrElse Y1 > Y2 Then Y1 += dh
                If (a And System.Windows.Forms.AnchorStyles.Top) = 0 OrElse Y2 > Y1 Then Y2 += dh
            End If
        End Sub
    End Class

End Namespace
