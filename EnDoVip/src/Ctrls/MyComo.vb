Namespace Ctrls
    ''' <summary>
    ''' The suffix chooser: the suffixes of _CmList ("COM,NET") listed with their dot, a list that
    ''' opens to at most _MaxHi pixels, and the chosen suffix _selDo (".COM").
    ''' </summary>
    Public Class MyComo
        Inherits ComboBox

        Public Sub New()
            DropDownStyle = ComboBoxStyle.DropDownList
        End Sub

        Public Property _CmList() As String
            Get
                Return Join(Items.Cast(Of String).Select(Function(s) Mid(s, 2)).ToArray(), ",")
            End Get
            Set(ByVal value As String)
                Dim Sel As String = _selDo
                Items.Clear()
                For Each s As String In Split(value, ",")
                    If s <> "" Then Items.Add("." & s)
                Next
                _selDo = Sel
            End Set
        End Property

        Public Property _MaxHi() As String
            Get
                Return CStr(DropDownHeight)
            End Get
            Set(ByVal value As String)
                DropDownHeight = CInt(value)
            End Set
        End Property

        ''' <summary>
        ''' Setting a suffix that the list lacks chooses its first one.
        ''' </summary>
        Public Property _selDo() As String
            Get
                Return CStr(SelectedItem)
            End Get
            Set(ByVal value As String)
                SelectedItem = value
                If SelectedIndex < 0 AndAlso Items.Count > 0 Then SelectedIndex = 0
            End Set
        End Property
    End Class
End Namespace
