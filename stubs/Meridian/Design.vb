' Stand-in for the document-management host's API: the extension composer and its pages.
Imports System.ComponentModel
Imports FenveTor.InnoCielo.Meridian.Extensions

Namespace InnoCielo.Meridian.Design

    Public Enum ObjectKind
        LAW_TEXT = 1
    End Enum

    ''' <summary>The configuration the host registers extensions into.</summary>
    Public Class BCEnvironment
        ''' <summary>The extensions added to each object class.</summary>
        Public ReadOnly Property ClassExtensions As New Dictionary(Of ObjectKind, List(Of Object))
    End Class

    Public Class ExtensionRegisterEventArgs
        Inherits EventArgs

        Public ReadOnly Property Environment As BCEnvironment
        Public ReadOnly Property ExtensionRef As Object

        Public Sub New(ByVal environment As BCEnvironment, ByVal extensionRef As Object)
            Me.Environment = environment
            Me.ExtensionRef = extensionRef
        End Sub
    End Class

    Public Class BCExtension
        Inherits Component

        Public Property DisplayName As String

        Public Event ExtensionRegister As EventHandler(Of ExtensionRegisterEventArgs)

        Public Overridable ReadOnly Property Pages As List(Of BCExtensionPageControl)
            Get
                Return New List(Of BCExtensionPageControl)()
            End Get
        End Property

        Public Overridable ReadOnly Property WizardPages As List(Of BCExtensionPageControl)
            Get
                Return New List(Of BCExtensionPageControl)()
            End Get
        End Property

        ''' <summary>Called by the host to register the extension.</summary>
        Public Sub Register(ByVal environment As BCEnvironment, ByVal extensionRef As Object)
            RaiseEvent ExtensionRegister(Me, New ExtensionRegisterEventArgs(environment, extensionRef))
        End Sub

        Protected Sub AddExtensionToClass(ByVal environment As BCEnvironment, ByVal extensionRef As Object, ByVal kind As ObjectKind)
            If Not environment.ClassExtensions.ContainsKey(kind) Then
                environment.ClassExtensions(kind) = New List(Of Object)
            End If
            environment.ClassExtensions(kind).Add(extensionRef)
        End Sub
    End Class

    Public Class PageShowEventArgs
        Inherits EventArgs
    End Class

    Public Class PageDataValidateEventArgs
        Inherits CancelEventArgs
    End Class

    Public Class BCExtensionPageControl
        Inherits UserControl

        Private m_readOnly As Boolean

        Public Property ExtensionHost As IBCExtensionHost
        Public Property Caption As String

        Public Event ReadOnlyChanged As EventHandler
        Public Event Shown As EventHandler(Of PageShowEventArgs)
        Public Event DataValidating As EventHandler(Of PageDataValidateEventArgs)
        Public Event DataValidated As EventHandler

        Public Property [ReadOnly] As Boolean
            Get
                Return m_readOnly
            End Get
            Set(ByVal value As Boolean)
                If value <> m_readOnly Then
                    m_readOnly = value
                    RaiseEvent ReadOnlyChanged(Me, EventArgs.Empty)
                End If
            End Set
        End Property

        ''' <summary>Called by the host when the page is shown.</summary>
        Public Sub RaiseShown()
            RaiseEvent Shown(Me, New PageShowEventArgs())
        End Sub

        ''' <summary>Called by the host to save: DataValidated follows unless DataValidating cancels.</summary>
        Public Function ValidateData() As Boolean
            Dim e As New PageDataValidateEventArgs()
            RaiseEvent DataValidating(Me, e)
            If e.Cancel Then Return False
            RaiseEvent DataValidated(Me, EventArgs.Empty)
            Return True
        End Function
    End Class

End Namespace
