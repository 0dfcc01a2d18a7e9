Imports System.Configuration
Imports System.Net.Sockets

''' <summary>
''' Asks the whois server of the settings WhoisServer and WhoisPort about one domain. MyEvent gives
''' one line of five "|" fields: the domain, the result and the created, updated and expiry dates.
''' </summary>
Public Class SingleDomain
    Public Event MyEvent(ByVal re As String)
    Dim NowDomain As String = ""

    Public Sub New(ByVal d As String)
        NowDomain = d
    End Sub

    Public Sub TsoDomain()
        Dim Reply As String = ""
        Try
            Using Client As New TcpClient(ConfigurationManager.AppSettings("WhoisServer"), CInt(ConfigurationManager.AppSettings("WhoisPort")))
                Client.ReceiveTimeout = 10000
                Dim Stream As NetworkStream = Client.GetStream()
                Dim Query() As Byte = Text.Encoding.ASCII.GetBytes(NowDomain & vbCrLf)
                Stream.Write(Query, 0, Query.Length)
                ' The server sends its whole reply, then closes.
                Reply = New IO.StreamReader(Stream, Text.Encoding.UTF8).ReadToEnd()
            End Using
        Catch ex As Exception
        End Try
        If Reply = "" Then
            RaiseEvent MyEvent(NowDomain & "|查询失败|||")
        ElseIf InStr(Reply, "No match for", CompareMethod.Text) > 0 Then
            RaiseEvent MyEvent(NowDomain & "|未被注册|||")
        Else
            RaiseEvent MyEvent(NowDomain & "|已被注册|" & ReplyDate(Reply, "Creation Date:") & "|" &
                               ReplyDate(Reply, "Updated Date:") & "|" & ReplyDate(Reply, "Registry Expiry Date:"))
        End If
    End Sub

    ''' <summary>
    ''' The date part of the line that starts with Key, or "" when the reply has no such line.
    ''' </summary>
    Private Function ReplyDate(ByVal Reply As String, ByVal Key As String) As String
        Dim At As Integer = InStr(Reply, Key)
        If At = 0 Then Return ""
        Return Left(Trim(Mid(Reply, At + Len(Key))), 10)
    End Function
End Class
