' Defines the extension component that supplies one configuration page and no wizard pages. The
' parameterless constructor runs the base constructor and then sets the display name, and the
' container overload chains to it. When the base raises ExtensionRegister, the handler attaches
' the extension to ObjectKind.LAW_TEXT and reports any exception in a message box.
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports FenveTor.InnoCielo.Meridian.Design
Imports FenveTor.InnoCielo.Meridian.Interop
Imports FenveTor.InnoCielo.Meridian.Office
<ComVisible(False)> _
Public Class UIExtensionComposer
    Inherits BCExtension

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerNonUserCode()> _
    Sub New(ByVal container As IContainer)
        MyClass.New()

        If (container IsNot Nothing) Then
            container.Add(Me)
        End If
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If (disposing AndAlso (Not (components) Is Nothing)) Then
                components.Dispose()
            End If
        Finally
            ' This call sits in Finally so the base is disposed even when disposing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        DisplayName = "GCFConfiguration"
    End Sub

    Sub New()
        MyBase.new()

        InitializeComponent()
    End Sub

    Public Overrides ReadOnly Property Pages As System.Collections.Generic.List(Of InnoCielo.Meridian.Design.BCExtensionPageControl)
        Get
            ' A new list holding a new page instance is built on every read, so each caller gets
            ' its own control.
            Return New List(Of BCExtensionPageControl)(New BCExtensionPageControl() {New GCFConfigurationPage()})
        End Get
    End Property

    Public Overrides ReadOnly Property WizardPages As System.Collections.Generic.List(Of InnoCielo.Meridian.Design.BCExtensionPageControl)
        Get
            Return New List(Of BCExtensionPageControl)()
        End Get
    End Property

    Private Sub UIExtensionComposer_ExtensionRegister(ByVal sender As Object, ByVal e As ExtensionRegisterEventArgs) Handles MyBase.ExtensionRegister
        Try

            AddExtensionToClass(e.Environment, e.ExtensionRef, ObjectKind.LAW_TEXT)

        Catch ex As Exception

            ' After the message is shown the exception goes no further, so it never reaches
            ' whoever raised the event.
            System.Windows.Forms.MessageBox.Show("Error on applying the GCF Configuration extension to the environment. " & ex.ToString(), "GCF Configuration", System.Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
        End Try
    End Sub

End Class
