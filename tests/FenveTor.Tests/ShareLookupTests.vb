Imports FenveTor.InnoCielo.Meridian.Extensions
Imports Res = FenveTor.My.Resources.GCFConfigurationResources
Imports ShareType = FenveTor.tableGCFShares.GcfShareType

''' <summary>The share look-ups that tableGCFShares offers its callers.</summary>
Public Class ShareLookupTests

    <Fact>
    Public Sub AShareWrittenAndReadBack_KeepsItsPassword_StoredEncoded()
        Dim host As VaultFileExtensionHost = VaultWithTables()
        AddShare(host, "Alpha")
        ' GetValues returns a two-dimensional array indexed by column, then row, in the order of
        ' the column list. So stored(5, 0) is the first row's UserPassword.
        Dim stored As Object(,) = host.ScriptObjects.Vault.Table("GCFShares").GetValues({"ShareName"}, {"Alpha"},
            {"ShareName", "RootURL", "TransferAddress", "TransferComponent", "UserName", "UserPassword", "VaultName", "Type"})
        ' The password column does not hold the plain text that AddShare wrote.
        Assert.NotEqual("AlphaPw", stored(5, 0))

        Dim entry As New VaultListEntry
        ' InitFromVariant takes that same column-then-row array and gives the plain password back,
        ' as getShareDetails does.
        entry.InitFromVariant(stored)
        Assert.Equal({"Alpha", "AlphaUser", "AlphaPw", "AlphaVault"}, {entry.ShareName, entry.UserName, entry.UserPassword, entry.VaultName})
        Assert.Equal("AlphaPw", tableGCFShares.getShareDetails(host, "Alpha").password)
    End Sub

    <Fact>
    Public Sub GetShareDetails_ReadsAMissingOrZeroTypeAsMeridian_AndRefusesAnUnknownShare()
        Dim host As VaultFileExtensionHost = VaultWithTables()
        ' An old-style row with no Type column at all, written straight to the table.
        host.ScriptObjects.Vault.Table("GCFShares").AddValues({"ShareName", "RootURL", "TransferAddress", "TransferComponent", "UserName", "UserPassword", "VaultName"},
                                                              {"Old", "http://localhost/old", "ftp://localhost/in", "FTP", "olduser", EncodedPassword("oldpw"), "OldVault"})
        AddShare(host, "Zero", CType(0, ShareType))
        AddShare(host, "Portal", ShareType.SharePoint Or ShareType.PortalConfigure)

        Dim old As tableGCFShares.GCFShare = tableGCFShares.getShareDetails(host, "Old")
        Assert.Equal({"http://localhost/old", "OldVault", "ftp://localhost/in", "FTP", "olduser", "oldpw"},
                     {old.webAccessUrl, old.vaultName, old.transferaAddress, old.transferComponent, old.user, old.password})
        ' A row missing its Type and a row whose Type is 0 both read as Meridian, while a set type
        ' comes back unchanged.
        Assert.Equal(ShareType.Meridian, old.type)
        Assert.Equal(ShareType.Meridian, tableGCFShares.getShareDetails(host, "Zero").type)
        Assert.Equal(ShareType.SharePoint Or ShareType.PortalConfigure, tableGCFShares.getShareDetails(host, "Portal").type)

        ' An unknown name raises ApplicationException, whose message is the Unknown_share_name
        ' resource formatted with that name.
        Dim unknown = Assert.Throws(Of ApplicationException)(Sub() tableGCFShares.getShareDetails(host, "Nobody"))
        Assert.Equal(String.Format(Res.Unknown_share_name, "Nobody"), unknown.Message)
    End Sub

    <Fact>
    Public Sub PortalAndKronodocShares_AreKnownByTheirTypeBits()
        Dim host As VaultFileExtensionHost = VaultWithTables()
        AddShare(host, "Meridian")
        AddShare(host, "SharePoint", ShareType.SharePoint Or ShareType.PortalConfigure)
        AddShare(host, "Kronodoc", ShareType.Meridian Or ShareType.Kronodoc)
        AddShare(host, "Configure", ShareType.PortalConfigure)

        Dim names As String() = {"Meridian", "SharePoint", "Kronodoc", "Configure"}
        ' IsPortalShare is true for SharePoint Or PortalConfigure and for Meridian Or Kronodoc,
        ' but not for PortalConfigure alone. IsKronodocShare is true only where the Kronodoc bit
        ' is set.
        Assert.Equal({False, True, True, False}, names.Select(Function(n) tableGCFShares.IsPortalShare(host, n)))
        Assert.Equal({False, False, True, False}, names.Select(Function(n) tableGCFShares.IsKronodocShare(host, n)))

        ' For a name not in the table, IsKronodocShare answers False while IsPortalShare throws.
        Assert.False(tableGCFShares.IsKronodocShare(host, "Nobody"))
        Assert.Throws(Of ApplicationException)(Sub() tableGCFShares.IsPortalShare(host, "Nobody"))
    End Sub

    <Fact>
    Public Sub HubAndCollaboratingVaults_AreReadFromTheShares()
        Dim host As VaultFileExtensionHost = VaultWithTables()
        ' With no shares, both look-ups return an empty string rather than throwing.
        Assert.Equal("", tableGCFShares.GetAllKnownCollaboratingVaults(host))
        Assert.Equal("", tableGCFShares.GetHubShare(host))

        AddShare(host, "A")
        AddShare(host, "B")
        host.ScriptObjects.Vault.Table("GCFShares").UpdateValues({"ShareName"}, {"B"}, {"IsHub"}, {True})
        ' Every share name is followed by a semicolon, so two shares give A;B; with a trailing
        ' separator.
        Assert.Equal("A;B;", tableGCFShares.GetAllKnownCollaboratingVaults(host))
        Assert.Equal("B", tableGCFShares.GetHubShare(host))
        ' GetHubShare also takes the vault object directly and reads the same IsHub column.
        Assert.Equal("B", tableGCFShares.GetHubShare(host.ScriptObjects.Vault))
        Assert.True(tableGCFShares.getShareDetails(host, "B").IsHub)
        Assert.False(tableGCFShares.getShareDetails(host, "A").IsHub)
    End Sub

    <Fact>
    Public Sub Lookups_OnAVaultWithoutTheTables_ThrowGCFTableNotDefined()
        ' NewVault gives a vault file without the GCF tables, since VaultWithTables is what
        ' creates them.
        Dim host As VaultFileExtensionHost = NewVault()
        Dim lookups As New List(Of Action) From {
            Sub() tableGCFShares.getShareDetails(host, "A"),
            Sub() tableGCFShares.GetShareParameter(host, "A", "Type"),
            Sub() tableGCFShares.GetAllKnownCollaboratingVaults(host),
            Sub() tableGCFShares.GetHubShare(host),
            Sub() tableGCFShares.GetHubShare(host.ScriptObjects.Vault)}
        For Each lookup As Action In lookups
            ' Each look-up names the missing GCFShares table in its exception.
            Assert.Equal("GCFShares", Assert.Throws(Of GCFTableNotDefinedException)(lookup).TableName)
        Next
        ' The this-vault look-up names its own table, ThisVaultShareName.
        Assert.Equal("ThisVaultShareName", Assert.Throws(Of GCFTableNotDefinedException)(Sub() tableThisVaultShareName.GetThisVaultShareName(host)).TableName)
    End Sub

End Class
