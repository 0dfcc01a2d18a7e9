' DoLib's example: `Example.exe TEXT SUFFIXES` prints the word list of TEXT, then checks each of its
' names with each suffix (".com,.net") through whois and prints every result as it comes.
Module Example
    Dim LastResult As Date = Now

    Sub Main(ByVal args() As String)
        Dim Lt As New DoLib.Latina(args(0), args(1))
        Console.WriteLine(Lt.GetStr())
        AddHandler Lt.Settle, AddressOf Lt_Settle
        Lt._AppIsRun = True
        Lt._RulePause = False
        Lt.Getlist()
        ' Checks started before "#RunOver#" can still report after it.
        Do While Now - LastResult < TimeSpan.FromSeconds(3)
            Threading.Thread.Sleep(200)
        Loop
    End Sub

    Private Sub Lt_Settle(ByVal source As String, ByVal re As String)
        LastResult = Now
        Console.WriteLine(source & vbTab & re)
    End Sub
End Module
