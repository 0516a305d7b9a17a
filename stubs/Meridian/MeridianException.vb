' Stand-in for the document-management host's API: the host's own exception type.
Namespace InnoCielo.Meridian

    Public Class MeridianException
        Inherits Exception

        Public Sub New(ByVal message As String, ByVal inner As Exception)
            MyBase.New(message, inner)
        End Sub
    End Class

End Namespace
