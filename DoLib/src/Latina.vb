' Turns free text into candidate strings and hands each one to background worker threads, whose
' replies come back through the Settle event. Getlist drives the run. OrderRemove cleans the input
' and splits it into distinct words, and replaceRoman folds accented and Cyrillic letters to
' ASCII. IsCN spots words that hold double-byte characters, and RepTxt expands those into every
' pinyin spelling read from an OLE DB table. Each spelling of 2 to 15 characters gets every
' configured suffix appended. Each candidate starts an InDomain on its own thread, which starts a
' SingleDomain on another and relays its reply with the source word attached. Callers must set
' _AppIsRun True and _RulePause False before calling Getlist, or it stops at once or drops words.
Imports System.Data.OleDb
Imports System.Text.RegularExpressions
Imports System.Windows.Forms
Public Class Latina
    Dim InputStr As String = ""
    Dim SelSuff As String = ""    '后缀
    ''' <summary>
    ''' Split of the empty default SelSuff yields one empty entry, which Getlist skips, so without
    ''' the two-argument constructor no candidates are produced.
    ''' </summary>
    Dim SuffArr As Array = Split(SelSuff, ",")
    ''' <summary>
    ''' The accented and Cyrillic letters that ReplaceNoStr keeps as word characters; replaceRoman
    ''' later folds them to ASCII.
    ''' </summary>
    Dim AllSp = "àáâãäåāăąǟȧⱥḁạ̈a̋ǎаӓӑәӛяѫɓƀḃбçćĉċčƈc̣̄̀̆c̣c̄c̈c̀c̆ç̆ћцҵчҷӌӵҹҽҿḍďđɖɗḋḑd̂дђџèéêëēĕėęěẹẽеӗёєэѣƒḟf̀фѳg̃ĝğġģɠǥǧǵ̀g̀гѓғҕґĥħȟḫḥḩһхiìíîïĩīĭįǐɨịıӣиӥйїіĵǰɉj́јķƙǩḳk̂̄̀ḱk̂k̄k̀кӄҝҡҟқќĺļľłl̂лљӆḿṁмñńņňɲǹn̂ṇṅ̄n̄нњңӊҥԋӈòóôõöọ̈ōŏőơǫọоӧөӫҩƥṗṕпҧрԛŕŗřrɽśŝşšșṡṣs̀сҫшщṭţťŧƭʈțṫt̀ẗтԏҭùúûüũūŭůűųưʉụu̇̄u̇ụ̈ụ̄уӱӯўӳүұювŵẁẃẅԝẋҳýŷÿƴỳỹȳыӹѵźżžz̆ƶǯẑz̧̄̆ž̧z̄z̈жҗӝӂзӟӡѕæӕßþĳЮœ"
    Dim AllDoNums As Double = 1
    Dim AppIsRun As Boolean = False
    ''' <summary>
    ''' Jet OLE DB connection to CnLib.Dll beside the executable; RepTxt creates and opens a fresh
    ''' connection on each call and closes it after its loop.
    ''' </summary>
    Dim ConnStr As String = "provider=microsoft.jet.oledb.4.0;data source=" & Application.StartupPath & "\CnLib.Dll"
    Dim Conn As OleDbConnection
    ''' <summary>
    ''' Raised from worker threads with the source word and the worker's reply, and once on the
    ''' calling thread with "#RunOver#" in both arguments when Getlist ends.
    ''' </summary>
    Public Event Settle(ByVal source As String, ByVal re As String)

    ''' <summary>
    ''' Getlist reads this before each word; it starts False, and setting it False ends the run at
    ''' the next word.
    ''' </summary>
    Property _AppIsRun() As Boolean
        Get
            Return AppIsRun
        End Get
        Set(ByVal value As Boolean)
            AppIsRun = value
        End Set
    End Property

    Dim rulePause As Boolean = True
    ''' <summary>
    ''' While True, the default, Getlist sleeps one second per word and then moves on, so that word
    ''' is dropped rather than retried.
    ''' </summary>
    Property _RulePause() As Boolean
        Get
            Return rulePause
        End Get
        Set(ByVal value As Boolean)
            rulePause = value
        End Set
    End Property
    Public Sub New()
    End Sub
    Public Sub New(ByVal str As String)
        InputStr = str
    End Sub
    ''' <summary>
    ''' Suffixes are a comma-separated list, lowercased here and matched as given.
    ''' </summary>
    Public Sub New(ByVal str As String, ByVal suff As String)
        InputStr = str
        SelSuff = LCase(suff)
        SuffArr = Split(SelSuff, ",")
    End Sub
    Public Sub SelStr()

    End Sub

    ''' <summary>
    ''' Folding first keeps accented Latin out of the count, so only characters whose Asc code is
    ''' negative make this True; for example "ab" gives 2 = Len 2, so False.
    ''' </summary>
    Private Function IsCN(ByVal str As String) As Boolean
        str = replaceRoman(str)
        If CharacterLen(str) = Len(str) Then
            IsCN = False
        Else
            IsCN = True
        End If
    End Function
    ''' <summary>
    ''' Returns Len plus one for each character whose Asc code is negative, so it exceeds Len
    ''' exactly when at least one such character is present.
    ''' </summary>
    Private Function CharacterLen(ByVal s_str As String) As Integer
        Dim lngLen As Integer
        Dim lngAscLen As Integer
        Dim lngIndex As Integer
        lngLen = Len(s_str)
        For lngIndex = 1 To lngLen
            '判断是否为单字节字符串
            If Asc(Mid$(s_str, lngIndex, 1)) < 0 Then
                lngAscLen = lngAscLen + 1
            End If
        Next
        CharacterLen = lngLen + lngAscLen
    End Function
    ''' <summary>
    ''' Builds every pinyin spelling of the first 100 characters, as a "|"-led list such as
    ''' "|zhongguo|chongguo".
    ''' </summary>
    Private Function RepTxt(ByVal str)
        Conn = New OleDbConnection(ConnStr)
        Conn.Open()
        Dim SourceStr As String
        SourceStr = ""
        For i As Integer = 1 To 100
            If Len(str) < i Then Exit For
            Dim nC As String
            Dim sqlstr As String
            nC = Mid(str, i, 1)
            sqlstr = "select pinyin from CnStr where CnChar=?"
            Try
                Dim cmd As New OleDbCommand(sqlstr, Conn)
                cmd.Parameters.AddWithValue("@CnChar", nC)
                Dim dr As OleDbDataReader = cmd.ExecuteReader
                If dr.Read() AndAlso Not IsDBNull(dr.Item(0)) Then
                    ' A stored pinyin value must be a "|"-led list of readings, because chongzuPY
                    ' skips whatever comes before the first "|".
                    SourceStr = chongzuPY(SourceStr, dr.Item(0))
                Else
                    ' A character with no pinyin row is kept verbatim as its only reading.
                    SourceStr = chongzuPY(SourceStr, "|" + nC)
                End If
                dr.Close()
            Catch ex As Exception
                ' A failed lookup keeps the character, as one without pinyin is kept.
                SourceStr = chongzuPY(SourceStr, "|" + nC)
            End Try
        Next
        Conn.Close()
        RepTxt = ReplaceC(SourceStr)
        ' ReplaceC starts its output with "|" followed by the empty first entry, which gives "||";
        ' collapsing restores a single leading separator.
        Do While InStr(RepTxt, "||") <> 0
            RepTxt = Replace(RepTxt, "||", "|")
        Loop
    End Function

    ''' <summary>
    ''' Cross product of two "|"-led reading lists. Index 0 is the empty piece before the first "|",
    ''' so it is skipped. For example, "|zhong|chong" with "|guo" gives "|zhongguo|chongguo".
    ''' </summary>
    Private Function chongzuPY(ByVal str1, ByVal str2)
        Dim rei, rej As Integer
        Dim Arr1 As Array
        Dim Arr2 As Array
        Dim SArr As String = ""
        ' The first character seeds the list with its own readings.
        If str1 = "" Then
            chongzuPY = str2
            Exit Function
        End If
        Arr1 = Split(str1, "|")
        Arr2 = Split(str2, "|")
        For rei = 1 To UBound(Arr1)
            For rej = 1 To UBound(Arr2)
                SArr = SArr & "|" & Arr1(rei) & Arr2(rej)
            Next
        Next
        chongzuPY = SArr
    End Function

    Private Function ReplaceNoStr(ByVal str As String)
        Dim Rc As String = LCase(str)
        ' Any character outside the kept set (listed letters, ASCII letters, digits, hyphen,
        ' common CJK) becomes a space, so OrderRemove can split on it.
        Rc = Regex.Replace(Rc, "[^" & AllSp & "a-zA-Z0-9\-\u4e00-\u9fa5]", " ")
        ReplaceNoStr = Rc
    End Function
    ''' <summary>
    ''' Each word is preceded by a line break, so a non-empty result starts with one.
    ''' </summary>
    Public Function GetStr() As String
        GetStr = ""
        Dim MyList As List(Of String) = OrderRemove(InputStr)
        For Each str As String In MyList
            GetStr = GetStr & vbCrLf & str
        Next
    End Function
    Public Sub Getlist()
        Dim re As String
        Dim sn As String = InputStr
        re = ""
        Dim MyList As List(Of String) = OrderRemove(sn)

        For Each str As String In MyList.Distinct

            ' The event reports the cleaned but unfolded word str, while candidates are built from
            ' the folded re.
            re = replaceRoman(str)
            If AppIsRun = False Then Exit For
            If rulePause = True Then
                Threading.Thread.Sleep(1000)
            Else
                If IsCN(re) Then
                    re = RepTxt(re)
                    ' U(0) is the empty piece before the leading "|"; the length test below
                    ' excludes it.
                    Dim U As Array = Split(re, "|")
                    For i As Integer = 0 To UBound(U)
                        If Len(U(i)) < 16 And Len(U(i)) >= 2 Then
                            For j As Integer = 0 To UBound(SuffArr)
                                If SuffArr(j) <> "" Then
                                    ' Each candidate waits half a second before its thread starts,
                                    ' which spaces the starts apart.
                                    Threading.Thread.Sleep(500)
                                    ReturnResult(str, U(i) & SuffArr(j))
                                End If
                            Next
                        End If
                    Next

                Else
                    If Len(re) < 16 And Len(re) >= 2 Then
                        For i As Integer = 0 To UBound(SuffArr)
                            If SuffArr(i) <> "" Then
                                Threading.Thread.Sleep(500)
                                ReturnResult(str, re & SuffArr(i))
                            End If
                        Next

                    End If
                End If
            End If
        Next
        ' Started threads are not awaited, so Settle results can still arrive after this marker.
        RaiseEvent Settle("#RunOver#", "#RunOver#")
    End Sub

    Private Sub ReturnResult(ByVal s As String, ByVal d As String)
        ' The handler is attached before Start so a fast reply is not missed.
        Dim ExD As New InDomain(s, d)
        Dim Dth As New Threading.ThreadStart(AddressOf ExD.Run)
        Dim Dt As New Threading.Thread(Dth)
        AddHandler ExD.MyEvent, AddressOf MyDomain_MyEvent
        Dt.Start()
    End Sub
    Private Sub MyDomain_MyEvent(ByVal s As String, ByVal d As String)
        RaiseEvent Settle(s, d)
    End Sub
    '=========================库内方法============================
    Private Function ReplaceC(ByVal str As String) As String
        ' Keeps the first occurrence of each entry in order; for example "|ab|ab" becomes "||ab".
        ' On an exception the input comes back unchanged.
        Dim myStr As String = str
        Try
            Dim myarr As Array
            myarr = Split(myStr, "|")

            '数组转换泛型
            Dim mylist As New List(Of String)
            For Each s As String In myarr
                mylist.Add(s)
            Next
            myStr = ""
            For Each s As String In mylist.Distinct
                myStr = myStr & "|" & s
            Next
        Catch ex As Exception

        End Try
        ReplaceC = myStr
    End Function

    ''' <summary>
    ''' Double-byte words are kept only up to four characters; other words are kept at any length.
    ''' Duplicates are removed in first-seen order.
    ''' </summary>
    Private Function OrderRemove(ByVal str As String) As List(Of String)
        Dim SmyStr As String = ReplaceNoStr(str)
        Dim MyArr As Array
        MyArr = Split(SmyStr, " ")
        Dim MyList, MyList2 As New List(Of String)
        For Each word As String In MyArr
            word = ReplaceLr(word)
            If word = "" Then
            ElseIf IsCN(word) Then
                If Len(word) <= 4 Then MyList.Add(word)
            Else
                MyList.Add(word)
            End If
        Next
        For Each word As String In MyList.Distinct
            MyList2.Add(word)
        Next

        Return MyList2
    End Function

    ''' <summary>
    ''' Collapses runs of hyphens and trims them from both ends; for example "--a--b-" becomes
    ''' "a-b".
    ''' </summary>
    Private Function ReplaceLr(ByVal str As String) As String
        Dim MyStr As String = str
        Try
            Do While InStr(MyStr, "--") <> 0
                MyStr = Replace(MyStr, "--", "-")
            Loop
            Do While Left(MyStr, 1) = "-"
                MyStr = Right(MyStr, Len(MyStr) - 1)
            Loop
            Do While Right(MyStr, 1) = "-"
                MyStr = Left(MyStr, Len(MyStr) - 1)
            Loop
        Catch ex As Exception

        End Try
        Return MyStr
    End Function
    ''' <summary>
    ''' Lowercases, replaces each listed accented or Cyrillic letter with one ASCII letter, expands
    ''' ligatures to two letters and removes apostrophes. If a step throws, the text folded so far
    ''' is returned.
    ''' </summary>
    Public Function replaceRoman(ByVal Str As String) As String
        Dim SReplaceStr As String = LCase(Str)
        Try
            SReplaceStr = Regex.Replace(SReplaceStr, "[àáâãäåāăąǟȧⱥḁạ̈a̋ǎаӓӑәӛяѫ]", "a")
            SReplaceStr = Regex.Replace(SReplaceStr, "[ɓƀḃб]", "b")
            SReplaceStr = Regex.Replace(SReplaceStr, "[çćĉċčƈc̣̄̀̆c̣c̄c̈c̀c̆ç̆ћцҵчҷӌӵҹҽҿ]", "c")
            SReplaceStr = Regex.Replace(SReplaceStr, "[ḍďđɖɗḋḑd̂дђџ]", "d")
            SReplaceStr = Regex.Replace(SReplaceStr, "[èéêëēĕėęěẹẽеӗёєэѣ]", "e")
            SReplaceStr = Regex.Replace(SReplaceStr, "[ƒḟf̀фѳ]", "f")
            SReplaceStr = Regex.Replace(SReplaceStr, "[g̃ĝğġģɠǥǧǵ̀g̀гѓғҕґ]", "g")
            SReplaceStr = Regex.Replace(SReplaceStr, "[ĥħȟḫḥḩһх]", "h")
            SReplaceStr = Regex.Replace(SReplaceStr, "[iìíîïĩīĭįǐɨịıӣиӥйїі]", "i")
            SReplaceStr = Regex.Replace(SReplaceStr, "[ĵǰɉj́ј]", "j")
            SReplaceStr = Regex.Replace(SReplaceStr, "[ķƙǩḳk̂̄̀ḱk̂k̄k̀кӄҝҡҟқќ]", "k")
            SReplaceStr = Regex.Replace(SReplaceStr, "[ĺļľłl̂лљӆ]", "l")
            SReplaceStr = Regex.Replace(SReplaceStr, "[ḿṁм]", "m")
            SReplaceStr = Regex.Replace(SReplaceStr, "[ñńņňɲǹn̂ṇṅ̄n̄нњңӊҥԋӈ]", "n")
            SReplaceStr = Regex.Replace(SReplaceStr, "[òóôõöọ̈ōŏőơǫọоӧөӫҩ]", "o")
            SReplaceStr = Regex.Replace(SReplaceStr, "[ƥṗṕпҧр]", "p")
            SReplaceStr = Regex.Replace(SReplaceStr, "[ԛ]", "q")
            SReplaceStr = Regex.Replace(SReplaceStr, "[ŕŗřrɽ]", "r")
            SReplaceStr = Regex.Replace(SReplaceStr, "[śŝşšșṡṣs̀сҫшщ]", "s")
            SReplaceStr = Regex.Replace(SReplaceStr, "[ṭţťŧƭʈțṫt̀ẗтԏҭ]", "t")
            SReplaceStr = Regex.Replace(SReplaceStr, "[ùúûüũūŭůűųưʉụu̇̄u̇ụ̈ụ̄уӱӯўӳүұю]", "u")
            SReplaceStr = Regex.Replace(SReplaceStr, "[в]", "v")
            SReplaceStr = Regex.Replace(SReplaceStr, "[[ŵẁẃẅԝ]", "w")
            SReplaceStr = Regex.Replace(SReplaceStr, "[ẋҳ]", "x")
            SReplaceStr = Regex.Replace(SReplaceStr, "[ýŷÿƴỳỹȳыӹѵ]", "y")
            SReplaceStr = Regex.Replace(SReplaceStr, "[źżžz̆ƶǯẑz̧̄̆ž̧z̄z̈жҗӝӂзӟӡѕ]", "z")
            '通用音标修整
            SReplaceStr = Regex.Replace(SReplaceStr, "[æӕ]", "ae")
            SReplaceStr = Regex.Replace(SReplaceStr, "[ß]", "ss")
            SReplaceStr = Regex.Replace(SReplaceStr, "[þ]", "th")
            SReplaceStr = Regex.Replace(SReplaceStr, "[ĳ]", "ij")
            SReplaceStr = Regex.Replace(SReplaceStr, "[Ю]", "io")
            SReplaceStr = Regex.Replace(SReplaceStr, "[œ]", "oe")
            SReplaceStr = Regex.Replace(SReplaceStr, "[']", "")
        Catch ex As Exception
        End Try
        Return SReplaceStr
    End Function
End Class

'只使用一个线程的类
Class InDomain
    ''' <summary>
    ''' One instance serves one candidate; it carries the source word so replies from SingleDomain
    ''' can be matched back to it.
    ''' </summary>
    Public Event MyEvent(ByVal s As String, ByVal nReturn As String)
    Public Sub New(ByVal s As String, ByVal d As String)
        Source = s
        NowDomain = d
    End Sub
    Private Source As String = ""
    Private NowDomain As String = ""
    ''' <summary>
    ''' Runs on the thread ReturnResult started and starts a second thread for the SingleDomain
    ''' work, subscribing before Start.
    ''' </summary>
    Public Sub Run()
        Dim SDomain As New SingleDomain(NowDomain)
        Dim Dth As New Threading.ThreadStart(AddressOf SDomain.TsoDomain)
        Dim Dt As New Threading.Thread(Dth)
        AddHandler SDomain.MyEvent, AddressOf MyDomain_MyEvent
        Dt.Start()
    End Sub

    ''' <summary>
    ''' Called on the SingleDomain thread; it attaches the source word and passes the reply on to
    ''' Latina.
    ''' </summary>
    Private Sub MyDomain_MyEvent(ByVal re As String)
        RaiseEvent MyEvent(Source, re)
    End Sub
End Class
