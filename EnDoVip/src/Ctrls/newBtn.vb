Namespace Ctrls
    ''' <summary>
    ''' A button drawn as its icon _bIco and caption _MyLabelT over its BackgroundImage. It has no
    ''' child controls, so a click anywhere on it raises its own Click.
    ''' </summary>
    Public Class newBtn
        Inherits UserControl
        Dim Ico As Image
        Dim LabelT As String = ""

        Public Sub New()
            DoubleBuffered = True
            BackgroundImageLayout = ImageLayout.Stretch
            Cursor = Cursors.Hand
        End Sub

        Public Property _bIco() As Image
            Get
                Return Ico
            End Get
            Set(ByVal value As Image)
                Ico = value
                Invalidate()
            End Set
        End Property

        Public Property _MyLabelT() As String
            Get
                Return LabelT
            End Get
            Set(ByVal value As String)
                LabelT = value
                Invalidate()
            End Set
        End Property

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim Side As Integer = Math.Min(Height - 12, 24)
            If Ico IsNot Nothing Then e.Graphics.DrawImage(Ico, 6, (Height - Side) \ 2, Side, Side)
            TextRenderer.DrawText(e.Graphics, LabelT, Font, New Rectangle(Side + 8, 0, Width - Side - 8, Height), ForeColor,
                                  TextFormatFlags.VerticalCenter Or TextFormatFlags.Left)
        End Sub
    End Class
End Namespace
