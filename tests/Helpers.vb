Imports System.Configuration
Imports System.Reflection
Imports System.Threading

''' <summary>
''' What the tests share: the whois stand-in at the port of their settings, a click as the user
''' makes it, a wait that keeps the UI thread pumping, and answers to the program's dialogs.
''' </summary>
Module Helpers
    Dim WhoisStarted As Boolean

    Sub StartWhois()
        If WhoisStarted Then Return
        WhoisStarted = True
        Dim DataFile As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "whois-data.txt")
        Dim Server As New Thread(Sub() WhoisStub.Program.Serve(CInt(ConfigurationManager.AppSettings("WhoisPort")), DataFile))
        Server.IsBackground = True
        Server.Start()
        Thread.Sleep(500)
    End Sub

    Sub ClickOn(ByVal c As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
    End Sub

    Function WaitFor(ByVal done As Func(Of Boolean), Optional ByVal seconds As Integer = 30) As Boolean
        Dim Until As Date = Now.AddSeconds(seconds)
        Do Until done() OrElse Now > Until
            Application.DoEvents()
            Thread.Sleep(20)
        Loop
        Return done()
    End Function

    ''' <summary>
    ''' Once the next dialog opens: answer it with its accept button, a file name first where
    ''' fileName is given. Returns a function that tells whether a dialog was answered.
    ''' </summary>
    Function AnswerDialog(Optional ByVal fileName As String = Nothing) As Func(Of Boolean)
        Dim Answered As Boolean = False
        Dim Tick As New Windows.Forms.Timer With {.Interval = 300}
        AddHandler Tick.Tick,
            Sub()
                For Each Dialog As Form In Application.OpenForms
                    If Dialog.Modal Then
                        Tick.Stop()
                        If fileName IsNot Nothing Then Dialog.Controls.OfType(Of ComboBox).First(Function(c) c.Text.EndsWith(".csv")).Text = fileName
                        CType(Dialog.AcceptButton, Button).PerformClick()
                        Answered = True
                        Exit For
                    End If
                Next
            End Sub
        Tick.Start()
        Return Function() Answered
    End Function

    ''' <summary>The main window shown, with both lengths, the pattern and the suffix chosen.</summary>
    Function ChosenForm(ByVal lengthA As Integer, ByVal lengthB As Integer, ByVal pattern As String) As EnDoVip.MainForm
        StartWhois()
        Dim F As New EnDoVip.MainForm
        F.Show()
        F.ComBox4.Choices.Items(lengthA - 1).PerformClick()
        F.ComBox1.Choices.Items(lengthB - 1).PerformClick()
        F.ComBox2.Choices.Items.Cast(Of ToolStripItem).First(Function(i) i.Text = pattern).PerformClick()
        Return F
    End Function
End Module
