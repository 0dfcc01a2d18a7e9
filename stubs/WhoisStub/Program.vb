' Stand-in for the .com and .net registry's whois server, for runs and tests on this machine:
' `WhoisStub.exe PORT [DATAFILE]` listens on 127.0.0.1 at PORT and answers each query from the
' data file (whois-data.txt beside it by default), one registered domain a line with its created,
' updated and expiry dates: a record in the registry's reply form, or a no-match line.
Imports System.Net
Imports System.Net.Sockets

Public Module Program
    Sub Main(ByVal args() As String)
        Serve(CInt(args(0)), If(args.Length > 1, args(1), IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "whois-data.txt")))
    End Sub

    Public Sub Serve(ByVal Port As Integer, ByVal DataFile As String)
        Dim Records As New Dictionary(Of String, String())(StringComparer.OrdinalIgnoreCase)
        For Each Line As String In IO.File.ReadAllLines(DataFile)
            Dim Fields() As String = Line.Split({" "c}, StringSplitOptions.RemoveEmptyEntries)
            If Fields.Length = 4 Then Records(Fields(0)) = Fields
        Next
        Dim Listener As New TcpListener(IPAddress.Loopback, Port)
        Listener.Start()
        Do
            Using Client As TcpClient = Listener.AcceptTcpClient()
                Dim Stream As NetworkStream = Client.GetStream()
                Dim Query As String = Trim(New IO.StreamReader(Stream).ReadLine())
                Dim Reply As String = "No match for """ & UCase(Query) & """." & vbCrLf
                If Records.ContainsKey(Query) Then
                    Dim Fields() As String = Records(Query)
                    Reply = "   Domain Name: " & UCase(Fields(0)) & vbCrLf &
                            "   Updated Date: " & Fields(2) & "T00:00:00Z" & vbCrLf &
                            "   Creation Date: " & Fields(1) & "T00:00:00Z" & vbCrLf &
                            "   Registry Expiry Date: " & Fields(3) & "T00:00:00Z" & vbCrLf
                End If
                Dim Bytes() As Byte = Text.Encoding.ASCII.GetBytes(Reply)
                Stream.Write(Bytes, 0, Bytes.Length)
            End Using
        Loop
    End Sub
End Module
