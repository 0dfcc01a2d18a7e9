''' <summary>
''' The program's jobs, run through MainForm as its user runs them.
''' </summary>
Public Class EnDoVipTests
    ''' <summary>
    ''' Joins each row's cell texts with "|", so a whole ListView can be checked against a string
    ''' array in one assert. A list with no rows gives an empty array.
    ''' </summary>
    Private Function Rows(ByVal List As ListView) As String()
        Return List.Items.Cast(Of ListViewItem).Select(Function(r) Join(r.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(c) c.Text).ToArray(), "|")).ToArray()
    End Function

    <Fact>
    Public Sub MainWindowOpensInItsFrame()
        Dim F As New EnDoVip.MainForm
        F.Show()
        Assert.Equal(FormBorderStyle.None, F.FormBorderStyle)
        ' Takes the title bar to be the control at the top edge with exactly four children. First
        ' throws if no control matches, and that fails the test.
        Dim Bar As Control = F.Controls.Cast(Of Control).First(Function(c) c.Top = 0 AndAlso c.Controls.Count = 4)
        Assert.Equal({"英文域名批量查询（VIP版）", "×", "□", "—"}, Bar.Controls.Cast(Of Control).Select(Function(c) c.Text))
        Assert.Equal(6, F.ListViewNF1.Columns.Count)
        Assert.Equal("立即注册", F.ListViewNF2.Columns(3).Text)
        Assert.Equal("COM,NET", F.MyComo1._CmList)
        F.Close()
    End Sub

    <Fact>
    Public Sub ChoicesBecomeTheLabels()
        Dim F As New EnDoVip.MainForm
        F.Show()
        Dim Chosen As String = ""
        ' The handler copies the text that the event raises into a local variable, so it can be
        ' checked once the click has run.
        AddHandler F.ComBox2.MyEvents, Sub(re) Chosen = re
        F.ComBox2.Choices.Items(1).PerformClick()
        Assert.Equal("A-B", Chosen)
        Assert.Equal("A-B", F.ComBox2._MyLabelT)
        ' Sets the index directly instead of clicking, to show that the chosen suffix follows it
        ' with a leading dot.
        F.MyComo1.SelectedIndex = 1
        Assert.Equal(".NET", F.MyComo1._selDo)
        F.Close()
    End Sub

    <Fact>
    Public Sub StartChecksEveryNameOfThePattern()
        ' ChosenForm starts the whois server and picks lengths 2 and 3 with pattern "AB". Taken
        ' names then land in ListViewNF1 and free names in ListViewNF2.
        Dim F As EnDoVip.MainForm = ChosenForm(2, 3, "AB")
        ClickOn(F.NewBtn1)
        Assert.Equal("暂停", F.NewBtn1._MyLabelT)
        ' The label goes back to "开始" only when the run ends. WaitFor keeps pumping messages so
        ' the run's updates reach the lists, and it gives up after 30 seconds.
        Assert.True(WaitFor(Function() F.NewBtn1._MyLabelT = "开始"))
        Assert.Equal({"1|gosun.com|已被注册|1998-04-02|2024-03-05|2027-04-02", "2|myweb.com|已被注册|2001-06-12|2025-05-20|2028-06-12",
                      "3|upbox.com|已被注册|2003-09-30|2024-08-14|2026-09-30"}, Rows(F.ListViewNF1))
        Assert.Equal(6, F.ListViewNF2.Items.Count)
        Assert.Equal("6|upweb.com|未被注册|点击注册", Rows(F.ListViewNF2).Last())
        F.Close()
    End Sub

    <Fact>
    Public Sub StartWithoutAPatternShowsItsMessageOnly()
        Dim F As New EnDoVip.MainForm
        F.Show()
        F.ComBox4.Choices.Items(1).PerformClick()
        F.ComBox1.Choices.Items(1).PerformClick()
        ' The answerer must be armed before the click, because the click blocks while its modal
        ' message box is open. The timer then accepts the box from inside that box's message loop.
        Dim Answered As Func(Of Boolean) = AnswerDialog()
        ClickOn(F.NewBtn1)
        Assert.True(Answered())
        Assert.False(EnDoVip.AppIsRun)
        Assert.Equal("开始", F.NewBtn1._MyLabelT)
        F.Close()
    End Sub

    <Fact>
    Public Sub PauseHoldsTheRunUntilResumed()
        Dim F As EnDoVip.MainForm = ChosenForm(5, 6, "ABA")
        ClickOn(F.NewBtn1)
        ClickOn(F.NewBtn1)
        Assert.Equal("继续", F.NewBtn1._MyLabelT)
        ' A condition that never holds just pumps the UI for one second. Two such waits around the
        ' count show that nothing is added while the run is paused.
        WaitFor(Function() False, 1)
        Dim Held As Integer = F.ListViewNF2.Items.Count
        WaitFor(Function() False, 1)
        Assert.Equal(Held, F.ListViewNF2.Items.Count)
        ClickOn(F.NewBtn1)
        Assert.Equal("暂停", F.NewBtn1._MyLabelT)
        Assert.True(WaitFor(Function() F.NewBtn1._MyLabelT = "开始"))
        Assert.Equal(9, F.ListViewNF2.Items.Count)
        ' After resuming, the run finishes all nine free names, numbered from 1.
        Assert.Equal("1|cloudplanetcloud.com|未被注册|点击注册", Rows(F.ListViewNF2).First())
        F.Close()
    End Sub

    <Fact>
    Public Sub EndStopsTheRunAndStartBeginsAnew()
        Dim F As EnDoVip.MainForm = ChosenForm(1, 1, "AAA")
        ClickOn(F.NewBtn1)
        ClickOn(F.NewBtn2)
        Assert.Equal("开始", F.NewBtn1._MyLabelT)
        WaitFor(Function() False, 1)
        ' Fewer than three free rows shows that the end button stopped the run before it finished.
        Assert.True(F.ListViewNF2.Items.Count < 3)
        ClickOn(F.NewBtn1)
        Assert.True(WaitFor(Function() F.NewBtn1._MyLabelT = "开始"))
        ' The second start begins again from the first name, so the rows are numbered from 1 and
        ' not added to the earlier ones.
        Assert.Equal({"1|aaa.com|未被注册|点击注册", "2|iii.com|未被注册|点击注册", "3|xxx.com|未被注册|点击注册"}, Rows(F.ListViewNF2))
        F.Close()
    End Sub

    <Fact>
    Public Sub SavesWriteEachListAsCsv()
        Dim F As New EnDoVip.MainForm
        F.Show()
        F.ListViewNF1.WiList = {"1", "gosun.com", "已被注册", "1998-04-02", "2024-03-05", "2027-04-02"}
        F.ListViewNF2.WiList = {"1", "upweb.com", "未被注册", "点击注册"}
        ' A fresh Guid keeps the file name clear of other runs, and the second file name is built
        ' from the first.
        Dim Taken As String = IO.Path.GetTempPath() & Guid.NewGuid().ToString() & ".csv", Free As String = Taken & ".free.csv"
        Dim Answered As Func(Of Boolean) = AnswerDialog(Taken)
        ClickOn(F.NewBtn3)
        Assert.True(Answered())
        Answered = AnswerDialog(Free)
        ClickOn(F.NewBtn4)
        Assert.True(Answered())
        ' The first line holds the column titles. Each row follows with its cells joined by
        ' commas.
        Assert.Equal({"序号,域名,查询结果,注册时间,更新时间,到期时间", "1,gosun.com,已被注册,1998-04-02,2024-03-05,2027-04-02"}, IO.File.ReadAllLines(Taken))
        Assert.Equal({"序号,域名,查询结果,立即注册", "1,upweb.com,未被注册,点击注册"}, IO.File.ReadAllLines(Free))
        F.Close()
    End Sub

    <Fact>
    Public Sub ClickToRegisterOpensTheShopPage()
        ' A browser opener that writes down the address it is given.
        Dim Bin As String = IO.Path.Combine(IO.Path.GetTempPath(), "opener" & Environment.TickCount)
        IO.Directory.CreateDirectory(Bin)
        ' A shell script named xdg-open writes its first argument to a file. Putting its folder
        ' first on PATH makes the program's page launch run this script. This relies on sh, chmod
        ' and ':' as the PATH separator.
        IO.File.WriteAllText(Bin & "/xdg-open", "#!/bin/sh" & vbLf & "echo ""$1"" > " & Bin & "/opened" & vbLf)
        Process.Start("chmod", "+x " & Bin & "/xdg-open").WaitForExit()
        Environment.SetEnvironmentVariable("PATH", Bin & ":" & Environment.GetEnvironmentVariable("PATH"))
        Dim F As New EnDoVip.MainForm
        F.Show()
        F.ListViewNF2.WiList = {"1", "upweb.com", "未被注册", "点击注册"}
        Dim Row As ListViewItem = F.ListViewNF2.Items(0)
        Row.Selected = True
        ' Aims the click 5 pixels inside the fourth cell. OnMouseClick is called by reflection, in
        ' the same way as ClickOn.
        Dim Cell As Drawing.Rectangle = Row.SubItems(3).Bounds
        GetType(Control).GetMethod("OnMouseClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(
            F.ListViewNF2, {New MouseEventArgs(MouseButtons.Left, 1, Cell.X + 5, Cell.Y + 5, 0)})
        ' The opener runs as a separate process, so the test waits up to 10 seconds for its file.
        Assert.True(WaitFor(Function() IO.File.Exists(Bin & "/opened"), 10))
        Assert.Equal("http://www.domainshop.example/Dosearch.asp?domain=upweb.com", Trim(IO.File.ReadAllLines(Bin & "/opened")(0)))
        F.Close()
    End Sub
End Class
