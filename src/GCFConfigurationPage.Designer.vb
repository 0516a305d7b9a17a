<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GCFConfigurationPage
    Inherits Global.FenveTor.InnoCielo.Meridian.Design.BCExtensionPageControl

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GCFConfigurationPage))
        Me.lvSharedVaults = New System.Windows.Forms.ListView()
        Me.btnCreateRequiredTables = New System.Windows.Forms.Button()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.btnEdit = New System.Windows.Forms.Button()
        Me.btnNew = New System.Windows.Forms.Button()
        Me.cmbHub = New System.Windows.Forms.ComboBox()
        Me.label2 = New System.Windows.Forms.Label()
        Me.cmbThisVaultShareName = New System.Windows.Forms.ComboBox()
        Me.label1 = New System.Windows.Forms.Label()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.Label3 = New System.Windows.Forms.Label()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        'lvSharedVaults
        resources.ApplyResources(Me.lvSharedVaults, "lvSharedVaults")
        Me.ErrorProvider1.SetError(Me.lvSharedVaults, resources.GetString("lvSharedVaults.Error"))
        Me.ErrorProvider1.SetIconAlignment(Me.lvSharedVaults, CType(resources.GetObject("lvSharedVaults.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.lvSharedVaults, CType(resources.GetObject("lvSharedVaults.IconPadding"), Integer))
        Me.lvSharedVaults.Name = "lvSharedVaults"
        Me.lvSharedVaults.UseCompatibleStateImageBehavior = False
        'btnCreateRequiredTables
        resources.ApplyResources(Me.btnCreateRequiredTables, "btnCreateRequiredTables")
        Me.ErrorProvider1.SetError(Me.btnCreateRequiredTables, resources.GetString("btnCreateRequiredTables.Error"))
        Me.ErrorProvider1.SetIconAlignment(Me.btnCreateRequiredTables, CType(resources.GetObject("btnCreateRequiredTables.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.btnCreateRequiredTables, CType(resources.GetObject("btnCreateRequiredTables.IconPadding"), Integer))
        Me.btnCreateRequiredTables.Name = "btnCreateRequiredTables"
        Me.btnCreateRequiredTables.UseVisualStyleBackColor = True
        'btnDelete
        resources.ApplyResources(Me.btnDelete, "btnDelete")
        Me.ErrorProvider1.SetError(Me.btnDelete, resources.GetString("btnDelete.Error"))
        Me.ErrorProvider1.SetIconAlignment(Me.btnDelete, CType(resources.GetObject("btnDelete.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.btnDelete, CType(resources.GetObject("btnDelete.IconPadding"), Integer))
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.UseVisualStyleBackColor = True
        'btnEdit
        resources.ApplyResources(Me.btnEdit, "btnEdit")
        Me.ErrorProvider1.SetError(Me.btnEdit, resources.GetString("btnEdit.Error"))
        Me.ErrorProvider1.SetIconAlignment(Me.btnEdit, CType(resources.GetObject("btnEdit.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.btnEdit, CType(resources.GetObject("btnEdit.IconPadding"), Integer))
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.UseVisualStyleBackColor = True
        'btnNew
        resources.ApplyResources(Me.btnNew, "btnNew")
        Me.ErrorProvider1.SetError(Me.btnNew, resources.GetString("btnNew.Error"))
        Me.ErrorProvider1.SetIconAlignment(Me.btnNew, CType(resources.GetObject("btnNew.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.btnNew, CType(resources.GetObject("btnNew.IconPadding"), Integer))
        Me.btnNew.Name = "btnNew"
        Me.btnNew.UseVisualStyleBackColor = True
        'cmbHub
        resources.ApplyResources(Me.cmbHub, "cmbHub")
        Me.cmbHub.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ErrorProvider1.SetError(Me.cmbHub, resources.GetString("cmbHub.Error"))
        Me.cmbHub.FormattingEnabled = True
        Me.ErrorProvider1.SetIconAlignment(Me.cmbHub, CType(resources.GetObject("cmbHub.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.cmbHub, CType(resources.GetObject("cmbHub.IconPadding"), Integer))
        Me.cmbHub.Name = "cmbHub"
        'label2
        resources.ApplyResources(Me.label2, "label2")
        Me.ErrorProvider1.SetError(Me.label2, resources.GetString("label2.Error"))
        Me.ErrorProvider1.SetIconAlignment(Me.label2, CType(resources.GetObject("label2.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.label2, CType(resources.GetObject("label2.IconPadding"), Integer))
        Me.label2.Name = "label2"
        'cmbThisVaultShareName
        resources.ApplyResources(Me.cmbThisVaultShareName, "cmbThisVaultShareName")
        Me.cmbThisVaultShareName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ErrorProvider1.SetError(Me.cmbThisVaultShareName, resources.GetString("cmbThisVaultShareName.Error"))
        Me.cmbThisVaultShareName.FormattingEnabled = True
        Me.ErrorProvider1.SetIconAlignment(Me.cmbThisVaultShareName, CType(resources.GetObject("cmbThisVaultShareName.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.cmbThisVaultShareName, CType(resources.GetObject("cmbThisVaultShareName.IconPadding"), Integer))
        Me.cmbThisVaultShareName.Name = "cmbThisVaultShareName"
        'label1
        resources.ApplyResources(Me.label1, "label1")
        Me.ErrorProvider1.SetError(Me.label1, resources.GetString("label1.Error"))
        Me.ErrorProvider1.SetIconAlignment(Me.label1, CType(resources.GetObject("label1.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.label1, CType(resources.GetObject("label1.IconPadding"), Integer))
        Me.label1.Name = "label1"
        'ErrorProvider1
        Me.ErrorProvider1.ContainerControl = Me
        resources.ApplyResources(Me.ErrorProvider1, "ErrorProvider1")
        'Label3
        resources.ApplyResources(Me.Label3, "Label3")
        Me.ErrorProvider1.SetError(Me.Label3, resources.GetString("Label3.Error"))
        Me.ErrorProvider1.SetIconAlignment(Me.Label3, CType(resources.GetObject("Label3.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.Label3, CType(resources.GetObject("Label3.IconPadding"), Integer))
        Me.Label3.Name = "Label3"
        'GCFConfigurationPage
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Caption = "GCF Configuration"
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lvSharedVaults)
        Me.Controls.Add(Me.btnCreateRequiredTables)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.btnEdit)
        Me.Controls.Add(Me.btnNew)
        Me.Controls.Add(Me.cmbHub)
        Me.Controls.Add(Me.label2)
        Me.Controls.Add(Me.cmbThisVaultShareName)
        Me.Controls.Add(Me.label1)
        Me.ErrorProvider1.SetError(Me, resources.GetString("$this.Error"))
        Me.ErrorProvider1.SetIconAlignment(Me, CType(resources.GetObject("$this.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me, CType(resources.GetObject("$this.IconPadding"), Integer))
        Me.Name = "GCFConfigurationPage"
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents lvSharedVaults As System.Windows.Forms.ListView
    Private WithEvents btnCreateRequiredTables As System.Windows.Forms.Button
    Private WithEvents btnDelete As System.Windows.Forms.Button
    Private WithEvents btnEdit As System.Windows.Forms.Button
    Private WithEvents btnNew As System.Windows.Forms.Button
    Private WithEvents cmbHub As System.Windows.Forms.ComboBox
    Private WithEvents label2 As System.Windows.Forms.Label
    Private WithEvents cmbThisVaultShareName As System.Windows.Forms.ComboBox
    Private WithEvents label1 As System.Windows.Forms.Label
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents Label3 As System.Windows.Forms.Label

End Class
