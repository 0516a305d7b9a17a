Imports FenveTor.GcfSharePointService

''' <summary>
''' A GCF remote access web service at a share's web address, called with the share's credentials.
''' </summary>
Public Class RemoteAccessWebService

    Friend ReadOnly Service As New GCFRemoteAccess()

    Public Sub New(ByVal url As String, ByVal user As String, ByVal password As String)
        Service.Url = url
        Service.Credentials = New System.Net.NetworkCredential(user, password)
    End Sub

    ''' <summary>Adds the share to the portal's table, or updates it there.</summary>
    Public Sub addCollabShare(ByVal shareName As String, ByVal webAccessUrl As String, ByVal vaultName As String, ByVal transferComponent As String, ByVal transferAddress As String, ByVal type As String, ByVal user As String, ByVal password As String)
        Service.AddUpdateGcfShare(New GcfShareDto With {
            .ShareName = shareName,
            .WebAccessUrl = webAccessUrl,
            .VaultName = vaultName,
            .TransferComponent = transferComponent,
            .TransferAddress = transferAddress,
            .Type = type,
            .User = user,
            .Password = password})
    End Sub

End Class

Public Module modGCFWebService

    ''' <summary>
    ''' Calls functionName on the web service at url; up to four params go as arg1 to arg4.
    ''' </summary>
    Public Function CallGCFWebService(ByVal url As String, ByVal user As String, ByVal password As String, ByVal objectID As String, ByVal functionName As String, ByVal params As Object()) As Object()
        Dim args(3) As String
        For i As Integer = 0 To Math.Min(params.Length, 4) - 1
            args(i) = CStr(params(i))
        Next
        Return New RemoteAccessWebService(url, user, password).Service.CallWithString(functionName, objectID, args(0), args(1), args(2), args(3), 0)
    End Function

End Module
