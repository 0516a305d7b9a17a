' Stand-in for the GCF remote access web service (the web portal's SOAP service): it keeps the
' shares sent to it in memory and answers the two operations the plug-in calls.
Imports System.Net
Imports System.Threading
Imports System.Xml.Linq

Public Module GcfPortal

    ''' <summary>Usage: GcfPortal.exe [prefix], default http://localhost:8080/</summary>
    Public Sub Main(ByVal args As String())
        Dim server As New GcfPortalServer(If(args.Length > 0, args(0), "http://localhost:8080/"))
        AddHandler server.ShareStored, Sub(s) Console.WriteLine(s)
        server.Start()
        Console.WriteLine("GCF portal listening on " & server.Prefix)
        Thread.Sleep(Timeout.Infinite)
    End Sub

End Module

Public Class GcfPortalServer
    Private Shared ReadOnly Soap As XNamespace = "http://schemas.xmlsoap.org/soap/envelope/"
    Private Shared ReadOnly Gcf As XNamespace = "http://docvendor.example/GCF"
    Private Shared ReadOnly Xsi As XNamespace = "http://www.w3.org/2001/XMLSchema-instance"

    Private ReadOnly m_listener As New HttpListener()

    ''' <summary>The stored shares by name and type, each as its share element.</summary>
    Public ReadOnly Shares As New Dictionary(Of String, XElement)(StringComparer.OrdinalIgnoreCase)
    Public ReadOnly Prefix As String

    ''' <summary>Raised with one line for each share stored.</summary>
    Public Event ShareStored(ByVal line As String)

    Public Sub New(ByVal prefix As String)
        Me.Prefix = prefix
        m_listener.Prefixes.Add(prefix)
    End Sub

    Public Shared Function Key(ByVal shareName As String, ByVal type As String) As String
        Return shareName & "|" & type
    End Function

    Public Sub Start()
        m_listener.Start()
        Dim worker As New Thread(AddressOf Serve) With {.IsBackground = True}
        worker.Start()
    End Sub

    Public Sub [Stop]()
        m_listener.Close()
    End Sub

    Private Sub Serve()
        While m_listener.IsListening
            Dim context As HttpListenerContext
            Try
                context = m_listener.GetContext()
            Catch ex As Exception
                Return
            End Try
            Dim status As Integer = 200
            Dim reply As XElement
            Try
                reply = Answer(XDocument.Load(context.Request.InputStream).Root.Element(Soap + "Body").Elements().First())
            Catch ex As Exception
                status = 500
                reply = New XElement(Soap + "Fault", New XElement("faultcode", "soap:Server"), New XElement("faultstring", ex.Message))
            End Try
            Dim envelope As New XElement(Soap + "Envelope",
                New XAttribute(XNamespace.Xmlns + "soap", Soap.NamespaceName),
                New XAttribute(XNamespace.Xmlns + "xsi", Xsi.NamespaceName),
                New XAttribute(XNamespace.Xmlns + "xsd", "http://www.w3.org/2001/XMLSchema"),
                New XElement(Soap + "Body", reply))
            Dim bytes As Byte() = Text.Encoding.UTF8.GetBytes(envelope.ToString(SaveOptions.DisableFormatting))
            context.Response.StatusCode = status
            context.Response.ContentType = "text/xml; charset=utf-8"
            context.Response.OutputStream.Write(bytes, 0, bytes.Length)
            context.Response.Close()
        End While
    End Sub

    ''' <summary>The response element for one request element; an unknown request throws.</summary>
    Private Function Answer(ByVal request As XElement) As XElement
        If request.Name = Gcf + "AddUpdateGcfShare" Then
            Dim share As XElement = request.Element(Gcf + "share")
            Dim name As String = CStr(share.Element(Gcf + "ShareName"))
            Dim type As String = CStr(share.Element(Gcf + "Type"))
            SyncLock Shares
                Shares(Key(name, type)) = share
            End SyncLock
            RaiseEvent ShareStored("Stored share " & name & " (" & type & "): user " & CStr(share.Element(Gcf + "User")) &
                                   ", web address " & CStr(share.Element(Gcf + "WebAccessUrl")) & ", vault " & CStr(share.Element(Gcf + "VaultName")))
            Return New XElement(Gcf + "AddUpdateGcfShareResponse")
        End If

        If request.Name = Gcf + "CallWithString" AndAlso CStr(request.Element(Gcf + "functionName")) = "GCFRequesCredentials" Then
            Dim name As String = CStr(request.Element(Gcf + "arg1"))
            Dim share As XElement = Nothing
            SyncLock Shares
                Shares.TryGetValue(Key(name, "WEB"), share)
            End SyncLock
            If share Is Nothing Then Throw New ApplicationException("Unknown share name '" & name & "'")
            If String.IsNullOrEmpty(CStr(share.Element(Gcf + "User"))) Then Throw New ApplicationException("Share '" & name & "': web portal credentials is empty")
            Return New XElement(Gcf + "CallWithStringResponse",
                New XElement(Gcf + "CallWithStringResult",
                    New XElement(Gcf + "anyType", New XAttribute(Xsi + "type", "xsd:string"), CStr(share.Element(Gcf + "User"))),
                    New XElement(Gcf + "anyType", New XAttribute(Xsi + "type", "xsd:string"), CStr(share.Element(Gcf + "Password")))),
                New XElement(Gcf + "size", 2))
        End If

        Throw New NotSupportedException("The portal stand-in does not answer " & request.Name.LocalName & ".")
    End Function
End Class
