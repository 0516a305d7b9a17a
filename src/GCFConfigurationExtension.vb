' Exposes a COM-visible extension sink that passes a new UIExtensionComposer to its base
' constructor, while a shared UICultureInitializer is created once for the class.
Imports FenveTor.InnoCielo.Meridian.Extensions
Imports System.Runtime.InteropServices
<ComVisible(True)> _
<ClassInterface(ClassInterfaceType.None)> _
<Guid("8b451686-ef6e-45c7-8632-74acbf82f3e4")> _
Public Class GCFConfigurationExtension
    Inherits BCExtensionSink
    Private Shared ui_locale_initer As UICultureInitializer = New UICultureInitializer()
    Public Sub New()
        MyBase.New(New UIExtensionComposer())
    End Sub
End Class
