Imports System.Threading

''' <summary>
''' The batch that 开始 runs: each name of the pattern Zhhf (AB, A-B, AAB, ABB, ABA, AAA), made from
''' the words of EnWords.txt of CDom letters (A) and of DDom letters (B), with the suffix DomType,
''' is checked through whois and its result line raised as MyEvent; "#RunOver#" when it ends.
''' </summary>
Public Class ByGroup
    Public Event MyEvent(ByVal re As String)
    Dim CDom, DDom, Zhhf, DomType As String

    Public Sub New(ByVal CDom As String, ByVal DDom As String, ByVal Zhhf As String, ByVal DomType As String)
        Me.CDom = CDom
        Me.DDom = DDom
        Me.Zhhf = Zhhf
        Me.DomType = DomType
    End Sub

    Public Sub Gabb()
        Dim Words() As String = IO.File.ReadAllLines(IO.Path.Combine(Application.StartupPath, "EnWords.txt"))
        Dim WordsA As IEnumerable(Of String) = Words.Where(Function(w) Len(w) = Val(CDom))
        ' AAA has no B, so each A word is named once.
        Dim WordsB As IEnumerable(Of String) = If(Zhhf = "AAA", {""}, Words.Where(Function(w) Len(w) = Val(DDom)))
        For Each A As String In WordsA
            For Each B As String In WordsB
                ' 暂停 holds the run here; 结束 also ends a held run.
                Do While rulePause And AppIsRun
                    Thread.Sleep(200)
                Loop
                If Not AppIsRun Then Exit For
                Dim SDomain As New DoLib.SingleDomain(LCase(Replace(Replace(Zhhf, "A", A), "B", B) & DomType))
                AddHandler SDomain.MyEvent, AddressOf Domain_MyEvent
                SDomain.TsoDomain()
            Next
            If Not AppIsRun Then Exit For
        Next
        AppIsRun = False
        RaiseEvent MyEvent("#RunOver#")
    End Sub

    Private Sub Domain_MyEvent(ByVal re As String)
        RaiseEvent MyEvent(re)
    End Sub
End Class
