Imports System.Configuration

Public Class domain
    ''' <summary>
    ''' The suffixes offered, "|"-separated ("COM|NET"): the setting WhoisSuffix, those that the
    ''' whois server of the settings answers for.
    ''' </summary>
    Public Function SuffStr() As String
        Return ConfigurationManager.AppSettings("WhoisSuffix")
    End Function
End Class
