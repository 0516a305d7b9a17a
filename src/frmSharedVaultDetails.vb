' Dialog for editing one shared-vault entry: Load copies the public entry into the controls, and
' OK copies them back and encodes the share type as flags. Each TextChanged or Validating handler
' sets or clears an ErrorProvider message, then calls EntriesOK, which enables OK only when five
' of those messages are empty. Web-portal settings are kept apart from the entry: a checkbox and
' its change flag drive doConfigureWebPortal. Replacement portal credentials are fetched from the
' web service, edited in a sub-dialog and exposed through public fields with
' SaveWebportalUserNewValue as their marker.
Imports System
Imports System.Windows.Forms
Imports System.Web.Services.Protocols
Public Class frmSharedVaultDetails
    ''' <summary>
    ''' Both input and output: the caller fills it before showing the dialog, Load reads it, and OK
    ''' overwrites it.
    ''' </summary>
    Public entry As New VaultListEntry
    Private m_configureWebPortalChecked As Boolean = False
    ''' <summary>
    ''' Set only by the checkbox handler, and never reset, when the box moves away from its stored
    ''' state.
    ''' </summary>
    Private m_configureWebPortalCheckedChanged As Boolean = False
    Private m_saveWebportalUserNewValue As Boolean = False
    ''' <summary>
    ''' Meaningful only when SaveWebportalUserNewValue is True; both fields stay empty otherwise.
    ''' </summary>
    Public webportalUserValue As String = String.Empty
    Public webportalPasswordValue As String = String.Empty

    Public ReadOnly Property doConfigureWebPortal
        Get
            ' True only if the box ended checked and was toggled in this session; Load sets the
            ' box without raising the change flag, so an entry already carrying PortalConfigure
            ' reports False unless the user unchecks and rechecks it.
            return ((m_configureWebPortalChecked) AndAlso (m_configureWebPortalCheckedChanged))
        End Get
    End Property

    Public ReadOnly Property SaveWebportalUserNewValue
        Get
            return m_saveWebportalUserNewValue
        End Get
    End Property

    Public ReadOnly Property isWebPortalShare
        Get
            Return (radioSharepoint.Checked() Or RadioKronodoc.Checked())
        End Get
    End Property


    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' Form.Validate raises Validating for the control losing focus; only the URL handler can
        ' cancel, and DialogResult None then keeps the dialog open so the message stays visible.
        If (Not Me.Validate) Then
            Me.DialogResult = DialogResult.None
            Return
        End If

        entry.ShareName = txtShareName.Text
        entry.url = txtWebAccessRootURL.Text
        entry.VaultName = txtVaultName.Text
        entry.UserName = txtUserName.Text
        entry.UserPassword = txtPassword.Text
        entry.TransferAddress = txtTransferAddress.Text

        ' Names are stored upper-case here; Load compares them case-insensitively, so "FILECOPY"
        ' written here maps back to rbtnFileCopy.
        If (rbtnHttp.Checked) Then
            entry.TransferComponent = "HTTP"

        ElseIf (rbtnFTP.Checked) Then
            entry.TransferComponent = "FTP"

        ElseIf (rbtnFileCopy.Checked) Then
            entry.TransferComponent = "FILECOPY"

        ElseIf (rbtnCustomComponent.Checked) Then
            entry.TransferComponent = txtTransferComponent.Text

        End If

        ' Meridian is the default, and SharePoint or Kronodoc replaces it outright rather than
        ' being added.
        entry.shareType = tableGCFShares.GcfShareType.Meridian
        If (radioSharepoint.Checked) Then
            entry.shareType = tableGCFShares.GcfShareType.SharePoint
        ElseIf (RadioKronodoc.Checked) Then
            entry.shareType = tableGCFShares.GcfShareType.Kronodoc
        End If

        ' The PortalConfigure bit is added whenever the flag is set, whichever share type is
        ' selected; e.g. SharePoint with the box checked stores SharePoint Or PortalConfigure.
        If (m_configureWebPortalChecked) Then
            entry.shareType = entry.shareType Or tableGCFShares.GcfShareType.PortalConfigure
        End If


        Me.DialogResult = DialogResult.OK
        Me.Close()

    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()

    End Sub

    Private Sub frmSharedVaultDetails_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        txtShareName.Text = entry.ShareName
        txtWebAccessRootURL.Text = entry.url
        txtVaultName.Text = entry.VaultName
        txtUserName.Text = entry.UserName
        txtPassword.Text = entry.UserPassword
        ' Disabled by default; only the non-Meridian branch below can enable it.
        btnWebPortalAccount.Enabled = False

        'Transfer address is gathered as the transfer component name and address are 
        'read-modified-and-written and transferAddress is being used as a temporary store
        'The component value part is sequestered into the transferComponent member of this object
        txtTransferComponent.Text = ""
        txtTransferAddress.Text = entry.TransferAddress
        txtTransferAddress.Enabled = True

        ' HTTP needs no address, so the loaded address is blanked and the box disabled; any
        ' unknown name, including an empty one, is treated as a custom component and shown in its
        ' own box.
        If (String.Compare(entry.TransferComponent, "HTTP", True) = 0) Then
            txtTransferAddress.Text = ""
            txtTransferAddress.Enabled = False
            rbtnHttp.Checked = True

        ElseIf (String.Compare(entry.TransferComponent, "FTP", True) = 0) Then
            rbtnFTP.Checked = True

        ElseIf (String.Compare(entry.TransferComponent, "FileCopy", True) = 0) Then
            rbtnFileCopy.Checked = True

        Else
            rbtnCustomComponent.Checked = True
            txtTransferComponent.Text = entry.TransferComponent

        End If

        'frmSharedVaultDetails initialization

        If (IsDBNull(entry.shareType) OrElse CInt(entry.shareType).Equals(0)) Then
            entry.shareType = tableGCFShares.GcfShareType.Meridian
        End If

        ' Meridian is tested first, so a value that carries both the Meridian and a portal bit
        ' opens as Meridian.
        If ((entry.shareType And tableGCFShares.GcfShareType.Meridian) = tableGCFShares.GcfShareType.Meridian) Then
                grbWebPortal.Visible = False
        Else
            If ((entry.shareType And tableGCFShares.GcfShareType.SharePoint) = tableGCFShares.GcfShareType.SharePoint) Then
            radioSharepoint.Checked=true
            elseif ((entry.shareType AND tableGCFShares.GcfShareType.Kronodoc) = tableGCFShares.GcfShareType.Kronodoc) Then 
            RadioKronodoc.Checked=true
            End if
            grbWebPortal.Visible = true
            m_configureWebPortalChecked = false
            btnWebPortalAccount.Enabled = false
            If ((entry.shareType AND tableGCFShares.GcfShareType.PortalConfigure) = tableGCFShares.GcfShareType.PortalConfigure) Then
                m_configureWebPortalChecked = true
                btnWebPortalAccount.Enabled = true
            End If
            ' m_configureWebPortalChecked is set before this line, so the CheckedChanged handler
            ' sees no difference and leaves the change flag False.
            cbConfigureProjectPortal.Checked = m_configureWebPortalChecked
        End If
        ' Running the checks now makes the OK button reflect the loaded data; e.g. an empty share
        ' name leaves OK disabled before anything is typed.
        ShareNameInitErrorPovider()
        VaultNameInitErrorProvider()
        EntriesOK()

    End Sub

    Private Sub radioSharepoint_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles radioSharepoint.CheckedChanged
    If (radioSharepoint.Checked()) Then
        lblRemoteVaultName.Text = My.Resources.GCFConfigurationResources.STR_SHAREPOINT_SITE
        lblWebAccessURL.Text = My.Resources.GCFConfigurationResources.STR_WEB_SERVICE_ADDRESS
        grbWebPortal.Visible = True
        ' The button follows the checkbox flag, which survives switching between share types.
        btnWebPortalAccount.Enabled = m_configureWebPortalChecked
    End If

   End Sub

    Private Sub btnWebPortalAccount_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWebPortalAccount.Click
        Try
            Dim userwebportal As string = string.Empty
            Dim passwordwebportal As string = string.Empty
            ' The stored portal credentials are only a starting point: the two SOAP messages
            ' matched below are tolerated, so the sub-dialog still opens with empty fields, and
            ' other SOAP faults go to the outer generic handler.
            Try
                getKronodocUser(txtWebAccessRootURL.Text, _
                                txtShareName.Text, _
                                txtUserName.Text, _
                                txtPassword.Text, _
                                userwebportal, _
                                passwordwebportal)
            Catch err As Web.Services.Protocols.SoapException
                If (Not err.Message.Contains("Unknown share name")) And (Not err.Message.Contains("credentials is empty")) Then
                    Throw
                End If
            End Try
            Dim frmWebPortalImpersonationAccount As New frmWebPortalAccount
            frmWebPortalImpersonationAccount.txtUserWeb.Text = userwebportal
            frmWebPortalImpersonationAccount.txtPasswordWeb.Text = passwordwebportal
            
            If (frmWebPortalImpersonationAccount.ShowDialog(Me) = DialogResult.OK) Then
                ' The user name compares case-insensitively and the password case-sensitively;
                ' e.g. stored "Admin" edited to "admin" with the same password counts as
                ' unchanged. Values are stored trimmed.
                if (not string.Compare(userwebportal,frmWebPortalImpersonationAccount.txtUserWeb.Text , true).Equals(0) or _
                    not string.Compare(passwordwebportal, frmWebPortalImpersonationAccount.txtPasswordWeb.Text ,False).Equals(0)) then
                    webportalUserValue=frmWebPortalImpersonationAccount.txtUserWeb.Text.Trim()
                    webportalPasswordValue=frmWebPortalImpersonationAccount.txtPasswordWeb.Text.Trim()
                    m_saveWebportalUserNewValue=true
                End If
            End If

        Catch err As Net.WebException
            ' Network failures show only their message; anything else, including a rethrown SOAP
            ' fault or the ApplicationException from getKronodocUser, shows the full exception
            ' text.
            MessageBox.Show(err.Message, My.Resources.GCFConfigurationResources.GCF_CONFIGURATION_ERROR, MessageBoxButtons.OK, MessageBoxIcon.Error)

        Catch err As Exception
            MessageBox.Show(My.Resources.GCFConfigurationResources.ERROR_AT_CREATING_ENTRY & " " & err.ToString, My.Resources.GCFConfigurationResources.GCF_CONFIGURATION_ERROR, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub

    ''' <summary>
    ''' Calls GCFRequesCredentials with the share name as the only argument and writes the result
    ''' into the ByRef parameters.
    ''' </summary>
    Private Sub getKronodocUser(ByVal remoteAccessUrl As String, ByVal ShareName As String, ByVal user As String, ByVal password As String, ByRef user_krono As String, ByRef password_krono As String)

        Dim aParam As Object() = {ShareName}
        Dim returned As Object = CallGCFWebService(remoteAccessUrl, user, password, "", "GCFRequesCredentials", aParam)
        ' Nothing returned raises an exception; a result that is not a two-element array returns
        ' quietly and leaves the ByRef values as passed, which are empty strings from the click
        ' handler.
        If (Not returned Is Nothing) Then
            If (((IsArray(returned)) AndAlso ((returned).length = 2))) Then
                user_krono = returned(0)
                password_krono = returned(1)
                Return
            End If
        Else
            Throw New ApplicationException(String.Format("Failed to get credentials."))
        End If
    End Sub

    Private Sub cbConfigureProjectPortal_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbConfigureProjectPortal.CheckedChanged
        ' Boolean.CompareTo returns nonzero when the values differ, so this branch runs only on a
        ' real change from the stored state.
        If cbConfigureProjectPortal.Checked.CompareTo(m_configureWebPortalChecked) Then
            m_configureWebPortalCheckedChanged = True
            btnWebPortalAccount.Enabled = cbConfigureProjectPortal.Checked
        End If
        ' Updated after the comparison so the next toggle compares against the current state.
        m_configureWebPortalChecked = cbConfigureProjectPortal.Checked

    End Sub


    Private Sub rbtnHttp_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtnHttp.CheckedChanged
        ' CheckedChanged fires on both checking and unchecking, so the address box is re-enabled
        ' when HTTP is left.
        txtTransferAddress.Enabled = Not (rbtnHttp.Checked())
        txtTransferComponent.Enabled = rbtnCustomComponent.Checked()
        If (Not txtTransferAddress.Enabled) Then
            ' The address error is cleared because a disabled address is not required and
            ' TransferAddressInitErrorProvider skips disabled boxes.
            ErrorProvider1.SetError(txtTransferAddress, "")

        End If
        EntriesOK()

    End Sub

    ''' <summary>
    ''' Shared by FileCopy and FTP, since both need a transfer address.
    ''' </summary>
    Private Sub rbtnFileCopy_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtnFileCopy.CheckedChanged, rbtnFTP.CheckedChanged
        If ((txtTransferAddress.Enabled) AndAlso (String.IsNullOrEmpty(txtTransferAddress.Text))) Then
            ErrorProvider1.SetError(txtTransferAddress, "Transfer address must be specified")

        Else
            ErrorProvider1.SetError(txtTransferAddress, "")

        End If
        EntriesOK()

    End Sub

    ''' <summary>
    ''' Only these five controls' messages gate the button; messages on the URL and
    ''' transfer-component boxes appear but do not disable OK.
    ''' </summary>
    Private Sub EntriesOK()
        If (ErrorProvider1.GetError(txtUserName).Length() = 0 AndAlso _
            ErrorProvider1.GetError(txtPassword).Length() = 0 AndAlso _
            ErrorProvider1.GetError(txtShareName).Length() = 0 AndAlso _
            ErrorProvider1.GetError(txtVaultName).Length() = 0 AndAlso _
            ErrorProvider1.GetError(txtTransferAddress).Length() = 0) Then

            OK_Button.Enabled = True

        Else
            OK_Button.Enabled = False

        End If

    End Sub

    Private Sub rbtnCustomComponent_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtnCustomComponent.CheckedChanged
        txtTransferComponent.Enabled = rbtnCustomComponent.Checked()
        If ((txtTransferAddress.Enabled) AndAlso (String.IsNullOrEmpty(txtTransferAddress.Text))) Then
            ErrorProvider1.SetError(txtTransferAddress, "Transfer address must be specified")

        Else
            ErrorProvider1.SetError(txtTransferAddress, "")

        End If

        If (txtTransferComponent.Enabled) Then
            ' The hint appears as soon as the box is enabled, whatever it contains;
            ' txtTransferComponent_TextChanged replaces it once the text changes.
            ErrorProvider1.SetError(txtTransferComponent, "Transfer component must be specified")

        Else
            ErrorProvider1.SetError(txtTransferComponent, "")

        End If

        EntriesOK()

    End Sub

    Private Sub txtWebAccessRootURL_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtWebAccessRootURL.Validating
        ' The check is skipped when the box is disabled, so its error is neither set nor cleared.
        If (txtWebAccessRootURL.Enabled) Then
            ' Trimming here and in the other Validating handlers reassigns Text, which raises
            ' TextChanged only when trimming altered it. TextChanged does not trim, so there is no
            ' loop, and spaces typed inside a name stay.
            txtWebAccessRootURL.Text = txtWebAccessRootURL.Text.Trim()
            If (txtWebAccessRootURL.Text.Length() <= 0) Then
                ErrorProvider1.SetError(txtWebAccessRootURL, "There will be no online access to the remote vault")
                ' Cancelling keeps focus in the box and makes Form.Validate return False in
                ' OK_Button_Click.
                e.Cancel = True

            Else
                ErrorProvider1.SetError(txtWebAccessRootURL, "")

            End If

        End If

        EntriesOK()

    End Sub

    Private Sub txtVaultName_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtVaultName.Validating
        txtVaultName.Text = txtVaultName.Text.Trim()
        ' Shared with TextChanged so the message updates while typing and again after trimming.
        VaultNameInitErrorProvider()

        EntriesOK()

    End Sub

    Private Sub txtVaultName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtVaultName.TextChanged
        VaultNameInitErrorProvider()

        EntriesOK()

    End Sub

    Private Sub VaultNameInitErrorProvider()
        ' Whitespace-only input counts as empty, e.g. "   " gets the error.
        If (txtVaultName.Text.Trim().Length() <= 0) Then
            ErrorProvider1.SetError(txtVaultName, "Vault Name should be specified")

        Else
            ErrorProvider1.SetError(txtVaultName, "")

        End If

    End Sub

    Private Sub txtShareName_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtShareName.Validating
        txtShareName.Text = txtShareName.Text.Trim()
        ShareNameInitErrorPovider()

        EntriesOK()

    End Sub

    Private Sub txtShareName_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtShareName.TextChanged
        ShareNameInitErrorPovider()

        EntriesOK()

    End Sub

    Private Sub ShareNameInitErrorPovider()
        ' Emptiness is tested on the trimmed text and semicolons on the full text, so an empty
        ' name reports the first message only.
        If (txtShareName.Text.Trim().Length() <= 0) Then
            ErrorProvider1.SetError(txtShareName, "Share Name should be specified")

        ElseIf (txtShareName.Text.Contains(";")) Then
            ErrorProvider1.SetError(txtShareName, "Share Name cannot contain semicolons")

        Else
            ErrorProvider1.SetError(txtShareName, "")

        End If

    End Sub

    Private Sub txtTransferComponent_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtTransferComponent.TextChanged
        If (txtTransferComponent.Enabled) Then
            ' Trimming while typing reassigns Text, which re-enters this handler once and then
            ' stops because trimming no longer alters it; a space typed at either end is removed
            ' at once.
            txtTransferComponent.Text = txtTransferComponent.Text.Trim()
            If (txtTransferComponent.Text.Length() <= 0) Then
                ErrorProvider1.SetError(txtTransferComponent, "If custom transfer component is to be used, its name snould be specified")

            Else
                ErrorProvider1.SetError(txtTransferComponent, "")

            End If

        End If

        EntriesOK()

    End Sub

    Private Sub txtTransferAddress_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtTransferAddress.Validating
        txtTransferAddress.Text = txtTransferAddress.Text.Trim()
        ' Shares the rule with TextChanged, which runs it on the untrimmed text while typing.
        TransferAddressInitErrorProvider()

        EntriesOK()

    End Sub

    Private Sub txtTransferAddress_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTransferAddress.TextChanged
        TransferAddressInitErrorProvider()

        EntriesOK()

    End Sub

    Private Sub TransferAddressInitErrorProvider()
        ' A disabled box keeps whatever message it had; the HTTP handler clears it when disabling.
        If (txtTransferAddress.Enabled) Then
            ' With HTTP checked the address is optional, so the message is cleared even while the
            ' box is empty.
            If ((rbtnFileCopy.Checked() Or rbtnFTP.Checked() Or rbtnCustomComponent.Checked()) AndAlso (txtTransferAddress.Text.Trim().Length() <= 0)) Then
                ErrorProvider1.SetError(txtTransferAddress, "Transfer Address should be specified")

            Else
                ErrorProvider1.SetError(txtTransferAddress, "")

            End If

        End If
    End Sub

    Private Sub RadioKronodoc_CheckedChanged(sender As Object, e As EventArgs) Handles RadioKronodoc.CheckedChanged
        If (RadioKronodoc.Checked()) Then
            lblRemoteVaultName.Text = My.Resources.GCFConfigurationResources.STR_PP_SITE
            lblWebAccessURL.Text = My.Resources.GCFConfigurationResources.STR_WEB_SERVICE_ADDRESS
            grbWebPortal.Visible = True
            ' Mirrors the SharePoint handler but with the project-portal site label.
            btnWebPortalAccount.Enabled = m_configureWebPortalChecked
        End If

    End Sub

    Private Sub ShowMeridianControls()
        lblRemoteVaultName.Text = My.Resources.GCFConfigurationResources.STR_REMOTE_VAULT_NAME
        lblWebAccessURL.Text = My.Resources.GCFConfigurationResources.STR_WEB_SERVICE_ADDRESS
        ' Only the controls change; m_configureWebPortalChecked keeps its value, so OK still adds
        ' PortalConfigure if the box was checked.
        btnWebPortalAccount.Enabled = False
        
        grbWebPortal.Visible = False

    End Sub

    ''' <summary>
    ''' True selects FileCopy and locks out the other transfer options; False unchecks FileCopy and
    ''' re-enables the others without selecting any of them.
    ''' </summary>
    Private Sub ForceTranferTypeFileCopy(ByVal value As Boolean)
        rbtnFileCopy.Checked = value
        rbtnFTP.Enabled = Not value
        rbtnHttp.Enabled = Not value
        rbtnCustomComponent.Enabled = Not value
    End Sub

    Private Sub radioMeridian_CheckedChanged(sender As Object, e As EventArgs) Handles radioMeridian.CheckedChanged
        ' Runs only for the button that became checked, not for the one being unchecked.
        If (radioMeridian.Checked) Then
            ShowMeridianControls()
        End If
    End Sub
End Class
