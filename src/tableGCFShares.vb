Imports FenveTor.InnoCielo.Meridian.Extensions
Imports FenveTor.InnoCielo.Meridian.Scripting

Public Module tableGCFShares
    ''' <summary>
    ''' getShareDetails reads fields by position in this array, so index 1 is RootURL and index 8 is
    ''' Type. Reordering or inserting a name here shifts every out(n, 0) read below.
    ''' </summary>
    Private AllColumns() As String = {"ShareName", "RootURL", "VaultName", "TransferAddress", _
                                      "TransferComponent", "UserName", "UserPassword", "IsHub", "Type"}

    Public Class GcfSharesTable
        Public Const TABLE_NAME As String = "GCFShares"
        Public Const colSHARE As String = "ShareName"
        Public Const colURL As String = "RootURL"
        Public Const colTRANSFERADDRESS As String = "TransferAddress"
        Public Const colTRANSFERCOMPONENT As String = "TransferComponent"
        Public Const colUSER As String = "UserName"
        Public Const colPASSWORD As String = "UserPassword"
        Public Const colVAULT As String = "VaultName"
        Public Const colISHUB As String = "IsHub"
        Public Const colSHARETYPE As String = "Type"
    End Class

    ''' <summary>
    ''' The values are single bits, so one row may combine them. For example, 5 means Meridian plus
    ''' Kronodoc.
    ''' </summary>
    <Flags()>
    Public Enum GcfShareType As Integer
        Meridian = 1
        SharePoint = 2
        Kronodoc = 4
        PortalConfigure = 8
    End Enum

    Public Class GCFShare
        Public shareName As String
        Public vaultName As String
        Public webAccessUrl As String
        Public user As String
        Public password As String
        Public transferComponent As String
        Public transferaAddress As String
        Public IsHub As Boolean = False
        Public type As GcfShareType = GcfShareType.Meridian

        Public ReadOnly Property remoteAccessUrl() As String
            Get
                Return Me.webAccessUrl
            End Get
        End Property

        Public ReadOnly Property siteUrl() As String
            Get
                Return Me.vaultName
            End Get
        End Property
    End Class

    Function getShareDetails(ByVal ext As IBCExtensionHost, ByVal ShareName As String) As GCFShare
        Try

            ' The result is indexed as out(column, row). Only row 0 is read, so if several rows
            ' share this ShareName, the first one wins.
            Dim out As Object(,) = ext.ScriptObjects.Vault.Table(GcfSharesTable.TABLE_NAME).GetValues(New String() {GcfSharesTable.colSHARE}, New Object() {ShareName}, AllColumns)
            If out.Length = 0 Then
                Throw New ApplicationException(String.Format(My.Resources.GCFConfigurationResources.Unknown_share_name, ShareName))
            End If

            getShareDetails = New GCFShare

            Dim shareType As GcfShareType
            ' An empty (DBNull) or zero Type is read as Meridian, because 0 is not a defined flag
            ' value.
            If IsDBNull(out(8, 0)) OrElse CInt(out(8, 0)).Equals(0) Then
                shareType = GcfShareType.Meridian
            Else
                'try convert the value of type field to numeric value
                shareType = CType(CInt(out(8, 0)), GcfShareType)
            End If

            With getShareDetails
                .shareName = ShareName
                .webAccessUrl = out(1, 0).ToString
                .vaultName = out(2, 0).ToString


                ' Bug 1544 - currently Vault Maintenance component always creates the transfer component address
                ' Thus, (1) in the case GCF has been used with non Vault Maintenance (e.g. SharePoint (e.g. At a client))
                ' then the transfer address will not have been set-up
                '  and (2) support nomenclature now changed to use "Web Server" as it's address used by GCF directly.
                .transferaAddress = out(3, 0).ToString
                .transferComponent = out(4, 0).ToString

                .user = out(5, 0).ToString
                .password = PlainTextPassword(out(6, 0).ToString)
                ' True, or any number other than 0, counts as a hub (CInt(True) would be -1).
                .IsHub = CBool(out(7, 0))
                ' The Type text is checked as well, so a value that reads as an empty string also
                ' ends up as Meridian.
                With out(8, 0).ToString
                    If .Length.Equals(0) Then
                        getShareDetails.type = GcfShareType.Meridian
                    Else
                        getShareDetails.type = shareType
                    End If
                End With

            End With

        Catch ex As ArgumentException
            Throw New GCFTableNotDefinedException(GcfSharesTable.TABLE_NAME) ' new exception class so that client may determine missing table problems
        Catch ex As UnauthorizedAccessException
            Throw New GCFTableAccessDeniedException(GcfSharesTable.TABLE_NAME) ' new exception class so that client may determine security problems
        End Try
    End Function

    ''' <summary>
    ''' Return the value of a parameter from the GCFShares table
    ''' </summary>
    Function GetShareParameter(ByVal ext As IBCExtensionHost, ByVal ShareName As String, ByVal ParamName As String) As Object
        Try

            Dim out As Array = ext.ScriptObjects.Vault.Table(GcfSharesTable.TABLE_NAME).GetValues(New String() {GcfSharesTable.colSHARE}, New String() {ShareName}, ParamName)
            If out.Length < 1 Then
                Throw New ApplicationException(String.Format(My.Resources.GCFConfigurationResources.Unknown_share_name, ShareName))
            End If

            ' This is the requested column from the first matching row, returned as stored, so it
            ' may be DBNull.
            Return out(0, 0)

        Catch ex As ArgumentException
            Throw New GCFTableNotDefinedException(GcfSharesTable.TABLE_NAME) ' new exception class so that client may determine missing table problems
        Catch ex As UnauthorizedAccessException
            Throw New GCFTableAccessDeniedException(GcfSharesTable.TABLE_NAME) ' new exception class so that client may determine security problems
        End Try

    End Function


    ''' <summary>
    ''' Every failure gives False here, including an unknown share or a missing or denied table.
    ''' </summary>
    Public Function IsKronodocShare(ByVal ext As IBCExtensionHost, ByVal sharename As String) As Boolean
        Try
            Dim stype = GetShareParameter(ext, sharename, GcfSharesTable.colSHARETYPE)
            If IsDBNull(stype) OrElse CInt(stype).Equals(0) Then
                stype = GcfShareType.Meridian
            End If

            ' This tests one bit, so a type of 5 or 12 still counts as Kronodoc.
            If (stype And GcfShareType.Kronodoc) = GcfShareType.Kronodoc Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Unlike IsKronodocShare, exceptions from GetShareParameter reach the caller here.
    ''' </summary>
    Public Function IsPortalShare(ByVal ext As IBCExtensionHost, ByVal sharename As String) As Boolean
        Dim stype = GetShareParameter(ext, sharename, GcfSharesTable.colSHARETYPE)
        If IsDBNull(stype) OrElse CInt(stype).Equals(0) Then
            stype = GcfShareType.Meridian
        End If

        ' A share is a portal when either the SharePoint or the Kronodoc bit is set. For example,
        ' 6 gives True, while 1 or 8 gives False.
        If (stype And GcfShareType.SharePoint) = GcfShareType.SharePoint Or _
            (stype And GcfShareType.Kronodoc) = GcfShareType.Kronodoc Then
            Return True
        Else
            Return False

        End If
    End Function

    ''' <summary>
    ''' Each name is followed by ";", so two rows give "A;B;" and an empty table gives "".
    ''' </summary>
    Public Function GetAllKnownCollaboratingVaults(ByVal ext As IBCExtensionHost) As String
        GetAllKnownCollaboratingVaults = ""

        Try

            Dim out As Array = ext.ScriptObjects.Vault.Table(GcfSharesTable.TABLE_NAME).GetValues()
            If out.Length > 0 Then
                Dim f, l As Integer
                f = LBound(out, 2)
                l = UBound(out, 2)
                ' The second dimension holds the rows, and column 0 of each row is read.
                For i As Integer = f To l
                    GetAllKnownCollaboratingVaults = GetAllKnownCollaboratingVaults & out(0, i) & ";"
                Next

            End If
        Catch ex As ArgumentException
            Throw New GCFTableNotDefinedException(GcfSharesTable.TABLE_NAME) ' new exception class so that client may determine missing table problems
        Catch ex As UnauthorizedAccessException
            Throw New GCFTableAccessDeniedException(GcfSharesTable.TABLE_NAME) ' new exception class so that client may determine security problems
        End Try
    End Function

    ''' <summary>
    ''' Only the first row with IsHub set is returned, even if several rows are flagged. The name is
    ''' trimmed, and the result is empty when no hub exists.
    ''' </summary>
    Function GetHubShare(ByVal ext As IBCExtensionHost) As String
        Try

            Dim cols() As String = {GcfSharesTable.colISHUB}
            Dim vals() As Object = {True}

            Dim ishubs As Object(,) = ext.ScriptObjects.Vault.Table(GcfSharesTable.TABLE_NAME).GetValues(cols, vals, GcfSharesTable.colSHARE)
            If ishubs.Length > 0 Then
                Return ishubs(0, 0).ToString.Trim
            Else
                Return String.Empty
            End If
        Catch ex As ArgumentException
            Throw New GCFTableNotDefinedException(GcfSharesTable.TABLE_NAME) ' new exception class so that client may determine missing table problems
        Catch ex As UnauthorizedAccessException
            Throw New GCFTableAccessDeniedException(GcfSharesTable.TABLE_NAME) ' new exception class so that client may determine security problems
        End Try

    End Function

    ''' <summary>
    ''' This does the same lookup as the overload above, but on a vault object directly. Keep the
    ''' two in step.
    ''' </summary>
    Function GetHubShare(ByVal vault As BCSVault) As String
        Try

            Dim cols() As String = {GcfSharesTable.colISHUB}
            Dim vals() As Object = {True}

            Dim ishubs As Object(,) = vault.Table(GcfSharesTable.TABLE_NAME).GetValues(cols, vals, GcfSharesTable.colSHARE)
            If ishubs.Length > 0 Then
                Return ishubs(0, 0).ToString.Trim
            Else
                Return String.Empty
            End If
        Catch ex As ArgumentException
            Throw New GCFTableNotDefinedException(GcfSharesTable.TABLE_NAME) ' new exception class so that client may determine missing table problems
        Catch ex As UnauthorizedAccessException
            Throw New GCFTableAccessDeniedException(GcfSharesTable.TABLE_NAME) ' new exception class so that client may determine security problems
        End Try

    End Function

End Module

Module tableThisVaultShareName
    Private Class ThisVaultShareName
        Public Const TABLE As String = "ThisVaultShareName"
        Public Const coName As String = "Name"
    End Class

    Function GetThisVaultShareName(ByVal ext As IBCExtensionHost) As String
        Try

            Dim out As Array = ext.ScriptObjects.Vault.Table(ThisVaultShareName.TABLE).GetValues()
            If out.Length > 0 Then
                ' This is the first column of the first row, and any further rows are ignored.
                Return out(0, 0)
            Else
                Return ""
            End If
        Catch ex As ArgumentException
            Throw New GCFTableNotDefinedException(ThisVaultShareName.TABLE) ' new exception class so that client may determine missing table problems
        Catch ex As UnauthorizedAccessException
            Throw New GCFTableAccessDeniedException(ThisVaultShareName.TABLE) ' new exception class so that client may determine security problems
        End Try

    End Function
End Module
