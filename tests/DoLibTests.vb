''' <summary>
''' The library's jobs, called as its callers call them.
''' </summary>
Public Class DoLibTests
    <Fact>
    Public Sub GetStrListsEachWordOnce()
        Dim Lt As New DoLib.Latina("Hello, WORLD!  hello --re--use-- ab_cd 中国 中华人民共和国 ---")
        ' The expected list has each word once and in lower case ("Hello" and "hello" give one
        ' entry). "--re--use--" becomes "re-use", "ab_cd" gives two words, and the longer Chinese
        ' run and "---" are absent.
        Assert.Equal(Join({"", "hello", "world", "re-use", "ab", "cd", "中国"}, vbCrLf), Lt.GetStr())
    End Sub

    <Fact>
    Public Sub ReplaceRomanGivesPlainLatin()
        Assert.Equal("nandu strasse oeuvre moskva", New DoLib.Latina().replaceRoman("Ñandú Straße Œuvre Москва"))
    End Sub

    ''' <summary>
    ''' Settle may be raised from other threads, so adding is locked; checks can still report after
    ''' Getlist returns, so results are collected for a fixed second.
    ''' </summary>
    Private Function Settled(ByVal Lt As DoLib.Latina) As List(Of String)
        Dim Results As New List(Of String)
        AddHandler Lt.Settle, Sub(source, re)
                                  SyncLock Results
                                      Results.Add(source & ">" & re)
                                  End SyncLock
                              End Sub
        Lt.Getlist()
        Threading.Thread.Sleep(1000)
        Return Results
    End Function

    <Fact>
    Public Sub GetlistChecksEachSpellingWithEachSuffix()
        StartWhois()
        Dim Lt As New DoLib.Latina("Café 长 x", ".com,.net")
        Lt._AppIsRun = True
        Lt._RulePause = False
        Dim Results As List(Of String) = Settled(Lt)
        ' Seven counts every line received, including the "#RunOver#" marker.
        Assert.Equal(7, Results.Count)
        Assert.Contains("café>cafe.com|已被注册|1994-10-05|2024-09-12|2031-10-05", Results)
        Assert.Contains("café>cafe.net|未被注册|||", Results)
        Assert.Contains("长>chang.net|未被注册|||", Results)
        Assert.Contains("长>zhang.com|未被注册|||", Results)
        Assert.Contains("#RunOver#>#RunOver#", Results)
        ' Every lookup closes what it opened on the pinyin table.
        Assert.Empty(IO.Directory.GetFiles("/proc/self/fd").Where(Function(f) New Mono.Unix.UnixSymbolicLinkInfo(f).ContentsPath.EndsWith("CnLib.Dll")))
        ' A character with no pinyin stays as it is, like one that the table lacks.
        Dim Table As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & Application.StartupPath & "/CnLib.Dll")
        Table.Open()
        ' The row is written to the table file that Latina reads, and the Finally block deletes it
        ' so that other runs see the table unchanged.
        Dim Sql As New Mono.Data.Sqlite.SqliteCommand("insert into CnStr values ('乂', null)", Table)
        Sql.ExecuteNonQuery()
        Try
            Lt = New DoLib.Latina("长乂", ".com")
            Lt._AppIsRun = True
            Lt._RulePause = False
            Assert.Contains("长乂>chang乂.com|未被注册|||", Settled(Lt))
        Finally
            Sql.CommandText = "delete from CnStr where CnChar = '乂'"
            Sql.ExecuteNonQuery()
            Table.Close()
        End Try
    End Sub

    <Fact>
    Public Sub GetlistStopsWhenNotRunAndSkipsWhenPaused()
        Dim Lt As New DoLib.Latina("cafe", ".com")
        ' _AppIsRun is still at its default, so only the end marker arrives. In the second run
        ' _RulePause is not cleared, and again only the marker arrives.
        Assert.Equal({"#RunOver#>#RunOver#"}, Settled(Lt))
        Lt._AppIsRun = True
        Assert.Equal({"#RunOver#>#RunOver#"}, Settled(Lt))
    End Sub

    <Fact>
    Public Sub SuffStrGivesTheSuffixesOfTheSettings()
        Assert.Equal("COM|NET", New DoLib.domain().SuffStr())
    End Sub

    Private Shared Sub CheckGosun()
        ' The callback runs in the other domain and cannot return a value, so the result is stored
        ' there with SetData and read back with GetData.
        AppDomain.CurrentDomain.SetData("re", Whois("gosun.com"))
    End Sub

    Private Shared Function Whois(ByVal Domain As String) As String
        Dim Result As String = ""
        Dim SDomain As New DoLib.SingleDomain(Domain)
        ' TsoDomain raises MyEvent before it returns, so Result is set when it is returned.
        AddHandler SDomain.MyEvent, Sub(re) Result = re
        SDomain.TsoDomain()
        Return Result
    End Function

    <Fact>
    Public Sub SingleDomainTellsTakenFreeAndFailed()
        StartWhois()
        ' Each date is the first ten characters after its key, so "1998-04-02T00:00:00Z" gives
        ' "1998-04-02".
        Assert.Equal("gosun.com|已被注册|1998-04-02|2024-03-05|2027-04-02", Whois("gosun.com"))
        Assert.Equal("nosuchname.com|未被注册|||", Whois("nosuchname.com"))
        ' Checked in a domain of its own, whose settings point at a port where nothing listens.
        Dim Settings As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Unreachable.config")
        IO.File.WriteAllText(Settings, "<configuration><appSettings><add key=""WhoisServer"" value=""127.0.0.1"" />" &
                                       "<add key=""WhoisPort"" value=""4398"" /></appSettings></configuration>")
        ' ConfigurationManager reads the settings of its own AppDomain. This domain sees port
        ' 4398, the connection fails, the reply stays empty, and SingleDomain reports 查询失败.
        Dim Other As AppDomain = AppDomain.CreateDomain("Unreachable", Nothing, New AppDomainSetup With {
            .ApplicationBase = AppDomain.CurrentDomain.BaseDirectory, .ConfigurationFile = Settings})
        Other.DoCallBack(AddressOf CheckGosun)
        Assert.Equal("gosun.com|查询失败|||", Other.GetData("re"))
        AppDomain.Unload(Other)
    End Sub
End Class
