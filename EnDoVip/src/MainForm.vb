' Generates candidate domain names from a chosen pair of lengths, a combination pattern and a
' suffix, checks them on a background thread and sorts each result into one of two lists. The
' Start button builds a ByGroup worker, subscribes MyRule_MyEvent and runs it on a new thread.
' Each raised string is marshalled to the UI thread into FillList, which splits it and appends a
' row to the registered or the unregistered list. The flags AppIsRun and rulePause, declared
' outside this class, drive start, pause and resume, and the other buttons clear the run flag or
' export either list to CSV.
Imports System.Threading

Public Class MainForm
    ''' <summary>
    ''' Serial number for the registered list; reset at the start of each run and incremented before
    ''' every row is added, so rows are numbered from 1.
    ''' </summary>
    Dim ListI As Integer = 0
    ''' <summary>
    ''' Serial number for the unregistered list, kept the same way as ListI.
    ''' </summary>
    Dim NoRegNum As Integer = 0
    Delegate Sub DelegateHandler(ByVal str As String)
    Delegate Sub DelegateHandlerLi(ByVal str As ArrayList)
    Dim MyDelegate As ThreadStart
    Dim MyThread As Thread
    ''' <summary>
    ''' Last lookup address opened from the unregistered list; ListViewNF2_ItemSelect compares
    ''' against it so the same address is not opened twice in a row.
    ''' </summary>
    Dim NowOpenUrl As String = ""

    Private Sub MainForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.MaximizedBounds = Screen.PrimaryScreen.WorkingArea
        Dim fmset As New MoluForm.FormSet(Me, True, Me.Text, True)
        fmset._CtrlType = MoluForm.FormCtrl.CtlType.NewCtrl
        With Me.ListViewNF1
            .Columns.Add("序号")
            .Columns.Add("域名")
            .Columns.Add("查询结果")
            .Columns.Add("注册时间")
            .Columns.Add("更新时间")
            .Columns.Add("到期时间")
            .GridLines = True
            .View = View.Details
        End With

        With Me.ListViewNF2
            .Columns.Add("序号")
            .Columns.Add("域名")
            .Columns.Add("查询结果")
            .Columns.Add("立即注册")
            .GridLines = True
            .View = View.Details
        End With
        Me.WebBrowser1.Url = New Uri("http://www.domainshop.example/client/EnVip.asp")
        Dim Dm As New DoLib.domain
        Dim SuffStr As String = Dm.SuffStr()
        ' The suffix list arrives pipe-separated and is passed to MyComo1 comma-separated.
        SuffStr = SuffStr.Replace("|", ",")
        Me.MyComo1._CmList = SuffStr
    End Sub

    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click

    End Sub

    Private Sub NewBtn1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewBtn1.Click
        Try
            ' Only the first click starts a run; while AppIsRun stays true, later clicks just
            ' toggle rulePause and switch the button between pause and resume.
            If AppIsRun = False Then
                ListI = 0
                NoRegNum = 0
                ListViewNF1.Items.Clear()
                ListViewNF2.Items.Clear()
                AppIsRun = True
                Dim LengthA As String = WordLength(Me.ComBox4._MyLabelT)
                Dim LengthB As String = WordLength(Me.ComBox1._MyLabelT)
                ' WordLength hands back the placeholder label when no length is picked; either box
                ' unset aborts and puts AppIsRun back to False so the next click can start again.
                If LengthA = "字符长度" Or LengthB = "字符长度" Then
                    MsgBox("请选择字符长度")
                    AppIsRun = False
                    Exit Sub
                End If
                Dim Pattern As String = Me.ComBox2._MyLabelT

                If Pattern = "组合方式" Then
                    MsgBox("请选择组合方式")
                    AppIsRun = False
                    Exit Sub
                End If
                Dim DomType As String = Me.MyComo1._selDo
                Dim mr As New ByGroup(LengthA, LengthB, Pattern, DomType)
                AddHandler mr.MyEvent, AddressOf MyRule_MyEvent
                ' The thread object is not stored; the form learns of progress and completion only
                ' through MyEvent.
                Dim newThread As New Thread(New ThreadStart(AddressOf mr.Run))
                newThread.Start()
                Me.NewBtn1._bIco = My.Resources.playback_pause_icon_32
                Me.NewBtn1._MyLabelT = "暂停"
                rulePause = False
            Else
                If rulePause = False Then
                    Me.NewBtn1._bIco = My.Resources.playback_play_icon_32
                    Me.NewBtn1._MyLabelT = "继续"
                    rulePause = True
                Else
                    Me.NewBtn1._bIco = My.Resources.playback_pause_icon_32
                    Me.NewBtn1._MyLabelT = "暂停"
                    rulePause = False
                End If
            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Sub NewBtn1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewBtn1.Load

    End Sub

    Private Sub ComBox2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComBox2.Load

    End Sub

    Private Sub ComBox2_MyEvents(ByVal re As String) Handles ComBox2.MyEvents

    End Sub
    Private Sub MyRule_MyEvent(ByVal re As String)
        Try
            Dim MyDH As New DelegateHandler(AddressOf FillList)
            ' ByGroup.Run raises these on its own thread; they are marshalled to the UI thread here.
            ' Invoke waits, so the worker stays blocked until FillList has added the row.
            Me.Invoke(MyDH, re)
        Catch ex As Exception

        End Try
    End Sub
    Private Sub FillList(ByVal Dnall As String)
        Dim DL As Array
        Dim Dn, Dre, Dlt, Dr, Dsl As String
        Dim Rl(), Rni() As String
        Try
            If Dnall = "#RunOver#" Then
                NewBtn1._bIco = My.Resources.playback_play_icon_16
                NewBtn1._MyLabelT = "开始"
                rulePause = False
                Exit Sub
            End If
            ' Expects at least five pipe-separated fields: name, result, registered, updated and
            ' expiry; a shorter string makes the indexing throw, and the catch drops that row. For
            ' example "ab.com|已被注册|d1|d2|d3" becomes row ListI+1 in the first list.
            DL = Split(Dnall, "|")
            Dn = DL(0)
            Dre = DL(1)
            Dlt = DL(2)
            Dr = DL(3)
            Dsl = DL(4)
            '替换空格
            Dn = Replace(Replace(Replace(Dn, " ", ""), vbCr, ""), vbLf, "")
            ' Only this exact result text counts as registered; every other result goes to the
            ' second list, with its three date fields discarded.
            If Dre = "已被注册" Then
                ListI += 1
                ReDim Rl(0 To 5)
                Rl(0) = ListI
                Rl(1) = Dn
                Rl(2) = Dre
                Rl(3) = Dlt
                Rl(4) = Dr
                Rl(5) = Dsl
                Me.ListViewNF1.WiList = Rl
            Else
                NoRegNum += 1
                ReDim Rni(0 To 3)
                Rni(0) = NoRegNum
                Rni(1) = Dn
                Rni(2) = Dre
                Rni(3) = "点击注册"
                Me.ListViewNF2.WiList = Rni
            End If
        Catch ex As Exception
        End Try
    End Sub
    Private Sub ListViewNF2_ItemSelect(ByVal id As Integer, ByVal str As String) Handles ListViewNF2.ItemSelect
        ' Column 1 of the selected row holds the domain name.
        Dim nmi As String = Me.ListViewNF2.SelectedItems(0).SubItems(1).Text
        Select Case str
            Case "点击注册"
                ' Selecting the same row repeatedly alternates: the first select opens the lookup
                ' page, the second only clears NowOpenUrl, and the third opens it again.
                If NowOpenUrl <> "http://www.domainshop.example/Dosearch.asp?domain=" & nmi Then
                    NowOpenUrl = "http://www.domainshop.example/Dosearch.asp?domain=" & nmi
                    Process.Start(NowOpenUrl)
                Else
                    NowOpenUrl = ""
                End If
        End Select
    End Sub

    Private Sub NewBtn2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewBtn2.Click
        NewBtn1._bIco = My.Resources.playback_play_icon_16
        NewBtn1._MyLabelT = "开始"
        ' Clears only AppIsRun, so the next Start click begins a fresh run and resets both
        ' counters and lists.
        AppIsRun = False
    End Sub

    Private Sub NewBtn2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewBtn2.Load

    End Sub

    Private Sub NewBtn3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewBtn3.Click
        ' Writes the registered list to CSV, passing the label as the name argument.
        Me.ListViewNF1.SaveToCsv("已注册域名")
    End Sub

    Private Sub NewBtn3_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewBtn3.Load

    End Sub

    Private Sub NewBtn4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewBtn4.Click
        Me.ListViewNF2.SaveToCsv("未注册域名")
    End Sub

    Private Sub ComBox4_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComBox4.Load

    End Sub
End Class
