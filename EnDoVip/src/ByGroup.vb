Imports System.Threading

''' <summary>
''' The batch that 开始 runs: each name of Pattern (AB, A-B, AAB, ABB, ABA, AAA), made from the
''' words of EnWords.txt of LengthA letters (A) and of LengthB letters (B), with the suffix DomType,
''' is checked through whois and its result line raised as MyEvent; "#RunOver#" when it ends.
''' </summary>
Public Class ByGroup
    Public Event MyEvent(ByVal re As String)
    Dim LengthA, LengthB, Pattern, DomType As String

    Public Sub New(ByVal LengthA As String, ByVal LengthB As String, ByVal Pattern As String, ByVal DomType As String)
        Me.LengthA = LengthA
        Me.LengthB = LengthB
        Me.Pattern = Pattern
        Me.DomType = DomType
    End Sub

    Public Sub Run()
        Dim Words() As String = IO.File.ReadAllLines(IO.Path.Combine(Application.StartupPath, "EnWords.txt"))
        Dim WordsA As IEnumerable(Of String) = Words.Where(Function(w) Len(w) = Val(LengthA))
        ' AAA has no B, so each A word is named once.
        Dim WordsB As IEnumerable(Of String) = If(Pattern = "AAA", {""}, Words.Where(Function(w) Len(w) = Val(LengthB)))
        For Each A As String In WordsA
            For Each B As String In WordsB
                ' 暂停 holds the run here; 结束 also ends a held run.
                Do While rulePause And AppIsRun
                    Thread.Sleep(200)
                Loop
                If Not AppIsRun Then Exit For
                Dim SDomain As New DoLib.SingleDomain(LCase(Replace(Replace(Pattern, "A", A), "B", B) & DomType))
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
