Imports FenveTor.InnoCielo.Meridian.Design
Imports FenveTor.InnoCielo.Meridian.Extensions
Imports Res = FenveTor.My.Resources.GCFConfigurationResources

''' <summary>The configuration page and its dialogs, driven through the host program's window.</summary>
Public Class PageTests

    <Fact>
    Public Sub Register_AddsTheExtensionToLawText_AndShowsAFailure()
        Dim extension As BCExtension = New GCFConfigurationExtension().Extension
        ' Single throws if the extension exposes no pages or more than one, so this checks that
        ' the configuration page is the only page.
        Assert.Equal("GCFConfiguration", extension.DisplayName)
        Assert.IsType(Of GCFConfigurationPage)(extension.Pages.Single())
        Assert.Empty(extension.WizardPages)

        Dim environment As New BCEnvironment()
        extension.Register(environment, "GCFConfiguration")
        ' The registered list is compared item by item with a one-item array. A second
        ' registration under LAW_TEXT, or a different reference string, would fail this check.
        Assert.Equal({"GCFConfiguration"}, environment.ClassExtensions(ObjectKind.LAW_TEXT))

        Dim texts As New List(Of String)
        ' Registering with a Nothing environment must fail inside the extension. The test expects
        ' that failure to be shown as one message box, answered with OK, rather than escape as an
        ' exception.
        WithModals(Sub() extension.Register(Nothing, "GCFConfiguration"), Press("OK", texts))
        Assert.StartsWith("Error on applying the GCF Configuration extension", texts.Single())
    End Sub

    <Fact>
    Public Sub Show_OnANewVault_AsksToCreateTables()
        Dim texts As New List(Of String)
        Using window As Form = ShowPage(NewVault(), Press("OK", texts))
            Assert.Equal({Res.PLEASE_CREATE_TABLES}, texts)
            ' The create button is on while the page is still read-only, before Edit is clicked.
            ' ReadOnly_DisablesTheButtonsAndCombos shows that it is off once the tables exist.
            Assert.True(Find(Of Button)(window, "btnCreateRequiredTables").Enabled)
            Click(window, "Edit")
            ' Even in edit mode, New stays disabled while the required tables are missing.
            Assert.False(Find(Of Button)(window, "btnNew").Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub CreateRequiredTables_CreatesAllTables_AndASecondRunChangesNothing()
        Dim host As VaultFileExtensionHost = VaultWithTables()
        Dim expected As New Dictionary(Of String, String()) From {
            {"ThisVaultShareName", {"Name"}},
            {"GCFShares", {"ShareName", "RootURL", "TransferAddress", "TransferComponent", "UserName", "UserPassword", "VaultName", "IsHub", "Type"}},
            {"GCFEMails", {"EMail"}},
            {"GCFLastExportDate", {"TargetShare", "LastExportDate"}},
            {"GCFCommands", {"GlobalID", "TargetShare", "Pending", "Command", "ActionDate", "DocName", "InTransit"}},
            {"GCFLastTransferDate", {"DocumentID", "TargetShare", "TransferDate", "ModifiedDate", "DocName", "WorkPackageID", "InTransit", "TransitStamp"}}}
        For Each table In expected
            ' Rows yields Object(column, row), as GetValues does. So GetLength(0) counts the named
            ' columns and GetLength(1) counts the rows, and the column count holds even on an
            ' empty table.
            Assert.Equal(table.Value.Length, Rows(host, table.Key, table.Value).GetLength(0))
        Next
        Assert.Equal(19, Rows(host, "Transfers").GetLength(0))

        ' A share row is added before the second run so the test can show that existing data
        ' survives. GCFShares must still hold exactly one row afterwards.
        AddShare(host, "Alpha")
        Dim texts As New List(Of String)
        Using window As Form = ShowPage(host)
            Click(window, "Edit")
            Click(window, "btnCreateRequiredTables", Press("OK", texts))
        End Using
        Assert.Equal({Res.DONE_CREATING_TABLES}, texts)
        Assert.Equal(1, Rows(host, "GCFShares").GetLength(1))
    End Sub

    <Fact>
    Public Sub Show_OnSharesWithoutIsHub_AsksToUpdateTables_AndCreateBringsThemUp()
        Dim host As VaultFileExtensionHost = VaultWithTables()
        Dim vault = host.ScriptObjects.Vault
        ' GCFShares is rebuilt without IsHub and Type, and given one row. The upgrade must add
        ' those two columns and keep that row.
        vault.ExecSQL("", "DROP TABLE GCFShares", Nothing)
        vault.ExecSQL("", "CREATE TABLE GCFShares (ShareName TEXT, RootURL TEXT, TransferAddress TEXT, TransferComponent TEXT, UserName TEXT, UserPassword TEXT, VaultName TEXT)", Nothing)
        vault.Table("GCFShares").AddValues({"ShareName", "RootURL", "TransferAddress", "TransferComponent", "UserName", "UserPassword", "VaultName"},
                                           {"Old", "http://localhost/old", "", "HTTP", "", "", "OldVault"})

        Dim texts As New List(Of String)
        Using window As Form = ShowPage(host, Press("OK", texts))
            Assert.Equal({Res.NECESSARY_TO_UPDATE_TABLES}, texts)
            Click(window, "Edit")
            Click(window, "btnCreateRequiredTables", Press("OK"))
            ' New is expected to stay disabled in this window straight after the upgrade.
            Assert.False(Find(Of Button)(window, "btnNew").Enabled)
        End Using
        Dim found As Object(,) = host.ScriptObjects.Vault.Table("GCFShares").GetValues("ShareName", "Old", {"VaultName", "IsHub", "Type"})
        ' In the kept row, VaultName is unchanged, the added IsHub reads False and the added Type
        ' reads DBNull. So IsHub comes with a default and Type is nullable.
        Assert.Equal({"OldVault", False, DBNull.Value}, found.Cast(Of Object)())
    End Sub

    <Fact>
    Public Sub AddShare_WritesTheRowWithTheEncodedPassword_OnceTheChecksPass()
        Dim host As VaultFileExtensionHost = VaultWithTables()
        Dim okStates As New List(Of Boolean)
        Dim check = Sub(dialog As Form) okStates.Add(Find(Of Button)(dialog, "OK_Button").Enabled)
        ' Text is appended one character at a time, so each character raises TextChanged as typing
        ' would.
        Dim typeInto = Sub(dialog As Form, name As String, text As String) Array.ForEach(text.ToCharArray(), Sub(c) Find(Of TextBox)(dialog, name).AppendText(c))
        Using window As Form = ShowPage(host)
            Click(window, "Edit")
            Click(window, "btnNew",
                  Sub(dialog)
                      Fill(dialog, "txtShareName", "Alpha", "txtVaultName", "AlphaVault", "txtWebAccessRootURL", "http://localhost/alpha",
                           "txtUserName", "alice", "txtPassword", "secret")
                      check(dialog)
                      Fill(dialog, "txtShareName", "Al;pha") : check(dialog)
                      Fill(dialog, "txtShareName", "") : check(dialog)
                      Fill(dialog, "txtShareName", "Alpha", "rbtnFTP", True) : check(dialog)
                      Fill(dialog, "rbtnHttp", True) : check(dialog)
                      Fill(dialog, "rbtnFTP", True) : check(dialog)
                      Fill(dialog, "txtTransferAddress", "ftp://localhost") : check(dialog)
                      typeInto(dialog, "txtShareName", " One") : typeInto(dialog, "txtVaultName", " Two") : typeInto(dialog, "txtTransferAddress", "/GCF in")
                      Fill(dialog, "rbtnCustomComponent", True, "txtTransferComponent", "Copier") : check(dialog)
                      Fill(dialog, "rbtnFTP", True) : check(dialog)
                      Find(Of Button)(dialog, "OK_Button").PerformClick()
                  End Sub)
            ' Here is the trace of okStates. The first check, with all fields filled, is True. A
            ' name with ";" is False and an empty name is False. FTP without a transfer address is
            ' False. Switching to HTTP is True, and back to FTP is False again. Adding an address
            ' makes it True. Choosing the custom component "Copier" is True, and returning to FTP
            ' is still True.
            Assert.Equal({True, False, False, False, True, False, True, True, True}, okStates)
            Assert.Equal("Alpha One", Find(Of ListView)(window, "lvSharedVaults").Items.Cast(Of ListViewItem)().Single().Text)
        End Using
        Dim row As Object(,) = Rows(host, "GCFShares")
        Assert.Equal({"Alpha One", "http://localhost/alpha", "ftp://localhost/GCF in", "FTP", "alice", EncodedPassword("secret"), "AlphaVault Two", False, 1L}, row.Cast(Of Object)())
        ' row(5, 0) is column 5, UserPassword, of the first row. It must not hold the plain text.
        Assert.NotEqual("secret", row(5, 0))
    End Sub

    <Fact>
    Public Sub EditShare_RenamesTheSameRow()
        Dim host As VaultFileExtensionHost = VaultWithTables()
        AddShare(host, "Alpha")
        Using window As Form = ShowPage(host)
            Click(window, "Edit")
            Find(Of ListView)(window, "lvSharedVaults").Items(0).Selected = True
            Click(window, "btnEdit", FillAndOk("txtShareName", "Beta"))
        End Using
        Dim found As Object(,) = Rows(host, "GCFShares", {"ShareName", "VaultName", "UserPassword"})
        ' The test casts all the cells and gets exactly three values, which proves there is still
        ' one row. VaultName and the encoded password carry over unchanged, so the rename updates
        ' the existing row rather than inserting another.
        Assert.Equal({"Beta", "AlphaVault", EncodedPassword("AlphaPw")}, found.Cast(Of Object)())
    End Sub

    <Fact>
    Public Sub DeleteShare_OnlyAfterTheConfirmation()
        Dim host As VaultFileExtensionHost = VaultWithTables()
        AddShare(host, "Alpha")
        Dim texts As New List(Of String)
        Using window As Form = ShowPage(host)
            Click(window, "Edit")
            Find(Of ListView)(window, "lvSharedVaults").Items(0).Selected = True
            Click(window, "btnDelete", Press("Cancel", texts))
            ' Cancel on the confirmation must leave both the table row and the list untouched.
            Assert.Equal(1, Rows(host, "GCFShares").GetLength(1))
            Click(window, "btnDelete", Press("OK", texts))
            Assert.Empty(Find(Of ListView)(window, "lvSharedVaults").Items)
        End Using
        ' texts(0) is the prompt that was answered with Cancel, formatted with the selected
        ' share's name.
        Assert.Equal(String.Format(Res.ENTRY_WILL_BE_DELETED, "Alpha"), texts(0))
        Assert.Equal(0, Rows(host, "GCFShares").GetLength(1))
    End Sub

    <Fact>
    Public Sub Save_NeedsThisVaultsShare_ThenWritesItAndTheHub()
        Dim host As VaultFileExtensionHost = VaultWithTables()
        AddShare(host, "Alpha")
        AddShare(host, "Beta")
        Using window As Form = ShowPage(host)
            Dim page As GCFConfigurationPage = PageOf(window)
            Click(window, "Edit")
            ' The host's Apply sets ReadOnly back to True only when every page's ValidateData
            ' passes. A page that is still editable therefore shows that the save was refused.
            Click(window, "Apply")
            Assert.False(page.ReadOnly)
            Assert.Equal(Res.ERROR_THIS_VAULT_MUST_BE_SELECTED, page.ErrorProvider1.GetError(Find(Of ComboBox)(window, "cmbThisVaultShareName")))
            Assert.Equal(0, Rows(host, "ThisVaultShareName").GetLength(1))

            Find(Of ComboBox)(window, "cmbThisVaultShareName").SelectedItem = "Alpha"
            Find(Of ComboBox)(window, "cmbHub").SelectedItem = "Alpha"
            Click(window, "Apply")
            Assert.True(page.ReadOnly)
            Assert.Equal({"Alpha"}, Rows(host, "ThisVaultShareName").Cast(Of Object)())
            Assert.Equal("Alpha", tableGCFShares.GetHubShare(host))

            Click(window, "Edit")
            ' Moving the hub from Alpha to Beta must make GetHubShare report Beta, so the earlier
            ' choice must not stay in effect.
            Find(Of ComboBox)(window, "cmbHub").SelectedItem = "Beta"
            Click(window, "Apply")
            Assert.Equal("Beta", tableGCFShares.GetHubShare(host))

            Click(window, "Edit")
            ' "None" is a combo entry, not a share. Saving it must clear the hub, so GetHubShare
            ' gives an empty string.
            Find(Of ComboBox)(window, "cmbHub").SelectedItem = "None"
            Click(window, "Apply")
            Assert.Equal("", tableGCFShares.GetHubShare(host))
        End Using
    End Sub

    <Fact>
    Public Sub ReadOnly_DisablesTheButtonsAndCombos()
        Dim host As VaultFileExtensionHost = VaultWithTables()
        AddShare(host, "Alpha", thisVault:=True)
        AddShare(host, "Beta")
        Using window As Form = ShowPage(host)
            Dim list As ListView = Find(Of ListView)(window, "lvSharedVaults")
            ' An item is selected so that Edit and Delete have a share to act on once the page
            ' becomes editable.
            list.Items(1).Selected = True
            Dim enabled = Function() {"btnNew", "btnEdit", "btnDelete", "btnCreateRequiredTables"}.Select(Function(n) Find(Of Button)(window, n).Enabled).Concat({Find(Of ComboBox)(window, "cmbHub").Enabled})
            ' Before Edit, all four buttons and the hub combo are expected to be off. After Edit,
            ' they are all expected to be on.
            Assert.Equal({False, False, False, False, False}, enabled())
            Click(window, "Edit")
            Assert.Equal({True, True, True, True, True}, enabled())
        End Using
    End Sub

End Class
