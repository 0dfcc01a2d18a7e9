''' <summary>
''' The run's state, which MainForm sets and ByGroup reads, and the label helper of MainForm.
''' </summary>
Module Common
    ''' <summary>True while a run is under way; clearing it ends the run.</summary>
    Public AppIsRun As Boolean = False
    ''' <summary>True while the run is held (暂停), until 继续.</summary>
    Public rulePause As Boolean = False

    ''' <summary>
    ''' A length label, 一位单词 … 十位单词, as its number of letters, "1" … "10". Any other text,
    ''' such as the placeholder 字符长度, is given back unchanged.
    ''' </summary>
    Public Function WordLength(ByVal str As String) As String
        Dim Nums() As String = Split("一,两,三,四,五,六,七,八,九,十", ",")
        For i As Integer = 0 To UBound(Nums)
            If str = Nums(i) & "位单词" Then Return CStr(i + 1)
        Next
        Return str
    End Function
End Module
