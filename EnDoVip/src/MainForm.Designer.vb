<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Me.NewBtn3 = New Ctrls.newBtn()
        Me.NewBtn2 = New Ctrls.newBtn()
        Me.NewBtn1 = New Ctrls.newBtn()
        Me.ComBox2 = New Ctrls.ComBox()
        Me.ComBox1 = New Ctrls.ComBox()
        Me.ComBox4 = New Ctrls.ComBox()
        Me.MyComo1 = New Ctrls.MyComo()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.ListViewNF1 = New Ctrls.ListViewNF(Me.components)
        Me.ListViewNF2 = New Ctrls.ListViewNF(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.WebBrowser1 = New System.Windows.Forms.WebBrowser()
        Me.NewBtn4 = New Ctrls.newBtn()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'NewBtn3
        '
        Me.NewBtn3._bIco = CType(resources.GetObject("NewBtn3._bIco"), System.Drawing.Image)
        Me.NewBtn3._MyLabelT = "保存已注册域名"
        Me.NewBtn3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NewBtn3.BackgroundImage = CType(resources.GetObject("NewBtn3.BackgroundImage"), System.Drawing.Image)
        Me.NewBtn3.Location = New System.Drawing.Point(719, 59)
        Me.NewBtn3.Name = "NewBtn3"
        Me.NewBtn3.Size = New System.Drawing.Size(135, 42)
        Me.NewBtn3.TabIndex = 11
        '
        'NewBtn2
        '
        Me.NewBtn2._bIco = CType(resources.GetObject("NewBtn2._bIco"), System.Drawing.Image)
        Me.NewBtn2._MyLabelT = "结束"
        Me.NewBtn2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NewBtn2.BackgroundImage = CType(resources.GetObject("NewBtn2.BackgroundImage"), System.Drawing.Image)
        Me.NewBtn2.Location = New System.Drawing.Point(645, 59)
        Me.NewBtn2.Name = "NewBtn2"
        Me.NewBtn2.Size = New System.Drawing.Size(76, 42)
        Me.NewBtn2.TabIndex = 10
        '
        'NewBtn1
        '
        Me.NewBtn1._bIco = CType(resources.GetObject("NewBtn1._bIco"), System.Drawing.Image)
        Me.NewBtn1._MyLabelT = "开始"
        Me.NewBtn1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NewBtn1.BackgroundImage = CType(resources.GetObject("NewBtn1.BackgroundImage"), System.Drawing.Image)
        Me.NewBtn1.Location = New System.Drawing.Point(572, 59)
        Me.NewBtn1.Name = "NewBtn1"
        Me.NewBtn1.Size = New System.Drawing.Size(76, 42)
        Me.NewBtn1.TabIndex = 9
        '
        'ComBox2
        '
        Me.ComBox2._bIco = CType(resources.GetObject("ComBox2._bIco"), System.Drawing.Image)
        Me.ComBox2._MyLabelT = "组合方式"
        Me.ComBox2._StrList = "AB,A-B,AAB,ABB,ABA,AAA"
        Me.ComBox2.BackgroundImage = CType(resources.GetObject("ComBox2.BackgroundImage"), System.Drawing.Image)
        Me.ComBox2.Location = New System.Drawing.Point(283, 65)
        Me.ComBox2.Name = "ComBox2"
        Me.ComBox2.Size = New System.Drawing.Size(124, 32)
        Me.ComBox2.TabIndex = 7
        '
        'ComBox1
        '
        Me.ComBox1._bIco = CType(resources.GetObject("ComBox1._bIco"), System.Drawing.Image)
        Me.ComBox1._MyLabelT = "字符长度"
        Me.ComBox1._StrList = "一位单词,两位单词,三位单词,四位单词,五位单词,六位单词,七位单词,八位单词,九位单词," & _
            "十位单词"
        Me.ComBox1.BackgroundImage = CType(resources.GetObject("ComBox1.BackgroundImage"), System.Drawing.Image)
        Me.ComBox1.Location = New System.Drawing.Point(155, 65)
        Me.ComBox1.Name = "ComBox1"
        Me.ComBox1.Size = New System.Drawing.Size(122, 32)
        Me.ComBox1.TabIndex = 6
        '
        'ComBox4
        '
        Me.ComBox4._bIco = CType(resources.GetObject("ComBox4._bIco"), System.Drawing.Image)
        Me.ComBox4._MyLabelT = "字符长度"
        Me.ComBox4._StrList = "一位单词,两位单词,三位单词,四位单词,五位单词,六位单词,七位单词,八位单词,九位单词," & _
            "十位单词"
        Me.ComBox4.BackgroundImage = CType(resources.GetObject("ComBox4.BackgroundImage"), System.Drawing.Image)
        Me.ComBox4.Location = New System.Drawing.Point(27, 65)
        Me.ComBox4.Name = "ComBox4"
        Me.ComBox4.Size = New System.Drawing.Size(122, 32)
        Me.ComBox4.TabIndex = 5
        '
        'MyComo1
        '
        Me.MyComo1._CmList = "COM,NET"
        Me.MyComo1._MaxHi = "291"
        Me.MyComo1._selDo = ".COM"
        Me.MyComo1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MyComo1.Location = New System.Drawing.Point(413, 64)
        Me.MyComo1.Name = "MyComo1"
        Me.MyComo1.Size = New System.Drawing.Size(158, 33)
        Me.MyComo1.TabIndex = 4
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.InitialImage = CType(resources.GetObject("PictureBox1.InitialImage"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(9, 113)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(990, 4)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 12
        Me.PictureBox1.TabStop = False
        '
        'ListViewNF1
        '
        Me.ListViewNF1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ListViewNF1.FullRowSelect = True
        Me.ListViewNF1.Location = New System.Drawing.Point(27, 136)
        Me.ListViewNF1.Name = "ListViewNF1"
        Me.ListViewNF1.Size = New System.Drawing.Size(515, 335)
        Me.ListViewNF1.TabIndex = 13
        Me.ListViewNF1.UseCompatibleStateImageBehavior = False
        Me.ListViewNF1.WiList = New String(-1) {}
        '
        'ListViewNF2
        '
        Me.ListViewNF2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListViewNF2.FullRowSelect = True
        Me.ListViewNF2.Location = New System.Drawing.Point(557, 136)
        Me.ListViewNF2.Name = "ListViewNF2"
        Me.ListViewNF2.Size = New System.Drawing.Size(424, 335)
        Me.ListViewNF2.TabIndex = 14
        Me.ListViewNF2.UseCompatibleStateImageBehavior = False
        Me.ListViewNF2.WiList = New String(-1) {}
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.WebBrowser1)
        Me.Panel1.Location = New System.Drawing.Point(27, 486)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(954, 26)
        Me.Panel1.TabIndex = 15
        '
        'WebBrowser1
        '
        Me.WebBrowser1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WebBrowser1.Location = New System.Drawing.Point(0, 0)
        Me.WebBrowser1.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser1.Name = "WebBrowser1"
        Me.WebBrowser1.ScrollBarsEnabled = False
        Me.WebBrowser1.Size = New System.Drawing.Size(952, 24)
        Me.WebBrowser1.TabIndex = 12
        Me.WebBrowser1.Url = New System.Uri("", System.UriKind.Relative)
        '
        'NewBtn4
        '
        Me.NewBtn4._bIco = CType(resources.GetObject("NewBtn4._bIco"), System.Drawing.Image)
        Me.NewBtn4._MyLabelT = "保存未注册域名"
        Me.NewBtn4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NewBtn4.BackgroundImage = CType(resources.GetObject("NewBtn4.BackgroundImage"), System.Drawing.Image)
        Me.NewBtn4.Location = New System.Drawing.Point(851, 59)
        Me.NewBtn4.Name = "NewBtn4"
        Me.NewBtn4.Size = New System.Drawing.Size(135, 42)
        Me.NewBtn4.TabIndex = 16
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1008, 535)
        Me.Controls.Add(Me.NewBtn4)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.NewBtn3)
        Me.Controls.Add(Me.NewBtn2)
        Me.Controls.Add(Me.NewBtn1)
        Me.Controls.Add(Me.ComBox2)
        Me.Controls.Add(Me.ComBox1)
        Me.Controls.Add(Me.ComBox4)
        Me.Controls.Add(Me.MyComo1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.ListViewNF1)
        Me.Controls.Add(Me.ListViewNF2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "MainForm"
        Me.Text = "英文域名批量查询（VIP版）"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MyComo1 As Ctrls.MyComo
    Friend WithEvents ComBox4 As Ctrls.ComBox
    Friend WithEvents ComBox1 As Ctrls.ComBox
    Friend WithEvents ComBox2 As Ctrls.ComBox
    Friend WithEvents NewBtn1 As Ctrls.newBtn
    Friend WithEvents NewBtn2 As Ctrls.newBtn
    Friend WithEvents NewBtn3 As Ctrls.newBtn
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents ListViewNF1 As Ctrls.ListViewNF
    Friend WithEvents ListViewNF2 As Ctrls.ListViewNF
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents WebBrowser1 As System.Windows.Forms.WebBrowser
    Friend WithEvents NewBtn4 As Ctrls.newBtn
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader

End Class
