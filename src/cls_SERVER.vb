''' <summary>
''' Holds one server's connection and login settings in public fields.
''' </summary>
Public Class cls_SERVER
    Public IPAddress As String
    Public Port As String
    Public ServerName As String
    Public Game As String
    Public Password As String
    Public UserName As String
    Public UserPassword As String
    Public MoonServer As Boolean

    ''' <summary>
    ''' Shallow copy; with only String and Boolean fields, edits stay separate.
    ''' </summary>
    Public Function Clone() As cls_SERVER
        Return DirectCast(MemberwiseClone(), cls_SERVER)
    End Function
End Class
