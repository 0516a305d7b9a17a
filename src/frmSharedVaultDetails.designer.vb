<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSharedVaultDetails
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSharedVaultDetails))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.groupBox3 = New System.Windows.Forms.GroupBox()
        Me.txtTransferAddress = New System.Windows.Forms.TextBox()
        Me.txtTransferComponent = New System.Windows.Forms.TextBox()
        Me.rbtnCustomComponent = New System.Windows.Forms.RadioButton()
        Me.rbtnFileCopy = New System.Windows.Forms.RadioButton()
        Me.rbtnFTP = New System.Windows.Forms.RadioButton()
        Me.rbtnHttp = New System.Windows.Forms.RadioButton()
        Me.label7 = New System.Windows.Forms.Label()
        Me.label6 = New System.Windows.Forms.Label()
        Me.groupBox2 = New System.Windows.Forms.GroupBox()
        Me.txtPassword = New System.Windows.Forms.TextBox()
        Me.txtUserName = New System.Windows.Forms.TextBox()
        Me.txtWebAccessRootURL = New System.Windows.Forms.TextBox()
        Me.txtVaultName = New System.Windows.Forms.TextBox()
        Me.label5 = New System.Windows.Forms.Label()
        Me.txtShareName = New System.Windows.Forms.TextBox()
        Me.label4 = New System.Windows.Forms.Label()
        Me.lblWebAccessURL = New System.Windows.Forms.Label()
        Me.lblRemoteVaultName = New System.Windows.Forms.Label()
        Me.label1 = New System.Windows.Forms.Label()
        Me.groupBox1 = New System.Windows.Forms.GroupBox()
        Me.RadioKronodoc = New System.Windows.Forms.RadioButton()
        Me.radioSharepoint = New System.Windows.Forms.RadioButton()
        Me.radioMeridian = New System.Windows.Forms.RadioButton()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.grbWebPortal = New System.Windows.Forms.GroupBox()
        Me.cbConfigureProjectPortal = New System.Windows.Forms.CheckBox()
        Me.btnWebPortalAccount = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.groupBox3.SuspendLayout()
        Me.groupBox2.SuspendLayout()
        Me.groupBox1.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grbWebPortal.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.ErrorProvider1.SetError(Me.TableLayoutPanel1, resources.GetString("TableLayoutPanel1.Error"))
        Me.ErrorProvider1.SetIconAlignment(Me.TableLayoutPanel1, CType(resources.GetObject("TableLayoutPanel1.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.TableLayoutPanel1, CType(resources.GetObject("TableLayoutPanel1.IconPadding"), Integer))
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'OK_Button
        '
        resources.ApplyResources(Me.OK_Button, "OK_Button")
        Me.ErrorProvider1.SetError(Me.OK_Button, resources.GetString("OK_Button.Error"))
        Me.ErrorProvider1.SetIconAlignment(Me.OK_Button, CType(resources.GetObject("OK_Button.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.OK_Button, CType(resources.GetObject("OK_Button.IconPadding"), Integer))
        Me.OK_Button.Name = "OK_Button"
        '
        'Cancel_Button
        '
        resources.ApplyResources(Me.Cancel_Button, "Cancel_Button")
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ErrorProvider1.SetError(Me.Cancel_Button, resources.GetString("Cancel_Button.Error"))
        Me.ErrorProvider1.SetIconAlignment(Me.Cancel_Button, CType(resources.GetObject("Cancel_Button.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.Cancel_Button, CType(resources.GetObject("Cancel_Button.IconPadding"), Integer))
        Me.Cancel_Button.Name = "Cancel_Button"
        '
        'groupBox3
        '
        resources.ApplyResources(Me.groupBox3, "groupBox3")
        Me.groupBox3.Controls.Add(Me.txtTransferAddress)
        Me.groupBox3.Controls.Add(Me.txtTransferComponent)
        Me.groupBox3.Controls.Add(Me.rbtnCustomComponent)
        Me.groupBox3.Controls.Add(Me.rbtnFileCopy)
        Me.groupBox3.Controls.Add(Me.rbtnFTP)
        Me.groupBox3.Controls.Add(Me.rbtnHttp)
        Me.groupBox3.Controls.Add(Me.label7)
        Me.groupBox3.Controls.Add(Me.label6)
        Me.ErrorProvider1.SetError(Me.groupBox3, resources.GetString("groupBox3.Error"))
        Me.ErrorProvider1.SetIconAlignment(Me.groupBox3, CType(resources.GetObject("groupBox3.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.groupBox3, CType(resources.GetObject("groupBox3.IconPadding"), Integer))
        Me.groupBox3.Name = "groupBox3"
        Me.groupBox3.TabStop = False
        '
        'txtTransferAddress
        '
        resources.ApplyResources(Me.txtTransferAddress, "txtTransferAddress")
        Me.ErrorProvider1.SetError(Me.txtTransferAddress, resources.GetString("txtTransferAddress.Error"))
        Me.ErrorProvider1.SetIconAlignment(Me.txtTransferAddress, CType(resources.GetObject("txtTransferAddress.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.txtTransferAddress, CType(resources.GetObject("txtTransferAddress.IconPadding"), Integer))
        Me.txtTransferAddress.Name = "txtTransferAddress"
        '
        'txtTransferComponent
        '
        resources.ApplyResources(Me.txtTransferComponent, "txtTransferComponent")
        Me.ErrorProvider1.SetError(Me.txtTransferComponent, resources.GetString("txtTransferComponent.Error"))
        Me.ErrorProvider1.SetIconAlignment(Me.txtTransferComponent, CType(resources.GetObject("txtTransferComponent.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.txtTransferComponent, CType(resources.GetObject("txtTransferComponent.IconPadding"), Integer))
        Me.txtTransferComponent.Name = "txtTransferComponent"
        '
        'rbtnCustomComponent
        '
        resources.ApplyResources(Me.rbtnCustomComponent, "rbtnCustomComponent")
        Me.ErrorProvider1.SetError(Me.rbtnCustomComponent, resources.GetString("rbtnCustomComponent.Error"))
        Me.ErrorProvider1.SetIconAlignment(Me.rbtnCustomComponent, CType(resources.GetObject("rbtnCustomComponent.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.rbtnCustomComponent, CType(resources.GetObject("rbtnCustomComponent.IconPadding"), Integer))
        Me.rbtnCustomComponent.Name = "rbtnCustomComponent"
        Me.rbtnCustomComponent.UseVisualStyleBackColor = True
        '
        'rbtnFileCopy
        '
        resources.ApplyResources(Me.rbtnFileCopy, "rbtnFileCopy")
        Me.ErrorProvider1.SetError(Me.rbtnFileCopy, resources.GetString("rbtnFileCopy.Error"))
        Me.ErrorProvider1.SetIconAlignment(Me.rbtnFileCopy, CType(resources.GetObject("rbtnFileCopy.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.rbtnFileCopy, CType(resources.GetObject("rbtnFileCopy.IconPadding"), Integer))
        Me.rbtnFileCopy.Name = "rbtnFileCopy"
        Me.rbtnFileCopy.UseVisualStyleBackColor = True
        '
        'rbtnFTP
        '
        resources.ApplyResources(Me.rbtnFTP, "rbtnFTP")
        Me.ErrorProvider1.SetError(Me.rbtnFTP, resources.GetString("rbtnFTP.Error"))
        Me.ErrorProvider1.SetIconAlignment(Me.rbtnFTP, CType(resources.GetObject("rbtnFTP.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.rbtnFTP, CType(resources.GetObject("rbtnFTP.IconPadding"), Integer))
        Me.rbtnFTP.Name = "rbtnFTP"
        Me.rbtnFTP.UseVisualStyleBackColor = True
        '
        'rbtnHttp
        '
        resources.ApplyResources(Me.rbtnHttp, "rbtnHttp")
        Me.rbtnHttp.Checked = True
        Me.ErrorProvider1.SetError(Me.rbtnHttp, resources.GetString("rbtnHttp.Error"))
        Me.ErrorProvider1.SetIconAlignment(Me.rbtnHttp, CType(resources.GetObject("rbtnHttp.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.rbtnHttp, CType(resources.GetObject("rbtnHttp.IconPadding"), Integer))
        Me.rbtnHttp.Name = "rbtnHttp"
        Me.rbtnHttp.TabStop = True
        Me.rbtnHttp.UseVisualStyleBackColor = True
        '
        'label7
        '
        resources.ApplyResources(Me.label7, "label7")
        Me.ErrorProvider1.SetError(Me.label7, resources.GetString("label7.Error"))
        Me.ErrorProvider1.SetIconAlignment(Me.label7, CType(resources.GetObject("label7.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.label7, CType(resources.GetObject("label7.IconPadding"), Integer))
        Me.label7.Name = "label7"
        '
        'label6
        '
        resources.ApplyResources(Me.label6, "label6")
        Me.ErrorProvider1.SetError(Me.label6, resources.GetString("label6.Error"))
        Me.ErrorProvider1.SetIconAlignment(Me.label6, CType(resources.GetObject("label6.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.label6, CType(resources.GetObject("label6.IconPadding"), Integer))
        Me.label6.Name = "label6"
        '
        'groupBox2
        '
        resources.ApplyResources(Me.groupBox2, "groupBox2")
        Me.groupBox2.Controls.Add(Me.txtPassword)
        Me.groupBox2.Controls.Add(Me.txtUserName)
        Me.groupBox2.Controls.Add(Me.txtWebAccessRootURL)
        Me.groupBox2.Controls.Add(Me.txtVaultName)
        Me.groupBox2.Controls.Add(Me.label5)
        Me.groupBox2.Controls.Add(Me.txtShareName)
        Me.groupBox2.Controls.Add(Me.label4)
        Me.groupBox2.Controls.Add(Me.lblWebAccessURL)
        Me.groupBox2.Controls.Add(Me.lblRemoteVaultName)
        Me.groupBox2.Controls.Add(Me.label1)
        Me.ErrorProvider1.SetError(Me.groupBox2, resources.GetString("groupBox2.Error"))
        Me.ErrorProvider1.SetIconAlignment(Me.groupBox2, CType(resources.GetObject("groupBox2.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.groupBox2, CType(resources.GetObject("groupBox2.IconPadding"), Integer))
        Me.groupBox2.Name = "groupBox2"
        Me.groupBox2.TabStop = False
        '
        'txtPassword
        '
        resources.ApplyResources(Me.txtPassword, "txtPassword")
        Me.ErrorProvider1.SetError(Me.txtPassword, resources.GetString("txtPassword.Error"))
        Me.ErrorProvider1.SetIconAlignment(Me.txtPassword, CType(resources.GetObject("txtPassword.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.txtPassword, CType(resources.GetObject("txtPassword.IconPadding"), Integer))
        Me.txtPassword.Name = "txtPassword"
        '
        'txtUserName
        '
        resources.ApplyResources(Me.txtUserName, "txtUserName")
        Me.ErrorProvider1.SetError(Me.txtUserName, resources.GetString("txtUserName.Error"))
        Me.ErrorProvider1.SetIconAlignment(Me.txtUserName, CType(resources.GetObject("txtUserName.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.txtUserName, CType(resources.GetObject("txtUserName.IconPadding"), Integer))
        Me.txtUserName.Name = "txtUserName"
        '
        'txtWebAccessRootURL
        '
        resources.ApplyResources(Me.txtWebAccessRootURL, "txtWebAccessRootURL")
        Me.ErrorProvider1.SetError(Me.txtWebAccessRootURL, resources.GetString("txtWebAccessRootURL.Error"))
        Me.ErrorProvider1.SetIconAlignment(Me.txtWebAccessRootURL, CType(resources.GetObject("txtWebAccessRootURL.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.txtWebAccessRootURL, CType(resources.GetObject("txtWebAccessRootURL.IconPadding"), Integer))
        Me.txtWebAccessRootURL.Name = "txtWebAccessRootURL"
        '
        'txtVaultName
        '
        resources.ApplyResources(Me.txtVaultName, "txtVaultName")
        Me.ErrorProvider1.SetError(Me.txtVaultName, resources.GetString("txtVaultName.Error"))
        Me.ErrorProvider1.SetIconAlignment(Me.txtVaultName, CType(resources.GetObject("txtVaultName.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.txtVaultName, CType(resources.GetObject("txtVaultName.IconPadding"), Integer))
        Me.txtVaultName.Name = "txtVaultName"
        '
        'label5
        '
        resources.ApplyResources(Me.label5, "label5")
        Me.ErrorProvider1.SetError(Me.label5, resources.GetString("label5.Error"))
        Me.ErrorProvider1.SetIconAlignment(Me.label5, CType(resources.GetObject("label5.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.label5, CType(resources.GetObject("label5.IconPadding"), Integer))
        Me.label5.Name = "label5"
        '
        'txtShareName
        '
        resources.ApplyResources(Me.txtShareName, "txtShareName")
        Me.ErrorProvider1.SetError(Me.txtShareName, resources.GetString("txtShareName.Error"))
        Me.ErrorProvider1.SetIconAlignment(Me.txtShareName, CType(resources.GetObject("txtShareName.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.txtShareName, CType(resources.GetObject("txtShareName.IconPadding"), Integer))
        Me.txtShareName.Name = "txtShareName"
        '
        'label4
        '
        resources.ApplyResources(Me.label4, "label4")
        Me.ErrorProvider1.SetError(Me.label4, resources.GetString("label4.Error"))
        Me.ErrorProvider1.SetIconAlignment(Me.label4, CType(resources.GetObject("label4.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.label4, CType(resources.GetObject("label4.IconPadding"), Integer))
        Me.label4.Name = "label4"
        '
        'lblWebAccessURL
        '
        resources.ApplyResources(Me.lblWebAccessURL, "lblWebAccessURL")
        Me.ErrorProvider1.SetError(Me.lblWebAccessURL, resources.GetString("lblWebAccessURL.Error"))
        Me.ErrorProvider1.SetIconAlignment(Me.lblWebAccessURL, CType(resources.GetObject("lblWebAccessURL.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.lblWebAccessURL, CType(resources.GetObject("lblWebAccessURL.IconPadding"), Integer))
        Me.lblWebAccessURL.Name = "lblWebAccessURL"
        '
        'lblRemoteVaultName
        '
        resources.ApplyResources(Me.lblRemoteVaultName, "lblRemoteVaultName")
        Me.ErrorProvider1.SetError(Me.lblRemoteVaultName, resources.GetString("lblRemoteVaultName.Error"))
        Me.ErrorProvider1.SetIconAlignment(Me.lblRemoteVaultName, CType(resources.GetObject("lblRemoteVaultName.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.lblRemoteVaultName, CType(resources.GetObject("lblRemoteVaultName.IconPadding"), Integer))
        Me.lblRemoteVaultName.Name = "lblRemoteVaultName"
        '
        'label1
        '
        resources.ApplyResources(Me.label1, "label1")
        Me.ErrorProvider1.SetError(Me.label1, resources.GetString("label1.Error"))
        Me.ErrorProvider1.SetIconAlignment(Me.label1, CType(resources.GetObject("label1.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.label1, CType(resources.GetObject("label1.IconPadding"), Integer))
        Me.label1.Name = "label1"
        '
        'groupBox1
        '
        resources.ApplyResources(Me.groupBox1, "groupBox1")
        Me.groupBox1.Controls.Add(Me.RadioKronodoc)
        Me.groupBox1.Controls.Add(Me.radioSharepoint)
        Me.groupBox1.Controls.Add(Me.radioMeridian)
        Me.ErrorProvider1.SetError(Me.groupBox1, resources.GetString("groupBox1.Error"))
        Me.ErrorProvider1.SetIconAlignment(Me.groupBox1, CType(resources.GetObject("groupBox1.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.groupBox1, CType(resources.GetObject("groupBox1.IconPadding"), Integer))
        Me.groupBox1.Name = "groupBox1"
        Me.groupBox1.TabStop = False
        '
        'RadioKronodoc
        '
        resources.ApplyResources(Me.RadioKronodoc, "RadioKronodoc")
        Me.ErrorProvider1.SetError(Me.RadioKronodoc, resources.GetString("RadioKronodoc.Error"))
        Me.ErrorProvider1.SetIconAlignment(Me.RadioKronodoc, CType(resources.GetObject("RadioKronodoc.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.RadioKronodoc, CType(resources.GetObject("RadioKronodoc.IconPadding"), Integer))
        Me.RadioKronodoc.Name = "RadioKronodoc"
        Me.RadioKronodoc.TabStop = True
        Me.RadioKronodoc.UseVisualStyleBackColor = True
        '
        'radioSharepoint
        '
        resources.ApplyResources(Me.radioSharepoint, "radioSharepoint")
        Me.ErrorProvider1.SetError(Me.radioSharepoint, resources.GetString("radioSharepoint.Error"))
        Me.ErrorProvider1.SetIconAlignment(Me.radioSharepoint, CType(resources.GetObject("radioSharepoint.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.radioSharepoint, CType(resources.GetObject("radioSharepoint.IconPadding"), Integer))
        Me.radioSharepoint.Name = "radioSharepoint"
        Me.radioSharepoint.UseVisualStyleBackColor = True
        '
        'radioMeridian
        '
        resources.ApplyResources(Me.radioMeridian, "radioMeridian")
        Me.radioMeridian.Checked = True
        Me.ErrorProvider1.SetError(Me.radioMeridian, resources.GetString("radioMeridian.Error"))
        Me.ErrorProvider1.SetIconAlignment(Me.radioMeridian, CType(resources.GetObject("radioMeridian.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.radioMeridian, CType(resources.GetObject("radioMeridian.IconPadding"), Integer))
        Me.radioMeridian.Name = "radioMeridian"
        Me.radioMeridian.TabStop = True
        Me.radioMeridian.UseVisualStyleBackColor = True
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        resources.ApplyResources(Me.ErrorProvider1, "ErrorProvider1")
        '
        'grbWebPortal
        '
        resources.ApplyResources(Me.grbWebPortal, "grbWebPortal")
        Me.grbWebPortal.Controls.Add(Me.cbConfigureProjectPortal)
        Me.grbWebPortal.Controls.Add(Me.btnWebPortalAccount)
        Me.ErrorProvider1.SetError(Me.grbWebPortal, resources.GetString("grbWebPortal.Error"))
        Me.ErrorProvider1.SetIconAlignment(Me.grbWebPortal, CType(resources.GetObject("grbWebPortal.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.grbWebPortal, CType(resources.GetObject("grbWebPortal.IconPadding"), Integer))
        Me.grbWebPortal.Name = "grbWebPortal"
        Me.grbWebPortal.TabStop = False
        '
        'cbConfigureProjectPortal
        '
        resources.ApplyResources(Me.cbConfigureProjectPortal, "cbConfigureProjectPortal")
        Me.ErrorProvider1.SetError(Me.cbConfigureProjectPortal, resources.GetString("cbConfigureProjectPortal.Error"))
        Me.ErrorProvider1.SetIconAlignment(Me.cbConfigureProjectPortal, CType(resources.GetObject("cbConfigureProjectPortal.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.cbConfigureProjectPortal, CType(resources.GetObject("cbConfigureProjectPortal.IconPadding"), Integer))
        Me.cbConfigureProjectPortal.Name = "cbConfigureProjectPortal"
        Me.cbConfigureProjectPortal.UseVisualStyleBackColor = True
        '
        'btnWebPortalAccount
        '
        resources.ApplyResources(Me.btnWebPortalAccount, "btnWebPortalAccount")
        Me.ErrorProvider1.SetError(Me.btnWebPortalAccount, resources.GetString("btnWebPortalAccount.Error"))
        Me.ErrorProvider1.SetIconAlignment(Me.btnWebPortalAccount, CType(resources.GetObject("btnWebPortalAccount.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.btnWebPortalAccount, CType(resources.GetObject("btnWebPortalAccount.IconPadding"), Integer))
        Me.btnWebPortalAccount.Name = "btnWebPortalAccount"
        Me.btnWebPortalAccount.UseVisualStyleBackColor = True
        '
        'frmSharedVaultDetails
        '
        Me.AcceptButton = Me.OK_Button
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.Controls.Add(Me.grbWebPortal)
        Me.Controls.Add(Me.groupBox3)
        Me.Controls.Add(Me.groupBox2)
        Me.Controls.Add(Me.groupBox1)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSharedVaultDetails"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.groupBox3.ResumeLayout(False)
        Me.groupBox3.PerformLayout()
        Me.groupBox2.ResumeLayout(False)
        Me.groupBox2.PerformLayout()
        Me.groupBox1.ResumeLayout(False)
        Me.groupBox1.PerformLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grbWebPortal.ResumeLayout(False)
        Me.grbWebPortal.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Private WithEvents groupBox3 As System.Windows.Forms.GroupBox
    Private WithEvents txtTransferAddress As System.Windows.Forms.TextBox
    Private WithEvents txtTransferComponent As System.Windows.Forms.TextBox
    Private WithEvents rbtnCustomComponent As System.Windows.Forms.RadioButton
    Private WithEvents rbtnFileCopy As System.Windows.Forms.RadioButton
    Private WithEvents rbtnFTP As System.Windows.Forms.RadioButton
    Private WithEvents rbtnHttp As System.Windows.Forms.RadioButton
    Private WithEvents label7 As System.Windows.Forms.Label
    Private WithEvents label6 As System.Windows.Forms.Label
    Private WithEvents groupBox2 As System.Windows.Forms.GroupBox
    Private WithEvents txtPassword As System.Windows.Forms.TextBox
    Private WithEvents txtUserName As System.Windows.Forms.TextBox
    Private WithEvents txtWebAccessRootURL As System.Windows.Forms.TextBox
    Private WithEvents txtVaultName As System.Windows.Forms.TextBox
    Private WithEvents label5 As System.Windows.Forms.Label
    Private WithEvents txtShareName As System.Windows.Forms.TextBox
    Private WithEvents label4 As System.Windows.Forms.Label
    Private WithEvents lblWebAccessURL As System.Windows.Forms.Label
    Private WithEvents lblRemoteVaultName As System.Windows.Forms.Label
    Private WithEvents label1 As System.Windows.Forms.Label
    Private WithEvents groupBox1 As System.Windows.Forms.GroupBox
    Private WithEvents radioSharepoint As System.Windows.Forms.RadioButton
    Private WithEvents radioMeridian As System.Windows.Forms.RadioButton
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents grbWebPortal As System.Windows.Forms.GroupBox
    Friend WithEvents btnWebPortalAccount As System.Windows.Forms.Button
    Friend WithEvents cbConfigureProjectPortal As System.Windows.Forms.CheckBox
    Friend WithEvents RadioKronodoc As System.Windows.Forms.RadioButton

End Class
