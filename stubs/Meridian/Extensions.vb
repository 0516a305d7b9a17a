' Stand-in for the document-management host's API: what an extension sees of its host.
Imports System.Runtime.InteropServices
Imports FenveTor.InnoCielo.Meridian.Design
Imports FenveTor.InnoCielo.Meridian.Scripting

Namespace InnoCielo.Meridian.Extensions

    Public Interface IBCExtensionHost
        ReadOnly Property ScriptObjects As BCSMetadata
    End Interface

    ''' <summary>The host's side of an extension, on a vault kept in a database file.</summary>
    Public Class VaultFileExtensionHost
        Implements IBCExtensionHost

        Public ReadOnly Property ScriptObjects As BCSMetadata Implements IBCExtensionHost.ScriptObjects

        Public Sub New(ByVal vaultFile As String)
            ScriptObjects = New BCSMetadata(New BCSVault(vaultFile))
        End Sub
    End Class

    ''' <summary>The COM-visible object the host creates; it hands the composer to the host.</summary>
    <ComVisible(True)>
    Public Class BCExtensionSink
        Public ReadOnly Property Extension As BCExtension

        Public Sub New(ByVal extension As BCExtension)
            Me.Extension = extension
        End Sub
    End Class

End Namespace
