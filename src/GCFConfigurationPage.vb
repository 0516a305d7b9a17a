' Configuration page for the shared vault definitions kept in the vault table GCFShares. It can
' also create the supporting tables with their columns and indexes, and register share entries on
' remote web portals. Each time the page is shown, PopulateListView reads GCFShares and
' ThisVaultShareName and fills the list view and the two combo boxes. The add, edit and delete
' buttons write to GCFShares and then repopulate. When the host validates the page, DataValidating
' checks that a share exists and this vault is chosen, and DataValidated writes the chosen local
' share name and hub back to the vault. The flag fields carry state between the event handlers, so
' populating must run before validation has any effect.
Imports FenveTor.InnoCielo.Meridian.Scripting
Imports FenveTor.InnoCielo.Meridian.Server
Imports System.net.HttpWebRequest
Imports System.Diagnostics.FileVersionInfo
Imports System.Runtime.InteropServices
Imports System.Web.Services
Imports FenveTor.InnoCielo.Meridian.Design

<ComVisible(False)> _
Partial Public Class GCFConfigurationPage
    Inherits BCExtensionPageControl

    ''' <summary>
    ''' True only while PopulateListView fills the controls; lvSharedVaults_ItemCheck lets check
    ''' changes through only while it is set, so the user cannot toggle the check boxes directly.
    ''' </summary>
    Private m_bInternalUpdate As Boolean = False
    ''' <summary>
    ''' Filled from the combo box text in DataValidated, just before that name is written to the
    ''' ThisVaultShareName table.
    ''' </summary>
    Private m_strThisVaultShareName As String = Nothing
    ''' <summary>
    ''' Cleared after the first population that finds at least one share, so column widths are
    ''' fitted to content once and later manual resizing is kept.
    ''' </summary>
    Private m_bNeverAutosizedColumns As Boolean = True
    ''' <summary>
    ''' Set when the ThisVaultShareName table is missing or GCFShares has fewer than eight columns;
    ''' while it is True, PopulateListView only clears the controls and RecalcControlsAvailability
    ''' disables editing.
    ''' </summary>
    Private m_bTablesHaveToBeCreated As Boolean = False
    ''' <summary>
    ''' Set as soon as PopulateListView starts reading tables; until then DataValidating accepts the
    ''' page without checking anything.
    ''' </summary>
    Private m_bPopulated As Boolean = False

    ''' <summary>
    ''' Maps the type word of a field definition to the numeric type code that AlterColumns
    ''' receives; any other word falls through the Select and the function returns the Integer
    ''' default 0.
    ''' </summary>
    Private Function FieldTypeFromText(ByVal s As String) As Integer
        Select Case (s)
            Case "Text"
                Return 202
            Case "Date"
                Return 7
            Case "Bool"
                Return 11
            Case "Number"
                Return 3
        End Select
    End Function

    ''' <summary>
    ''' Each RecordDefs entry is "Name;Type;Length" with an optional fourth number, e.g.
    ''' "IsHub;Bool;1;0" becomes column i of arrDefs as ("IsHub", 11, 1, 0), while "Type;Number;0"
    ''' becomes ("Type", 3, 0, 2) because a missing fourth part defaults to 2. A non-numeric length
    ''' or fourth part makes Int32.Parse throw out of this method.
    ''' </summary>
    Private Sub CreateTable(ByVal TableName As String, ByVal RecordDefs As String(), Optional ByVal arrQueries As String() = Nothing)

        ' All table access in this method goes through the host's script objects.
        Dim coll As BCSMetadata = Me.ExtensionHost.ScriptObjects


        Dim arrToCreate(,) As Object
        Dim arrIndexes(,) As Object

        ReDim arrToCreate(3, 1)
        ReDim arrIndexes(3, 0 To UBound(RecordDefs))

        Dim tbl As BCSTable = Nothing

        ' Vault.Table raises ArgumentException for an unknown table name, which is treated as
        ' "table not there yet".
        Try
            tbl = coll.Vault.Table(TableName)
        Catch ex As ArgumentException

            tbl = Nothing
        End Try

        ' A creation failure is only reported; tbl stays Nothing, so the column definitions are
        ' skipped but the extra SQL statements are still tried.
        If tbl Is Nothing Then
            Try
                tbl = coll.NewTable(TableName)
            Catch ex As Exception
                tbl = Nothing
                MessageBox.Show("Exception at creating table '" & TableName & "': " & ex.ToString())
            End Try
        End If

        If Not (tbl Is Nothing) Then
            ' Rows 0 to 3 hold name, type code, length and the fourth value; there is one column
            ' per field definition, in the order given.
            Dim arrDefs As Object(,) = New Object(3, RecordDefs.Length() - 1) {}
            For i As Integer = 0 To RecordDefs.GetUpperBound(0)
                Dim arrQueryFormula() As String = RecordDefs(i).Split(";"c)
                Dim nFieldLenght As Integer = Int32.Parse(arrQueryFormula(2))
                arrDefs(0, i) = arrQueryFormula(0)
                arrDefs(1, i) = FieldTypeFromText(arrQueryFormula(1))
                arrDefs(2, i) = nFieldLenght
                If arrQueryFormula.GetUpperBound(0) > 2 Then
                    arrDefs(3, i) = Int32.Parse(arrQueryFormula(3))
                Else
                    arrDefs(3, i) = 2
                End If
            Next
            ' Called also for a table that already exists, so rerunning creation brings an older
            ' table up to the listed columns.
            tbl.AlterColumns(Nothing, arrDefs)
        End If

        ' Empty or null statements are skipped, which lets callers end their script array with "".
        If Not arrQueries Is Nothing Then
            For Each Query As String In arrQueries
                If Not String.IsNullOrEmpty(Query) Then
                    Try
                        coll.Vault.ExecSQL("", Query, Nothing)
                    Catch ex As FenveTor.InnoCielo.Meridian.MeridianException
                        'we just try to execute this sql statement: possible error in case it already exists, so we do not mind
                    End Try
                End If
            Next
        End If

    End Sub


    ''' <summary>
    ''' Column order here fixes the positions PopulateListView reads: index 0 ShareName, 1 RootURL,
    ''' 6 VaultName, 7 IsHub.
    ''' </summary>
    Private Sub CreateTable_GCFShares()
        CreateTable("GCFShares", {"ShareName;Text;255", _
                                  "RootURL;Text;255", _
                                  "TransferAddress;Text;255", _
                                  "TransferComponent;Text;255", _
                                  "UserName;Text;255", _
                                  "UserPassword;Text;255", _
                                  "VaultName;Text;255", _
                                  "IsHub;Bool;1;0", _
                                  "Type;Number;0"})
    End Sub

    ''' <summary>
    ''' The indexes cover the lookups by document, target share, work package and the Pending and
    ''' OnSchedule flags; the trailing "" is skipped by CreateTable.
    ''' </summary>
    Private Sub CreateTable_Transfers()
        Dim arrSQLScripts() As String = {"CREATE INDEX ITR1 ON Transfers (MainDocumentID, TargetShare, WorkPackageID );", _
                                "CREATE INDEX ITR2 ON Transfers (MainDocumentID);", _
                                "CREATE INDEX ITR3 ON Transfers (TargetShare);", _
                                "CREATE INDEX ITR4 ON Transfers (Pending);", _
                                "CREATE INDEX ITR5 ON Transfers (OnSchedule);", _
                                ""}
        CreateTable("Transfers", {"MainDocumentID;Text;255;0", _
                                  "TargetShare;Text;255;0", _
                                  "BriefcasePath;Text;255", _
                                  "Pending;Bool;1;0", _
                                  "OnSchedule;Bool;1;0", _
                                  "TransferDate;Date;0", _
                                  "Success;Bool;1;0", _
                                  "TransferOwnership;Bool;1;0", _
                                  "BriefcaseTemplate;Text;255", _
                                  "NotificationEMail;Text;255", _
                                  "NotificationMessage;Text;255", _
                                  "Enlist;Bool;1;0", _
                                  "DocName;Text;255", _
                                  "WorkPackageID;Text;255", _
                                  "Options;Text;255", _
                                  "NextToDoPerson;Text;50", _
                                  "NextManager;Text;50", _
                                  "Comment;Text;255", _
                                  "ActionDate;Date;0"}, arrSQLScripts)
    End Sub

    ''' <summary>
    ''' Holds a single row naming which GCFShares entry represents this vault; SetThisVaultShareName
    ''' rewrites it.
    ''' </summary>
    Private Sub CreateTable_ThisVaultShareName()
        CreateTable("ThisVaultShareName", {"Name;Text;255;0"})
    End Sub

    ''' <summary>
    ''' Keyed by document, work package and target share, with matching indexes created after the
    ''' columns.
    ''' </summary>
    Private Sub CreateTable_GCFLastTransferDate()
        Dim arrSQLScripts() As String = {"CREATE INDEX ILTD1 ON GCFLastTransferDate (DocumentID,  WorkPackageID, TargetShare);", _
                                "CREATE INDEX ILTD2 ON GCFLastTransferDate (DocumentID);", _
                                "CREATE INDEX ILTD3 ON GCFLastTransferDate (WorkPackageID);", _
                                "CREATE INDEX ILTD4 ON GCFLastTransferDate (TargetShare);"}
        CreateTable("GCFLastTransferDate", {"DocumentID;Text;255;0", _
                                            "TargetShare;Text;255;0", _
                                            "TransferDate;Date;0", _
                                            "ModifiedDate;Date;0", _
                                            "DocName;Text;255", _
                                            "WorkPackageID;Text;255", _
                                            "InTransit;Bool;1;0", _
                                            "TransitStamp;Number;0"}, arrSQLScripts)
    End Sub

    Private Sub CreateTable_GCFEMails()
        CreateTable("GCFEMails", {"EMail;Text;255;0"})
    End Sub

    Private Sub CreateTable_GCFLastExportDate()
        CreateTable("GCFLastExportDate", {"TargetShare;Text;255;0", _
                                          "LastExportDate;Date;0"})
    End Sub

    ''' <summary>
    ''' Indexed by GlobalID with TargetShare, and separately by GlobalID, Pending and TargetShare.
    ''' </summary>
    Private Sub CreateTable_GCFCommands()
        Dim arrSQLScripts() As String = {"CREATE INDEX ICMD1 ON GCFCommands (GlobalID, TargetShare);", _
                                "CREATE INDEX ICMD2 ON GCFCommands (GlobalID);", _
                                "CREATE INDEX ICMD3 ON GCFCommands (Pending);", _
                                "CREATE INDEX ICMD4 ON GCFCommands (TargetShare);"}
        CreateTable("GCFCommands", {"GlobalID;Text;255;0", _
                                    "TargetShare;Text;255;0", _
                                    "Pending;Bool;1;0", _
                                    "Command;Text;255", _
                                    "ActionDate;Date;0", _
                                    "DocName;Text;255", _
                                    "InTransit;Bool;1;0"}, arrSQLScripts)
    End Sub
    Private Sub CreateTable_GCFSPLocations()
        CreateTable("GCFSPLocations", {"LocationName;Text;255;0", _
                                   "SiteUrl;Text;255;0", _
                                   "DocumentLibrary;Text;255;0", _
                                   "Description;Text;255"})
    End Sub
    ''' <summary>
    ''' Runs the table creators in the order ThisVaultShareName, GCFShares, Transfers and then the
    ''' transfer, mail, export and command tables.
    ''' </summary>
    Private Sub CreateAllTables()
        CreateTable_ThisVaultShareName()
        CreateTable_GCFShares()
        CreateTable_Transfers()
        CreateTable_GCFLastTransferDate()
        CreateTable_GCFEMails()
        CreateTable_GCFLastExportDate()
        CreateTable_GCFCommands()
    End Sub

    Private Sub btnNew_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnNew.Click
        Try
            Dim newDlg As New frmSharedVaultDetails
            newDlg.entry.ShareName = ""
            newDlg.entry.url = "http://"
            newDlg.entry.TransferComponent = "HTTP"
            If newDlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then

                Dim fields() As String = Nothing
                Dim values() As Object = Nothing
                ' GetDataNew fills the field names and matching values that AddValues inserts as
                ' one GCFShares row.
                newDlg.entry.GetDataNew(fields, values)
                Me.ExtensionHost.ScriptObjects.Vault.Table("GCFShares").AddValues(fields, values)

                ' The row is stored first, so the portal calls below work on a share already
                ' recorded in GCFShares.
                If newDlg.isWebPortalShare Then

                    If newDlg.SaveWebportalUserNewValue Then
                        SaveUserToPortalTable(newDlg.entry.ShareName, newDlg.entry.url, newDlg.entry.UserName, newDlg.entry.UserPassword, newDlg.webportalUserValue, newDlg.webportalPasswordValue)
                    End If

                    If newDlg.doConfigureWebPortal Then
                        ' Pushes the definition of this vault's own share, read back from
                        ' GCFShares, to the portal at the new share's address using the new
                        ' share's credentials.
                        Dim thisVaultShareName As String = tableThisVaultShareName.GetThisVaultShareName(Me.ExtensionHost)
                        SaveSettingsToPortalTable(thisVaultShareName, newDlg.entry.url, newDlg.entry.UserName, newDlg.entry.UserPassword)
                    End If

                End If
                PopulateListView()
            End If
        Catch ex As Exception
            MessageBox.Show(My.Resources.GCFConfigurationResources.ERROR_AT_CREATING_ENTRY & " " & ex.ToString(), My.Resources.GCFConfigurationResources.GCF_CONFIGURATION_ERROR, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub


    ''' <summary>
    ''' Runs the same creators in the same order as CreateAllTables, inside one Try, so the first
    ''' failure stops the rest and is reported instead of the success message.
    ''' </summary>
    Private Sub btnCreateRequiredTables_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCreateRequiredTables.Click
        Try
            CreateTable_ThisVaultShareName()
            CreateTable_GCFShares()
            CreateTable_Transfers()
            CreateTable_GCFLastTransferDate()
            CreateTable_GCFEMails()
            CreateTable_GCFLastExportDate()
            CreateTable_GCFCommands()

            MessageBox.Show(My.Resources.GCFConfigurationResources.DONE_CREATING_TABLES, My.Resources.GCFConfigurationResources.PROJECT_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            MessageBox.Show(My.Resources.GCFConfigurationResources.ERROR_CREATING_TABLES & " " & ex.ToString(), My.Resources.GCFConfigurationResources.GCF_CONFIGURATION_ERROR, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the list view and both combo boxes from GCFShares on every call; callers invoke it
    ''' after each add, edit or delete and whenever the page is shown.
    ''' </summary>
    Private Sub PopulateListView()

        lvSharedVaults.Items.Clear()
        cmbThisVaultShareName.Items.Clear()
        cmbHub.Items.Clear()

        If Not m_bTablesHaveToBeCreated Then

            ' Must be set before any item is added so the check state of this vault's row is not
            ' reverted by lvSharedVaults_ItemCheck.
            m_bInternalUpdate = True

            m_bPopulated = True

            Dim strThisVaultShareName As String
            Try
                ' A missing ThisVaultShareName table surfaces as GCFTableNotDefinedException; the
                ' page then switches to "create tables" mode and stops here, before the Finally
                ' below can reset the flag, so it is reset by hand.
                strThisVaultShareName = tableThisVaultShareName.GetThisVaultShareName(Me.ExtensionHost)
            Catch ex As GCFTableNotDefinedException
                m_bTablesHaveToBeCreated = True
                m_bInternalUpdate = False
                btnCreateRequiredTables.Enabled = True
                MessageBox.Show(My.Resources.GCFConfigurationResources.PLEASE_CREATE_TABLES, My.Resources.GCFConfigurationResources.PROJECT_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return
            End Try
            cmbThisVaultShareName.Text = strThisVaultShareName
            cmbThisVaultShareName.SelectedItem = strThisVaultShareName
            Try
                ' "None" is always the first hub choice, so cmbHub holds one more item than there
                ' are shares.
                cmbHub.Items.Add("None")

                If String.IsNullOrEmpty(cmbHub.Text) Then
                    cmbHub.SelectedIndex = cmbHub.FindStringExact("None")
                End If

                ' GetValues returns a two-dimensional array indexed (column, row), e.g. three
                ' shares in a nine-column table give bounds (0 to 8, 0 to 2).
                Dim values As Array = CType(Me.ExtensionHost.ScriptObjects.Vault.Table("GCFShares"), BCSQuery).GetValues()
                ' Control states are recalculated only inside this branch, when at least one share
                ' row exists.
                If values.Length > 0 Then

                    ' An upper bound below 7 means the table lacks the IsHub column, so it was
                    ' created by an older definition and must be extended through the
                    ' create-tables button.
                    If values.GetUpperBound(0) < 7 Then
                        MsgBox(My.Resources.GCFConfigurationResources.NECESSARY_TO_UPDATE_TABLES, MsgBoxStyle.Exclamation, My.Resources.GCFConfigurationResources.PROJECT_NAME)
                        m_bTablesHaveToBeCreated = True
                        btnCreateRequiredTables.Enabled = True
                        btnDelete.Enabled = False
                        btnEdit.Enabled = False
                        btnNew.Enabled = False
                    End If

                    For i As Integer = values.GetLowerBound(1) To values.GetUpperBound(1)
                        Dim name As String = values(0, i)           'values(0,i) = Me.ExtensionHost.ScriptObjects.Vault.Table("GCFShares").GetValue("ShareName")
                        cmbThisVaultShareName.Items.Add(name)

                        Dim strUrl As String = values(1, i)         'values(1,i) = Me.ExtensionHost.ScriptObjects.Vault.Table("GCFShares").GetValue("RootURL")
                        Dim strVaultName As String = values(6, i)   'values(6,i) = Me.ExtensionHost.ScriptObjects.Vault.Table("GCFShares").GetValue("VaultName") 
                        ' Case-insensitive match against the stored local share name decides which
                        ' row is checked and preselected in the combo box.
                        If String.Compare(name, strThisVaultShareName, True) = 0 Then

                            AddSharedVaultToListView(name, strUrl, strVaultName, True)
                            cmbThisVaultShareName.Text = name
                            cmbThisVaultShareName.SelectedItem = name

                        Else
                            AddSharedVaultToListView(name, strUrl, strVaultName, False)

                        End If
                        cmbHub.Items.Add(name)
                        ' The IsHub column is read only when it exists; for an older table no hub
                        ' is preselected.
                        If values.GetUpperBound(0) >= 7 Then
                            If values(7, i) Then           'values(7) contains IsHub
                                ' The Hub
                                cmbHub.Text = name
                                cmbHub.SelectedItem = name
                                cmbHub.SelectedIndex = cmbHub.FindStringExact(name)  ' force selection on the combobox
                            End If
                        End If

                    Next i

                    ' The three columns get their content width once, the first time rows are
                    ' present.
                    If m_bNeverAutosizedColumns AndAlso lvSharedVaults.Items.Count > 0 Then
                        lvSharedVaults.Columns(0).AutoResize(ColumnHeaderAutoResizeStyle.ColumnContent)
                        lvSharedVaults.Columns(1).AutoResize(ColumnHeaderAutoResizeStyle.ColumnContent)
                        lvSharedVaults.Columns(2).AutoResize(ColumnHeaderAutoResizeStyle.ColumnContent)
                        m_bNeverAutosizedColumns = False
                    End If
                    RecalcControlsAvailability()
                End If

            Finally
                ' Runs even if reading the table throws, so later user clicks on the check boxes
                ' are reverted again.
                m_bInternalUpdate = False
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Replaces the table contents with a single row; an empty or null name leaves the table
    ''' unchanged.
    ''' </summary>
    Private Sub SetThisVaultShareName(ByVal thisvaultsharename As String)
        Try
            If Not String.IsNullOrEmpty(thisvaultsharename) Then
                'Suppress for the Trace output message: "Empty set command"
                Me.ExtensionHost.ScriptObjects.Vault.Table("ThisVaultShareName").Clean()
                Me.ExtensionHost.ScriptObjects.Vault.Table("ThisVaultShareName").AddValues("[Name]", thisvaultsharename)
            End If
        Catch ex As ArgumentException
            ' A missing table reaches the caller as a MeridianException carrying the
            ' TABLE_NOT_EXIST message filled with the table name.
            Throw New FenveTor.InnoCielo.Meridian.MeridianException(String.Format(My.Resources.GCFConfigurationResources.TABLE_NOT_EXIST, "ThisVaultShareName"), ex)
        End Try
    End Sub

    ''' <summary>
    ''' A share name first clears IsHub on every row and then sets it on the matching ShareName row;
    ''' "None" only clears.
    ''' </summary>
    Private Sub SetIsHub(ByVal hubsharename As String)
        Try
            If Not String.IsNullOrEmpty(hubsharename) And Not hubsharename.Equals("None") Then
                ' There is one hub: IsHub is cleared where it is set, then set on the named row.
                Me.ExtensionHost.ScriptObjects.Vault.Table("GCFShares").Update("IsHub=?", {CType(True, Object)}, "IsHub", CType(False, Object))
                Me.ExtensionHost.ScriptObjects.Vault.Table("GCFShares").UpdateValues({"ShareName"}, {hubsharename}, {"IsHub"}, {CType(True, Object)})
            ElseIf hubsharename.Equals("None") Then
                Me.ExtensionHost.ScriptObjects.Vault.Table("GCFShares").Update("IsHub=?", {CType(True, Object)}, "IsHub", CType(False, Object))
            End If
        Catch ex As ArgumentException
            Throw New FenveTor.InnoCielo.Meridian.MeridianException("set IsHub error ", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Column order of the item matches the headers added in GCFConfigurationPage_Load: share name,
    ''' then address, then vault name.
    ''' </summary>
    Private Sub AddSharedVaultToListView(ByVal Name As String, ByVal url As String, ByVal VaultName As String, ByVal ThisVault As Boolean)
        Dim item As New ListViewItem(Name, 0)
        item.Checked = ThisVault
        item.SubItems.Add(url)
        item.SubItems.Add(VaultName)
        item.SubItems.Add("3")
        lvSharedVaults.Items.Add(item)
    End Sub

    ''' <summary>
    ''' Works on exactly one selected row; the original ShareName is kept as the update key because
    ''' the dialog may rename the share.
    ''' </summary>
    Private Sub DoEditItem()
        Try
            If lvSharedVaults.SelectedItems.Count = 1 Then
                Dim ShareName As String = lvSharedVaults.SelectedItems(0).Text
                ' The eight requested fields come back in the listed order, with Type last, which
                ' is the layout InitFromVariant receives.
                Dim values As Array = CType(Me.ExtensionHost.ScriptObjects.Vault.Table("GCFShares"), BCSQuery).GetValues( _
                        {"ShareName"}, {CType(ShareName, Object)}, _
                        {"ShareName", "RootURL", "TransferAddress", "TransferComponent", "UserName", "UserPassword", "VaultName", "Type"} _
                    )

                Dim dlg As New frmSharedVaultDetails
                dlg.entry.InitFromVariant(values)

                If dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then

                    Dim fields() As String = Nothing
                    Dim newvalues() As Object = Nothing
                    dlg.entry.GetData(fields, newvalues)
                    ' Updates the row found by the old name, so a rename changes that row instead
                    ' of adding a new one.
                    Me.ExtensionHost.ScriptObjects.Vault.Table("GCFShares").UpdateValues( _
                        {"ShareName"}, {ShareName}, fields, newvalues)
                    ' Read after the update, from the ThisVaultShareName table, so it still holds
                    ' the stored local name.
                    Dim thisVaultShareName As String = tableThisVaultShareName.GetThisVaultShareName(Me.ExtensionHost)

                    If dlg.isWebPortalShare Then

                        ' Or evaluates all three conditions; any of them leads to writing the web
                        ' portal user entry under the possibly new share name.
                        If dlg.SaveWebportalUserNewValue Or _
                           Not dlg.entry.ShareName.Equals(ShareName, StringComparison.CurrentCultureIgnoreCase) Or _
                           dlg.doConfigureWebPortal Then

                            ' save user when update user or shre name or peform "cofigure people portal"
                            SaveUserToPortalTable(dlg.entry.ShareName, dlg.entry.url, dlg.entry.UserName, dlg.entry.UserPassword, dlg.webportalUserValue, dlg.webportalPasswordValue)

                        End If

                        If dlg.doConfigureWebPortal Then
                            ' update list of produtions transfers on portal table shared
                            SaveSettingsToPortalTable(thisVaultShareName, dlg.entry.url, dlg.entry.UserName, dlg.entry.UserPassword)

                        End If

                    ElseIf String.Equals(thisVaultShareName, dlg.entry.ShareName, StringComparison.InvariantCultureIgnoreCase) Then
                        ' update this shared local the this vault table
                        UpdateLocalShareNameInPortalTables(thisVaultShareName)
                    End If

                    ' Refreshes after every accepted dialog, whichever branch ran.
                    PopulateListView()
                End If

            ElseIf lvSharedVaults.SelectedItems.Count > 1 Then
                MessageBox.Show("ListView contains multiple selection! This is not supported!!!")
            End If

        Catch ex As Exception
            MessageBox.Show(My.Resources.GCFConfigurationResources.ERROR_EDITING_VAULT_DEFINITION & " " & ex.ToString(), My.Resources.GCFConfigurationResources.PROJECT_NAME, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Reads every GCFShares row and, for each whose Type has the PortalConfigure flag, registers
    ''' the given local share on that portal with the row's address, user and decoded password.
    ''' </summary>
    Private Sub UpdateLocalShareNameInPortalTables(ByVal localsharename As String)
        ' UPDATE PORTAL TABLE RELATION LIST OF SHARE "SendToGCF" <--> "SendToGcfPortal" 
        Dim values As Array = CType(Me.ExtensionHost.ScriptObjects.Vault.Table("GCFShares"), BCSQuery).GetValues( _
                                    Nothing, Nothing, _
                                    {"ShareName", "RootURL", "TransferAddress", "TransferComponent", "UserName", "UserPassword", "VaultName", "Type"} _
                                    )
        ' IsArray is False when GetValues returns no array, in which case nothing is pushed.
        If IsArray(values) Then
            For i As Integer = 0 To UBound(values, 2)
                Dim ShareType As tableGCFShares.GcfShareType
                ' A DBNull or 0 Type is treated as a Meridian share, so rows without a stored type
                ' are not portal-configured.
                If (IsDBNull(values(7, i)) OrElse CInt(values(7, i)).Equals(0)) Then
                    ' FROM EARLIER TABLE HAS NO TYPE
                    ShareType = tableGCFShares.GcfShareType.Meridian

                Else
                    ShareType = CInt(values(7, i))   'values(7) contains the shareType
                End If

                ' Bit test: the row qualifies when all PortalConfigure bits are set, whatever
                ' other flags the type carries.
                If (ShareType And tableGCFShares.GcfShareType.PortalConfigure) _
                    = tableGCFShares.GcfShareType.PortalConfigure Then
                    Dim RemoteAccess As Object = values(1, i)
                    Dim shareuser As Object = values(4, i)
                    ' The stored password goes through modPassword.PlainTextPassword before being
                    ' handed to the web service.
                    Dim sharepassword As String = modPassword.PlainTextPassword(values(5, i))

                    SaveSettingsToPortalTable(localsharename, RemoteAccess, shareuser, sharepassword)

                End If
            Next
        End If
    End Sub

    Private Sub btnEdit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnEdit.Click

        DoEditItem()

    End Sub

    ''' <summary>
    ''' Width -2 sizes each column to its header text until the first population fits them to
    ''' content; ascending sorting orders rows by share name.
    ''' </summary>
    Private Sub GCFConfigurationPage_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

        lvSharedVaults.View = View.Details
        lvSharedVaults.LabelEdit = False
        lvSharedVaults.AllowColumnReorder = False
        lvSharedVaults.CheckBoxes = True
        lvSharedVaults.FullRowSelect = True
        lvSharedVaults.GridLines = True
        lvSharedVaults.Sorting = SortOrder.Ascending
        lvSharedVaults.Columns.Clear()
        lvSharedVaults.Columns.Add(My.Resources.GCFConfigurationResources.COLUMN_NAME_SHARE, -2, HorizontalAlignment.Left)
        lvSharedVaults.Columns.Add(My.Resources.GCFConfigurationResources.COLUMN_NAME_WEB_ADDRESS, -2, HorizontalAlignment.Left)
        lvSharedVaults.Columns.Add(My.Resources.GCFConfigurationResources.COLUMN_NAME_VAULT_SITE, -2, HorizontalAlignment.Left)

    End Sub

    ''' <summary>
    ''' Repopulating on every show keeps the list in step with changes made since the page was last
    ''' displayed; any failure is shown in a message box.
    ''' </summary>
    Private Sub GCFConfigurationPage_Shown(ByVal sender As Object, ByVal e As FenveTor.InnoCielo.Meridian.Design.PageShowEventArgs) Handles MyBase.Shown

        Try
            PopulateListView()
        Catch ex As Exception
            MessageBox.Show(ex.ToString(), My.Resources.GCFConfigurationResources.GCF_CONFIGURATION_ERROR, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Outside PopulateListView every check change is undone, so the checked row always reflects
    ''' the stored local share.
    ''' </summary>
    Private Sub lvSharedVaults_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles lvSharedVaults.ItemCheck
        If Not m_bInternalUpdate Then
            e.NewValue = e.CurrentValue
        End If
    End Sub

    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDelete.Click
        Try
            If Not lvSharedVaults.SelectedItems Is Nothing _
                AndAlso lvSharedVaults.SelectedItems.Count = 1 Then
                Dim ShareName As String = lvSharedVaults.SelectedItems(0).Text
                ' The row is read before the user is asked to confirm the deletion.
                Dim values As Array = CType(Me.ExtensionHost.ScriptObjects.Vault.Table("GCFShares"), BCSQuery).GetValues("ShareName", ShareName)
                Dim msg As String = String.Format(My.Resources.GCFConfigurationResources.ENTRY_WILL_BE_DELETED, ShareName)

                If MsgBoxResult.Ok = MsgBox(msg, MsgBoxStyle.OkCancel Or MsgBoxStyle.Question, My.Resources.GCFConfigurationResources.STR_DELETE_SHARED_VAULT) Then
                    ' Only the GCFShares row is removed; the ThisVaultShareName table and other
                    ' tables that mention the name are not touched here.
                    Me.ExtensionHost.ScriptObjects.Vault.Table("GCFShares").DeleteValues("ShareName", ShareName)
                    PopulateListView()
                End If
            End If
        Catch ex As Exception
            MessageBox.Show("Error at deleting GCF vault definition. " & ex.ToString(), My.Resources.GCFConfigurationResources.GCF_CONFIGURATION_ERROR, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Called after population, read-only changes and selection changes so button states follow the
    ''' data.
    ''' </summary>
    Private Sub RecalcControlsAvailability()
        If m_bTablesHaveToBeCreated Then
            btnDelete.Enabled = False
            btnNew.Enabled = False
            btnEdit.Enabled = False
            cmbHub.Enabled = False
            cmbThisVaultShareName.Enabled = False
        Else
            btnNew.Enabled = Not Me.ReadOnly
            btnDelete.Enabled = Not Me.ReadOnly AndAlso lvSharedVaults.Items.Count > 0 AndAlso lvSharedVaults.SelectedItems.Count >= 1
            btnEdit.Enabled = Not Me.ReadOnly AndAlso lvSharedVaults.Items.Count > 0 AndAlso lvSharedVaults.SelectedItems.Count = 1
            ' Requires more than one item because "None" is always present; at least one share
            ' must be listed.
            cmbHub.Enabled = Not Me.ReadOnly AndAlso cmbHub.Items.Count > 1
            cmbThisVaultShareName.Enabled = Not Me.ReadOnly AndAlso cmbThisVaultShareName.Items.Count > 0
        End If
        ' Stays enabled whenever the page is editable, so tables can be recreated or extended in
        ' either mode.
        btnCreateRequiredTables.Enabled = Not Me.ReadOnly
    End Sub

    Private Sub GCFConfigurationPage_ReadOnlyChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ReadOnlyChanged
        RecalcControlsAvailability()
    End Sub

    Private Sub lvSharedVaults_ItemSelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) Handles lvSharedVaults.ItemSelectionChanged
        RecalcControlsAvailability()
    End Sub

    ''' <summary>
    ''' Hit-testing the cursor position keeps a double click on empty space from opening the editor.
    ''' </summary>
    Private Sub lvSharedVaults_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvSharedVaults.DoubleClick
        If btnEdit.Enabled Then
            ' User act of entrer in editor mode: only for now from doubleclick
            Dim pt As Point = Me.lvSharedVaults.PointToClient(Cursor.Position)
            If Not IsNothing(pt) Then
                Dim itm As ListViewItem = lvSharedVaults.GetItemAt(pt.X, pt.Y)
                If Not IsNothing(itm) Then
                    DoEditItem()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Until PopulateListView has run, the page is accepted unchecked; afterwards it needs at least
    ''' one share and a selected local share, and each failure sets an error marker and Cancel.
    ''' </summary>
    Private Sub GCFConfigurationPage_DataValidating(ByVal sender As Object, ByVal e As FenveTor.InnoCielo.Meridian.Design.PageDataValidateEventArgs) Handles MyBase.DataValidating
        If Not m_bPopulated Then
            Return
        End If

        If lvSharedVaults.Items.Count >= 1 Then
            ErrorProvider1.SetError(lvSharedVaults, "")
        Else
            ErrorProvider1.SetError(lvSharedVaults, My.Resources.GCFConfigurationResources.ERROR_AT_LEAST_ONE)
            e.Cancel = True
        End If

        If (cmbThisVaultShareName.SelectedIndex >= 0) Then
            ErrorProvider1.SetError(cmbThisVaultShareName, "")
        Else
            ErrorProvider1.SetError(cmbThisVaultShareName, My.Resources.GCFConfigurationResources.ERROR_THIS_VAULT_MUST_BE_SELECTED)
            e.Cancel = True
        End If

    End Sub

    ''' <summary>
    ''' Stores the validated choices: the local share name first, then the hub flag in GCFShares.
    ''' </summary>
    Private Sub GCFConfigurationPage_DataValidated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.DataValidated
        m_strThisVaultShareName = Me.cmbThisVaultShareName.Text
        SetThisVaultShareName(m_strThisVaultShareName)
        SetIsHub(cmbHub.Text)
    End Sub


    ''' <summary>
    ''' RemoteAccess, User and Password only open the connection to the remote portal; everything
    ''' registered there comes from this vault's GCFShares row for ShareName, which must therefore
    ''' exist.
    ''' </summary>
    Private Sub SaveSettingsToPortalTable(ByVal ShareName As String, ByVal RemoteAccess As String, ByVal User As String, ByVal Password As String)
        'Creates the share with type "MER"
        'It populates the "LocalAccess" and "TrasfAddress" with the link entered
        'It populates the "user" and "PassWORD" with the share user and password
        Dim portalserver As New RemoteAccessWebService(RemoteAccess, User, Password)
        Dim sharedetail As tableGCFShares.GCFShare = tableGCFShares.getShareDetails(Me.ExtensionHost, ShareName)
        portalserver.addCollabShare(ShareName,
                                    sharedetail.webAccessUrl,
                                    sharedetail.vaultName,
                                    sharedetail.transferComponent,
                                    sharedetail.transferaAddress,
                                    "MER",
                                    sharedetail.user,
                                    sharedetail.password)

    End Sub

    ''' <summary>
    ''' The connection uses the share's credentials, while the entry stored on the portal carries
    ''' only the web user name and password under WebPortalShareName, with its address fields left
    ''' empty.
    ''' </summary>
    Private Sub SaveUserToPortalTable(ByVal WebPortalShareName As String, ByVal RemoteAccess As String, ByVal User As String, ByVal Password As String, ByVal UserWeb As String, ByVal PasswordWeb As String)
        'Creates the share with type "WEB"
        'It populates the "user" and "PassWORD" with the WEB user and WEB password
        Dim portalserver As New RemoteAccessWebService(RemoteAccess, User, Password)

        portalserver.addCollabShare(
            WebPortalShareName,
            "",
            "",
            "",
            "",
            "WEB",
            UserWeb,
            PasswordWeb)

    End Sub

End Class
