Partial Public Class Form1

    ''' <summary>
    ''' Creates the controls that Form1.vb declares: the drawing surface PIX (filled), the editors
    ''' Text1 and List1 and the property grid that float over it, the image lists the owner-drawn
    ''' buttons read, and the menu, which stays hidden until the Menu button shows it.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.PIX = New System.Windows.Forms.PictureBox()
        Me.Text1 = New System.Windows.Forms.TextBox()
        Me.List1 = New System.Windows.Forms.ListBox()
        Me.grdData = New System.Windows.Forms.PropertyGrid()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageListPlanets = New System.Windows.Forms.ImageList(Me.components)
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileSaveAssembly = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileSaveAsAssembly = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileOpenAssembly = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFileCaptureToPaint = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileCaptureToClipboard = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFileConvertLegacyGearTrax = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuOpenBySWPart = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOpenLegacyBySWPart = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuRecentFileList = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNewRecentFilesItem0 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNewRecentFilesItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNewRecentFilesItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNewRecentFilesItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNewRecentFilesItem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNewRecentFilesItem5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNewRecentFilesItem6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNewRecentFilesItem7 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNewRecentFilesItem8 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNewRecentFilesItem9 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuView = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewRedrawFitAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuGearTraxPRO = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPROAdditionalCADTools = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPROEditModel = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuPROShowAlertReadout = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuPROToolsCreateDXFFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTools = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolsReverseAnimationDirection = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuToolsCreateDataSheet = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCreateExcelFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCreateTextFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCreateCSVFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.CreateAnInvoluteXYFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolsCreateXYExcel = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolsCreateXYText = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolsCreateXYCSV = New System.Windows.Forms.ToolStripMenuItem()
        Me.CreateAXYZSurfaceFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolsCreateXYZSurfaceFileText = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolsCADToolsDrawSpline = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuToolsOpenInstallFolder = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolsGeneralOptions = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelpHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelpGearTraxManual = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.RegistrationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelpLicense = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelpMediaPage = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelpCheckForUpdate = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.AboutGearTraxToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me.PIX, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'PIX
        '
        Me.PIX.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PIX.Location = New System.Drawing.Point(0, 0)
        Me.PIX.Name = "PIX"
        Me.PIX.TabStop = False
        '
        'Text1
        '
        Me.Text1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Text1.Name = "Text1"
        Me.Text1.Visible = False
        '
        'List1
        '
        Me.List1.Name = "List1"
        Me.List1.Visible = False
        '
        'grdData
        '
        Me.grdData.Name = "grdData"
        Me.grdData.Visible = False
        '
        'ImageList1, ImageList2, ImageListPlanets: the button pictures; blank placeholders stand in
        'for the images, seven in ImageList1 (0 normal, 5 refresh, 6 disabled) and one in ImageList2.
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        For intImage As Integer = 0 To 6
            Me.ImageList1.Images.Add(New System.Drawing.Bitmap(16, 16))
        Next
        Me.ImageList2.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ImageList2.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList2.Images.Add(New System.Drawing.Bitmap(16, 16))
        Me.ImageListPlanets.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ImageListPlanets.ImageSize = New System.Drawing.Size(16, 16)
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuView, Me.mnuGearTraxPRO, Me.mnuTools, Me.HelpToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Visible = False
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFileSaveAssembly, Me.mnuFileSaveAsAssembly, Me.mnuFileOpenAssembly, Me.ToolStripSeparator14, Me.mnuFileCaptureToPaint, Me.mnuFileCaptureToClipboard, Me.ToolStripSeparator13, Me.mnuFileConvertLegacyGearTrax, Me.ToolStripSeparator15, Me.mnuOpenBySWPart, Me.mnuOpenLegacyBySWPart, Me.ToolStripSeparator12, Me.mnuRecentFileList, Me.ToolStripSeparator16, Me.ExitToolStripMenuItem})
        Me.mnuFile.Text = "&File"
        Me.mnuFileSaveAssembly.Text = "&Save"
        Me.mnuFileSaveAsAssembly.Text = "Save &As..."
        Me.mnuFileOpenAssembly.Text = "&Open..."
        Me.mnuFileCaptureToPaint.Text = "Capture to image file..."
        Me.mnuFileCaptureToClipboard.Text = "Capture to clipboard"
        Me.mnuFileConvertLegacyGearTrax.Text = "Convert legacy file..."
        Me.mnuOpenBySWPart.Text = "Open by CAD part"
        Me.mnuOpenLegacyBySWPart.Text = "Open legacy by CAD part"
        Me.mnuRecentFileList.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuNewRecentFilesItem0, Me.mnuNewRecentFilesItem1, Me.mnuNewRecentFilesItem2, Me.mnuNewRecentFilesItem3, Me.mnuNewRecentFilesItem4, Me.mnuNewRecentFilesItem5, Me.mnuNewRecentFilesItem6, Me.mnuNewRecentFilesItem7, Me.mnuNewRecentFilesItem8, Me.mnuNewRecentFilesItem9})
        Me.mnuRecentFileList.Text = "Recent files"
        Me.mnuNewRecentFilesItem0.Visible = False
        Me.mnuNewRecentFilesItem1.Visible = False
        Me.mnuNewRecentFilesItem2.Visible = False
        Me.mnuNewRecentFilesItem3.Visible = False
        Me.mnuNewRecentFilesItem4.Visible = False
        Me.mnuNewRecentFilesItem5.Visible = False
        Me.mnuNewRecentFilesItem6.Visible = False
        Me.mnuNewRecentFilesItem7.Visible = False
        Me.mnuNewRecentFilesItem8.Visible = False
        Me.mnuNewRecentFilesItem9.Visible = False
        Me.ExitToolStripMenuItem.Text = "E&xit"
        Me.mnuView.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuViewRedrawFitAll})
        Me.mnuView.Text = "&View"
        Me.mnuViewRedrawFitAll.Text = "Redraw / fit all"
        Me.mnuGearTraxPRO.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPROAdditionalCADTools, Me.mnuPROEditModel, Me.ToolStripSeparator11, Me.mnuPROShowAlertReadout, Me.ToolStripSeparator1, Me.mnuPROToolsCreateDXFFile})
        Me.mnuGearTraxPRO.Text = "&PRO"
        Me.mnuPROAdditionalCADTools.Text = "Additional CAD tools"
        Me.mnuPROEditModel.Text = "Edit model..."
        Me.mnuPROShowAlertReadout.CheckOnClick = True
        Me.mnuPROShowAlertReadout.Text = "Show alert readout"
        Me.mnuPROToolsCreateDXFFile.Text = "Create DXF file..."
        Me.mnuTools.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuToolsReverseAnimationDirection, Me.ToolStripSeparator3, Me.mnuToolsCreateDataSheet, Me.CreateAnInvoluteXYFileToolStripMenuItem, Me.CreateAXYZSurfaceFileToolStripMenuItem, Me.ToolStripSeparator4, Me.ToolStripMenuItem1, Me.ToolStripSeparator5, Me.mnuToolsOpenInstallFolder, Me.mnuToolsGeneralOptions})
        Me.mnuTools.Text = "&Tools"
        Me.mnuToolsReverseAnimationDirection.Text = "Reverse animation direction"
        Me.mnuToolsCreateDataSheet.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCreateExcelFile, Me.mnuCreateTextFile, Me.mnuCreateCSVFile})
        Me.mnuToolsCreateDataSheet.Text = "Create a data sheet"
        Me.mnuCreateExcelFile.Text = "Excel"
        Me.mnuCreateTextFile.Text = "Text file"
        Me.mnuCreateCSVFile.Text = "CSV file"
        Me.CreateAnInvoluteXYFileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuToolsCreateXYExcel, Me.mnuToolsCreateXYText, Me.mnuToolsCreateXYCSV})
        Me.CreateAnInvoluteXYFileToolStripMenuItem.Text = "Create an involute XY file"
        Me.mnuToolsCreateXYExcel.Text = "Excel"
        Me.mnuToolsCreateXYText.Text = "Text file"
        Me.mnuToolsCreateXYCSV.Text = "CSV file"
        Me.CreateAXYZSurfaceFileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuToolsCreateXYZSurfaceFileText})
        Me.CreateAXYZSurfaceFileToolStripMenuItem.Text = "Create a XYZ surface file"
        Me.mnuToolsCreateXYZSurfaceFileText.Text = "Text file"
        Me.ToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuToolsCADToolsDrawSpline})
        Me.ToolStripMenuItem1.Text = "CAD tools"
        Me.mnuToolsCADToolsDrawSpline.Text = "Draw spline..."
        Me.mnuToolsOpenInstallFolder.Text = "Open install folder"
        Me.mnuToolsGeneralOptions.Text = "General options"
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHelpHelp, Me.mnuHelpGearTraxManual, Me.ToolStripSeparator8, Me.RegistrationToolStripMenuItem, Me.mnuHelpLicense, Me.mnuHelpMediaPage, Me.mnuHelpCheckForUpdate, Me.ToolStripSeparator7, Me.AboutGearTraxToolStripMenuItem})
        Me.HelpToolStripMenuItem.Text = "&Help"
        Me.mnuHelpHelp.Text = "Help"
        Me.mnuHelpGearTraxManual.Text = "Manual"
        Me.RegistrationToolStripMenuItem.Text = "Registration..."
        Me.mnuHelpLicense.Text = "License"
        Me.mnuHelpMediaPage.Text = "Media page"
        Me.mnuHelpCheckForUpdate.Text = "Check for update"
        Me.AboutGearTraxToolStripMenuItem.Text = "About..."
        '
        'Form1
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(800, 500)
        Me.Controls.Add(Me.Text1)
        Me.Controls.Add(Me.List1)
        Me.Controls.Add(Me.grdData)
        Me.Controls.Add(Me.PIX)
        Me.Controls.Add(Me.MenuStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "GearTrax"
        CType(Me.PIX, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
