Imports System.Net
Imports System.Xml.Linq
Imports FenveTor.InnoCielo.Meridian.Extensions
Imports Res = FenveTor.My.Resources.GCFConfigurationResources
Imports ShareType = FenveTor.tableGCFShares.GcfShareType

''' <summary>Web portal shares, with the portal stand-in on a free localhost port.</summary>
Public Class PortalTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new PortalTests for every test, so each test gets its own portal and stored
    ''' list. The field must stay above portalUrl, because VB runs field initializers in declaration
    ''' order and portalUrl reads portal.Prefix.
    ''' </summary>
    Private ReadOnly portal As GcfPortalServer = New GcfPortalServer(FreePrefix())
    Private ReadOnly stored As New List(Of String)
    Private ReadOnly portalUrl As String = portal.Prefix & "GCFRemoteAccess.asmx"

    Public Sub New()
        ' Each stored share's line is added under a lock in case ShareStored is raised off the
        ' test thread. Tests compare stored.Count with the number of stores they expect.
        AddHandler portal.ShareStored, Sub(line)
                                           SyncLock stored
                                               stored.Add(line)
                                           End SyncLock
                                       End Sub
        ' Started only after the handler is attached, so no store goes unrecorded.
        portal.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        portal.Stop()
    End Sub

    ''' <summary>
    ''' Binding port 0 on loopback lets the OS pick a free port. The probe is stopped at once so a
    ''' listener can take that port, and the prefix ends in a slash as HttpListener prefixes
    ''' require.
    ''' </summary>
    Private Shared Function FreePrefix() As String
        Dim probe As New Sockets.TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Dim port As Integer = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        Return "http://localhost:" & port & "/"
    End Function

    ''' <summary>The stored share's fields, in the order the plug-in sends them.</summary>
    Private Function Sent(ByVal name As String, ByVal type As String) As String()
        ' The key joins name and type, so Sent("Portal", "WEB") reads only the WEB entry, its
        ' element values in document order.
        Return portal.Shares(GcfPortalServer.Key(name, type)).Elements().Select(Function(e) e.Value).ToArray()
    End Function

    Private Function VaultWithHome() As VaultFileExtensionHost
        Dim host As VaultFileExtensionHost = VaultWithTables()
        AddShare(host, "Home", url:="http://localhost/home", thisVault:=True)
        Return host
    End Function

    ''' <summary>Fills the share dialog, opens the portal account dialog, then presses OK_Button or Cancel_Button.</summary>
    Private Shared Function WithAccount(ByVal closeWith As String, ByVal ParamArray values As Object()) As Action(Of Form)
        ' The account button opens a modal account dialog. WithModals hands that dialog the next
        ' queued answer, here Account, before PerformClick returns. Only then is the share dialog
        ' closed with closeWith.
        Return Sub(dialog)
                   Fill(dialog, values)
                   Find(Of Button)(dialog, "btnWebPortalAccount").PerformClick()
                   Find(Of Button)(dialog, closeWith).PerformClick()
               End Sub
    End Function

    ''' <summary>Records the account dialog's fields, then fills and confirms it.</summary>
    Private Shared Function Account(ByVal seen As List(Of String), ByVal user As String, ByVal password As String) As Action(Of Form)
        Return Sub(dialog)
                   Dim accountDialog As frmWebPortalAccount = CType(dialog, frmWebPortalAccount)
                   ' The fields are recorded before filling, so seen shows what the dialog opened
                   ' with: blanks for a new share, and the portal's values for an existing one.
                   seen.AddRange({accountDialog.txtUserWeb.Text, accountDialog.txtPasswordWeb.Text})
                   Fill(dialog, "txtUserWeb", user, "txtPasswordWeb", password)
                   accountDialog.btnOk.PerformClick()
               End Sub
    End Function

    <Fact>
    Public Sub NewPortalShare_SendsThisVaultsShareAndTheNewWebAccount()
        Dim host As VaultFileExtensionHost = VaultWithHome()
        Dim seen As New List(Of String)
        Using window As Form = ShowPage(host)
            Click(window, "Edit")
            Click(window, "btnNew",
                  WithAccount("OK_Button", "txtShareName", "Portal", "txtVaultName", "PortalSite", "txtWebAccessRootURL", portalUrl,
                              "txtUserName", "portaluser", "txtPassword", "portalpw", "radioSharepoint", True, "cbConfigureProjectPortal", True),
                  Account(seen, "webuser", "webpw"))
        End Using
        Assert.Equal({"", ""}, seen)
        ' Home is this vault's share, so it is sent with its own fields: name, URL, vault, HTTP,
        ' an empty transfer address, MER, user and password.
        Assert.Equal({"Home", "http://localhost/home", "HomeVault", "HTTP", "", "MER", "HomeUser", "HomePw"}, Sent("Home", "MER"))
        Assert.Equal({"Portal", "", "", "", "", "WEB", "webuser", "webpw"}, Sent("Portal", "WEB"))
        Assert.Equal(2, stored.Count)
        ' The radio button and the check box combine into the stored Type, here SharePoint Or
        ' PortalConfigure, which is read back as a Long.
        Assert.Equal(CLng(ShareType.SharePoint Or ShareType.PortalConfigure), tableGCFShares.GetShareParameter(host, "Portal", "Type"))
    End Sub

    <Fact>
    Public Sub PortalAccount_ComesBackFromThePortal_AndAChangeIsSentOnOk()
        Dim host As VaultFileExtensionHost = VaultWithHome()
        AddShare(host, "Portal", ShareType.Kronodoc Or ShareType.PortalConfigure, portalUrl)
        ' Seeds the portal with a WEB account, using the portal share's credentials as AddShare
        ' builds them from the name.
        Call New RemoteAccessWebService(portalUrl, "PortalUser", "PortalPw").addCollabShare("Portal", "", "", "", "", "WEB", "webuser", "webpw")
        Dim seen As New List(Of String)
        Using window As Form = ShowPage(host)
            Click(window, "Edit")
            ' Selecting the row makes btnEdit open the Portal share.
            Find(Of ListView)(window, "lvSharedVaults").Items.Cast(Of ListViewItem)().Single(Function(i) i.Text = "Portal").Selected = True
            Click(window, "btnEdit", WithAccount("OK_Button"), Account(seen, "webuser", "newpw"))
        End Using
        ' The account dialog opened with the seeded values, so they were read back from the
        ' portal.
        Assert.Equal({"webuser", "webpw"}, seen)
        Assert.Equal({"Portal", "", "", "", "", "WEB", "webuser", "newpw"}, Sent("Portal", "WEB"))
        ' The seed above and the change on OK make two stores.
        Assert.Equal(2, stored.Count)
    End Sub

    <Fact>
    Public Sub EditingThisVaultsShare_SendsItToEachPortalConfigureShare()
        Dim host As VaultFileExtensionHost = VaultWithHome()
        ' Both shares point at the same portal, so a single store shows that only the share with
        ' PortalConfigure received the edited Home share.
        AddShare(host, "Configured", ShareType.SharePoint Or ShareType.PortalConfigure, portalUrl)
        AddShare(host, "NotConfigured", ShareType.Kronodoc, portalUrl)
        Using window As Form = ShowPage(host)
            Click(window, "Edit")
            Find(Of ListView)(window, "lvSharedVaults").Items.Cast(Of ListViewItem)().Single(Function(i) i.Text = "Home").Selected = True
            Click(window, "btnEdit", FillAndOk("txtVaultName", "HomeVault2"))
        End Using
        Assert.Equal({"Home", "http://localhost/home", "HomeVault2", "HTTP", "", "MER", "HomeUser", "HomePw"}, Sent("Home", "MER"))
        Assert.Equal(1, stored.Count)
    End Sub

    <Fact>
    Public Sub AnotherSoapFault_IsShownToTheUser()
        ' This listener answers exactly one request, with a SOAP fault, status 500 and the
        ' faultstring Access denied.
        Dim faulting As New HttpListener()
        faulting.Prefixes.Add(FreePrefix())
        faulting.Start()
        faulting.BeginGetContext(
            Sub(result)
                Dim context As HttpListenerContext = faulting.EndGetContext(result)
                Dim soap As XNamespace = "http://schemas.xmlsoap.org/soap/envelope/"
                ' The soap prefix is declared on the envelope, so the faultcode soap:Server
                ' resolves to the envelope namespace.
                Dim fault As New XElement(soap + "Envelope", New XAttribute(XNamespace.Xmlns + "soap", soap.NamespaceName), New XElement(soap + "Body", New XElement(soap + "Fault",
                    New XElement("faultcode", "soap:Server"), New XElement("faultstring", "Access denied"))))
                Dim bytes As Byte() = Text.Encoding.UTF8.GetBytes(fault.ToString())
                context.Response.StatusCode = 500
                context.Response.ContentType = "text/xml; charset=utf-8"
                context.Response.OutputStream.Write(bytes, 0, bytes.Length)
                context.Response.Close()
            End Sub, Nothing)

        Dim texts As New List(Of String)
        Using window As Form = ShowPage(VaultWithHome())
            Click(window, "Edit")
            ' The second modal window here is expected to be a message box, recorded by Press,
            ' after which the share dialog is cancelled.
            Click(window, "btnNew",
                  WithAccount("Cancel_Button", "txtShareName", "Portal", "txtVaultName", "PortalSite", "txtWebAccessRootURL", faulting.Prefixes.Single(),
                              "radioSharepoint", True, "cbConfigureProjectPortal", True),
                  Press("OK", texts))
        End Using
        ' Closed only after the window, so the listener is still serving during the click.
        faulting.Close()
        ' The message shown starts with the entry-creation error text and carries the fault's
        ' text.
        Assert.StartsWith(Res.ERROR_AT_CREATING_ENTRY, texts.Single())
        Assert.True(texts.Single().Contains("Access denied"), texts.Single())
    End Sub

End Class
