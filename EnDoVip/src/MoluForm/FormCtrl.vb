Namespace MoluForm
    ''' <summary>
    ''' One of the frame's window buttons (minimize, maximize/restore, close), drawn as its glyph.
    ''' </summary>
    Public Class FormCtrl
        Inherits Label

        Public Enum CtlType
            ''' <summary>Flat buttons whose back lights up under the mouse.</summary>
            NewCtrl
        End Enum

        Friend Kind As CtlType = CtlType.NewCtrl

        Public Sub New(ByVal glyph As String, ByVal onClick As EventHandler)
            Text = glyph
            Size = New Size(40, 30)
            TextAlign = ContentAlignment.MiddleCenter
            ForeColor = Color.White
            BackColor = Color.Transparent
            AddHandler Click, onClick
        End Sub

        Protected Overrides Sub OnMouseEnter(ByVal e As EventArgs)
            MyBase.OnMouseEnter(e)
            If Kind = CtlType.NewCtrl Then BackColor = Color.LightSteelBlue
        End Sub

        Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
            MyBase.OnMouseLeave(e)
            BackColor = Color.Transparent
        End Sub
    End Class
End Namespace
