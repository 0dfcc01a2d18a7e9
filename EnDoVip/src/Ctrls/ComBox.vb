Namespace Ctrls
    ''' <summary>
    ''' A chooser drawn like newBtn. A click opens the choices of _StrList (comma-separated);
    ''' picking one makes it the caption _MyLabelT and raises MyEvents with it.
    ''' </summary>
    Public Class ComBox
        Inherits newBtn
        Public Event MyEvents(ByVal re As String)
        Friend Choices As New ContextMenuStrip
        Dim StrList As String = ""

        Public Property _StrList() As String
            Get
                Return StrList
            End Get
            Set(ByVal value As String)
                StrList = value
                Choices.Items.Clear()
                For Each s As String In Split(value, ",")
                    Choices.Items.Add(s, Nothing, AddressOf Choice_Click)
                Next
            End Set
        End Property

        Protected Overrides Sub OnClick(ByVal e As EventArgs)
            MyBase.OnClick(e)
            Choices.Show(Me, 0, Height)
        End Sub

        Private Sub Choice_Click(ByVal sender As Object, ByVal e As EventArgs)
            _MyLabelT = CType(sender, ToolStripItem).Text
            RaiseEvent MyEvents(_MyLabelT)
        End Sub
    End Class
End Namespace
