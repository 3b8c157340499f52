<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCreateModels
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
Me.components = New System.ComponentModel.Container()
Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCreateModels))
Me.pnlCreateModel = New System.Windows.Forms.TableLayoutPanel()
Me.btnBrowseCadFolder = New System.Windows.Forms.Button()
Me.cmdSketch = New System.Windows.Forms.Button()
Me.btnCancel = New System.Windows.Forms.Button()
Me.btnOK = New System.Windows.Forms.Button()
Me.Panel1 = New System.Windows.Forms.Panel()
Me.txtExistingFiles = New System.Windows.Forms.TextBox()
Me.cboModelCreate = New System.Windows.Forms.ComboBox()
Me.optCreateAll = New System.Windows.Forms.RadioButton()
Me.optCreateAllModels = New System.Windows.Forms.RadioButton()
Me.optCreateActiveModel = New System.Windows.Forms.RadioButton()
Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
Me.txtMessage = New System.Windows.Forms.ToolStripStatusLabel()
Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
Me.pnlCreateModel.SuspendLayout()
Me.Panel1.SuspendLayout()
Me.StatusStrip1.SuspendLayout()
Me.SuspendLayout()
'
'pnlCreateModel
'
resources.ApplyResources(Me.pnlCreateModel, "pnlCreateModel")
Me.pnlCreateModel.Controls.Add(Me.btnBrowseCadFolder, 0, 0)
Me.pnlCreateModel.Controls.Add(Me.cmdSketch, 1, 0)
Me.pnlCreateModel.Controls.Add(Me.btnCancel, 3, 0)
Me.pnlCreateModel.Controls.Add(Me.btnOK, 2, 0)
Me.pnlCreateModel.Name = "pnlCreateModel"
'
'btnBrowseCadFolder
'
resources.ApplyResources(Me.btnBrowseCadFolder, "btnBrowseCadFolder")
Me.btnBrowseCadFolder.Name = "btnBrowseCadFolder"
Me.ToolTip1.SetToolTip(Me.btnBrowseCadFolder, resources.GetString("btnBrowseCadFolder.ToolTip"))
'
'cmdSketch
'
resources.ApplyResources(Me.cmdSketch, "cmdSketch")
Me.cmdSketch.Name = "cmdSketch"
Me.ToolTip1.SetToolTip(Me.cmdSketch, resources.GetString("cmdSketch.ToolTip"))
Me.cmdSketch.UseVisualStyleBackColor = True
'
'btnCancel
'
resources.ApplyResources(Me.btnCancel, "btnCancel")
Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
Me.btnCancel.Name = "btnCancel"
Me.ToolTip1.SetToolTip(Me.btnCancel, resources.GetString("btnCancel.ToolTip"))
'
'btnOK
'
resources.ApplyResources(Me.btnOK, "btnOK")
Me.btnOK.Name = "btnOK"
Me.ToolTip1.SetToolTip(Me.btnOK, resources.GetString("btnOK.ToolTip"))
'
'Panel1
'
Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
Me.Panel1.Controls.Add(Me.txtExistingFiles)
Me.Panel1.Controls.Add(Me.cboModelCreate)
Me.Panel1.Controls.Add(Me.optCreateAll)
Me.Panel1.Controls.Add(Me.optCreateAllModels)
Me.Panel1.Controls.Add(Me.optCreateActiveModel)
resources.ApplyResources(Me.Panel1, "Panel1")
Me.Panel1.Name = "Panel1"
'
'txtExistingFiles
'
resources.ApplyResources(Me.txtExistingFiles, "txtExistingFiles")
Me.txtExistingFiles.Name = "txtExistingFiles"
'
'cboModelCreate
'
Me.cboModelCreate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
Me.cboModelCreate.FormattingEnabled = True
Me.cboModelCreate.Items.AddRange(New Object() {resources.GetString("cboModelCreate.Items"), resources.GetString("cboModelCreate.Items1"), resources.GetString("cboModelCreate.Items2")})
resources.ApplyResources(Me.cboModelCreate, "cboModelCreate")
Me.cboModelCreate.Name = "cboModelCreate"
'
'optCreateAll
'
resources.ApplyResources(Me.optCreateAll, "optCreateAll")
Me.optCreateAll.Name = "optCreateAll"
Me.optCreateAll.UseVisualStyleBackColor = True
'
'optCreateAllModels
'
resources.ApplyResources(Me.optCreateAllModels, "optCreateAllModels")
Me.optCreateAllModels.Name = "optCreateAllModels"
Me.optCreateAllModels.UseVisualStyleBackColor = True
'
'optCreateActiveModel
'
resources.ApplyResources(Me.optCreateActiveModel, "optCreateActiveModel")
Me.optCreateActiveModel.Checked = True
Me.optCreateActiveModel.Name = "optCreateActiveModel"
Me.optCreateActiveModel.TabStop = True
Me.optCreateActiveModel.UseVisualStyleBackColor = True
'
'StatusStrip1
'
Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.txtMessage})
resources.ApplyResources(Me.StatusStrip1, "StatusStrip1")
Me.StatusStrip1.Name = "StatusStrip1"
'
'txtMessage
'
Me.txtMessage.Name = "txtMessage"
resources.ApplyResources(Me.txtMessage, "txtMessage")
'
'frmCreateModels
'
resources.ApplyResources(Me, "$this")
Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
Me.Controls.Add(Me.StatusStrip1)
Me.Controls.Add(Me.Panel1)
Me.Controls.Add(Me.pnlCreateModel)
Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
Me.MaximizeBox = False
Me.MinimizeBox = False
Me.Name = "frmCreateModels"
Me.ShowInTaskbar = False
Me.pnlCreateModel.ResumeLayout(False)
Me.Panel1.ResumeLayout(False)
Me.Panel1.PerformLayout()
Me.StatusStrip1.ResumeLayout(False)
Me.StatusStrip1.PerformLayout()
Me.ResumeLayout(False)
Me.PerformLayout()

End Sub
    Friend WithEvents pnlCreateModel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents optCreateAll As System.Windows.Forms.RadioButton
    Friend WithEvents optCreateAllModels As System.Windows.Forms.RadioButton
    Friend WithEvents optCreateActiveModel As System.Windows.Forms.RadioButton
    Friend WithEvents cboModelCreate As System.Windows.Forms.ComboBox
    Friend WithEvents txtExistingFiles As System.Windows.Forms.TextBox
    Friend WithEvents cmdSketch As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents txtMessage As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents btnBrowseCadFolder As System.Windows.Forms.Button
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
End Class
