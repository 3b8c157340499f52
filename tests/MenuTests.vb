Imports System.Drawing
Imports System.IO
Imports System.Windows.Forms

''' <summary>
''' The jobs of Form1's menus, each run from the program's start by a click on its menu item; the
''' dialogs a job shows are answered through TestDialogs.Answering.
''' </summary>
Public Class MenuTests
    Implements IDisposable

    Private ReadOnly f As Form1
    Private ReadOnly strDir As String
    Private ReadOnly m_objOptions As Options

    Public Sub New()
        DefaultSpurPair()
        f = StartedForm1()
        DefaultGTX.tabGearTraxSelectedIndex = 0
        Default1.objActiveComponent = DefaultGTX.objSpurGear1
        Default1.objActivePosition = DefaultGTX.objAPSpurGear1
        ' The start's precision (another test may leave Low, which makes the exports ask first).
        objOptions.Involute_Precision = Options.InvolutePrecision.High
        ' The options that the screens are bound to; a test that reads the options file anew puts them back.
        m_objOptions = objOptions
        strDir = Path.Combine(Path.GetTempPath(), "MenuTests-" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(strDir)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        objOptions = m_objOptions
        Directory.Delete(strDir, True)
    End Sub

    <Fact>
    Public Sub SaveAsSaveOpenAndRecentFileRoundTrip()
        Dim strFile = Path.Combine(strDir, "Pair.gtx")
        DefaultGTX.objSpurGear1.intNumberOfTeeth = 17
        Assert.Equal({"Save GearTrax File As"}, Answering(Sub() f.mnuFileSaveAsAssembly.PerformClick(), strFile))
        Assert.True(File.Exists(strFile))
        Assert.Equal("PairPinion", DefaultGTX.objSpurGear1.Name_Component)
        Assert.Equal(strFile, f.mnuNewRecentFilesItem0.Text)

        ' Save: the assembly has its file now, so no dialog.
        DefaultGTX.objSpurGear1.intNumberOfTeeth = 19
        Assert.Empty(Answering(Sub() f.mnuFileSaveAssembly.PerformClick()))

        DefaultGTX.objSpurGear1.intNumberOfTeeth = 23
        Assert.Single(Answering(Sub() f.mnuFileOpenAssembly.PerformClick(), strFile))
        Assert.Equal(19, DefaultGTX.objSpurGear1.intNumberOfTeeth)
        ' The opened pair is what the positions and the screen work on.
        Assert.Same(DefaultGTX.objSpurGear1, DefaultGTX.objAPSpurGear1.objComponent)
        Assert.Same(DefaultGTX.objSpurGear2, DefaultGTX.objAPSpurGear2.objComponent)
        ' The other families still find theirs when their screen makes them current.
        Default1.objAssemblyGearTeq = DefaultGTX.objBevelAssy
        Assert.Same(DefaultGTX.objBevel02, DefaultGTX.objAPBevel02.objComponent)
        Default1.objAssemblyGearTeq = DefaultGTX.objSpurAssy

        DefaultGTX.objSpurGear1.intNumberOfTeeth = 31
        Assert.Empty(Answering(Sub() f.mnuNewRecentFilesItem0.PerformClick()))
        Assert.Equal(19, DefaultGTX.objSpurGear1.intNumberOfTeeth)
    End Sub

    <Fact>
    Public Sub AssemblyFileHoldingAnotherTypeIsNotOpened()
        ' The pair as the save writes it, with one position of a type the program never writes.
        Dim strFile = Path.Combine(strDir, "Other.gtx")
        DefaultGTX.objSpurGear1.intNumberOfTeeth = 19
        DefaultGTX.objSpurAssy.colAssyPositions.Add(New Point(1, 2))
        Try
            Using fs As New FileStream(strFile, FileMode.Create)
                Dim sf As New Runtime.Serialization.Formatters.Soap.SoapFormatter
                sf.Serialize(fs, DefaultGTX.objSpurAssy)
            End Using
        Finally
            DefaultGTX.objSpurAssy.colAssyPositions.Remove(DefaultGTX.objSpurAssy.colAssyPositions.Count)
        End Try
        DefaultGTX.objSpurGear1.intNumberOfTeeth = 23
        Answering(Sub() f.mnuFileOpenAssembly.PerformClick(), strFile)
        Assert.Equal(23, DefaultGTX.objSpurGear1.intNumberOfTeeth)
        Assert.Same(DefaultGTX.objSpurAssy, Default1.objAssemblyGearTeq)
    End Sub

    <Fact>
    Public Sub SaveAsCancelledTellsTheFileWasNotSaved()
        Default1.objAssemblyGearTeq.strFullAssyName = ""
        Dim shown = Answering(Sub() f.mnuFileSaveAssembly.PerformClick(), DialogResult.Cancel)
        Assert.Equal({"Save GearTrax File As", "The GearTrax File was not saved."}, shown)
    End Sub

    <Fact>
    Public Sub DataSheetAsTextCsvAndExcel()
        Default1.objAssemblyGearTeq.strFullAssyName = Path.Combine(strDir, "Sheet.gtx")
        DefaultGTX.objSpurGear1.intNumberOfTeeth = 18
        DefaultGTX.objSpurGear2.intNumberOfTeeth = 29
        f.mnuCreateTextFile.PerformClick()
        f.mnuCreateCSVFile.PerformClick()
        Excel.Application.OutputFolder = strDir
        f.mnuCreateExcelFile.PerformClick()

        Dim strText = File.ReadAllText(Path.Combine(strDir, "Sheet.txt"))
        Assert.StartsWith("DATA SHEET", strText)
        ' Pinion (the gear's mate) and gear side by side.
        Dim rowText = File.ReadAllLines(Path.Combine(strDir, "Sheet.txt")).First(Function(s) s.Contains("|Number of Teeth") OrElse s.Contains("|Number of teeth"))
        Assert.Matches("\|\s*18\s*\|\s*29\s*\|$", rowText)
        Dim rowCsv = File.ReadAllLines(Path.Combine(strDir, "Sheet.csv")).First(Function(s) s.ToLower.Contains("""number of teeth"""))
        Assert.EndsWith(",""18"",""29""", rowCsv)
        ' A new workbook's first sheet stays empty; the data goes to the sheet added for it.
        Dim rowXls = File.ReadAllLines(Path.Combine(strDir, "Book1-Sheet2.csv")).First(Function(s) s.ToLower.Contains("number of teeth"))
        Assert.EndsWith(",18,29", rowXls)
    End Sub

    <Fact>
    Public Sub InvoluteXYIsProOnlyAndXYZNeedsACrownedSpur()
        Assert.False(DefaultGTX.PROMode)
        ' The XY items check the mode themselves: a click asks nothing (no pinion/gear choice) and writes nothing.
        For Each it In {f.mnuToolsCreateXYText, f.mnuToolsCreateXYCSV, f.mnuToolsCreateXYExcel}
            Assert.Empty(Answering(Sub() it.PerformClick()))
        Next
        ' An uncrowned spur's tooth cut is a plain extrusion: the XYZ file sends the user to the XY file.
        Dim shown = Answering(Sub() f.mnuToolsCreateXYZSurfaceFileText.PerformClick(), DialogResult.Yes, DialogResult.Yes)
        Assert.Equal(2, shown.Count)
        Assert.StartsWith("The spur gear does not have a crowning drop", shown(1))
    End Sub

    <Fact>
    Public Sub XYZAndXYFilesOfAnUnsavedDesignGoToMyDocuments()
        Dim strDocs = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
        Dim w As WormGearSet = DefaultGTX.objWorm01
        DefaultGTX.tabGearTraxSelectedIndex = 5
        Default1.objActiveComponent = w
        Dim strFile = Path.Combine(strDocs, w.strName & ".txt")
        File.Delete(strFile)
        Assert.Empty(Answering(Sub() f.mnuToolsCreateXYZSurfaceFileText.PerformClick()))
        Dim h = w.dblGearFaceWidth / 2, k = -1, n = w.intNumOfSketches, CD = w.dblCenterDistance
        For Each strRow In File.ReadAllLines(strFile)
            If strRow.StartsWith("Sketch") Then k += 1 : Continue For
            Dim p = strRow.Split(","c).Select(AddressOf Double.Parse).ToArray
            ' x, y, z of section k at its place across the face ...
            Assert.Equal(-1.05 * h + 2.1 * h * k / (n - 1), p(2), 6)
            ' ... where the worm's thread sweeps: between its root and outside circles (with clearance) ...
            Dim rho = Math.Sqrt((CD - Math.Sqrt(p(0) ^ 2 + p(1) ^ 2)) ^ 2 + p(2) ^ 2)
            Assert.InRange(rho, CD - w.dblThroatDiameter / 2 - 0.000001, CD - w.dblGearRootDiameter / 2 + 0.000001)
            ' ... and in the middle plane (the worm's axial section) along the thread's straight flanks
            ' where the wheel's involute runs (off the root's middle, above the base circle).
            Dim a = w.dblPressureAngleAxial, dblOff = Math.Abs(p(0)) - (w.dblAxialPitch - w.dblToothThicknessGear) / 2 - (p(1) - w.dblPitchDiameter / 2) * Math.Tan(a)
            If p(2) = 0 AndAlso p(0) <> 0 AndAlso Math.Sqrt(p(0) ^ 2 + p(1) ^ 2) > w.dblPitchDiameter / 2 * Math.Cos(a) Then Assert.InRange(dblOff, -0.1 * w.dblAxialPitch, 0.1 * w.dblAxialPitch)
        Next
        Assert.Equal(n - 1, k)
        File.Delete(strFile)

        ' The splines' XY file (PRO only: begun behind the menu's check).
        DefaultGTX.tabGearTraxSelectedIndex = 6
        strFile = Path.Combine(strDocs, DefaultGTX.objSplineEXT.strName & ".txt")
        File.Delete(strFile)
        Assert.Single(Answering(Sub() GearTrax.My.MyProject.Forms.frmGearTrax.CreateInvoluteXYFile(FileType.Text), DialogResult.No))
        Assert.True(File.Exists(strFile))
        File.Delete(strFile)
        DefaultGTX.tabGearTraxSelectedIndex = 0
    End Sub

    <Fact>
    Public Sub UnsavedSpurDataSheetAndPinionXYZGoToMyDocuments()
        Dim strDocs = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
        Default1.objAssemblyGearTeq.strFullAssyName = ""
        Dim strFile = Path.Combine(strDocs, DefaultGTX.objSpurGear2.strName & ".txt")
        File.Delete(strFile)
        f.mnuCreateTextFile.PerformClick()
        Assert.StartsWith("DATA SHEET", File.ReadAllText(strFile))
        File.Delete(strFile)
        ' The crowned pinion's XYZ file, the gear active (as after a family switch): named after the pinion.
        Default1.objActiveComponent = DefaultGTX.objSpurGear2
        DefaultGTX.objSpurGear1.dblCrowningDrop = 0.001
        strFile = Path.Combine(strDocs, DefaultGTX.objSpurGear1.strName & ".txt")
        File.Delete(strFile)
        Answering(Sub() f.mnuToolsCreateXYZSurfaceFileText.PerformClick(), DialogResult.Yes)
        DefaultGTX.objSpurGear1.dblCrowningDrop = 0
        Assert.StartsWith("Sketch 1", File.ReadAllText(strFile))
        File.Delete(strFile)
    End Sub

    <Fact>
    Public Sub SpurDxfHoldsTheToothOutline()
        ' PRO > Create DXF file, begun behind the menu's check.
        Dim strFile = Path.Combine(strDir, "Pinion.dxf")
        Answering(Sub() GearTrax.My.MyProject.Forms.frmGearTrax.subCreateDXF(), DialogResult.Yes, strFile, DialogResult.No)
        Dim s = File.ReadAllLines(strFile)
        Dim pts = Enumerable.Range(0, s.Length).Where(Function(i) s(i) = "VERTEX").Select(Function(i) New Double() {Double.Parse(s(i + 4)), Double.Parse(s(i + 6))}).ToList
        Assert.Equal(DefaultGTX.objSpurGear1.myDB.Length \ 2, pts.Count)
        ' On the involute: along either flank, |angle| - inv(pressure angle at the radius) stays the same.
        Dim rb = DefaultGTX.objSpurGear1.dblBaseDiameter / 2
        Dim c = pts.Select(Function(p) New With {.R = Math.Sqrt(p(0) ^ 2 + p(1) ^ 2), .Phi = Math.Abs(Math.Atan2(p(1), p(0)))}).Where(Function(q) q.R > rb * 1.001).
            Select(Function(q) q.Phi - Math.Tan(Math.Acos(rb / q.R)) + Math.Acos(rb / q.R)).ToList
        Assert.True(c.Count > 20)
        Assert.InRange(c.Max - c.Min, 0, 0.002)
        ' Root to outside diameter: the outermost points lie on it.
        Assert.Equal(DefaultGTX.objSpurGear1.dblMajorDiameter / 2, pts.Max(Function(p) Math.Sqrt(p(0) ^ 2 + p(1) ^ 2)), 4)
    End Sub

    <Fact>
    Public Sub GearBeltDxfJoinsTheToothSpacesOverTheTips()
        ' PRO > Create DXF file on the synchronous belt tab, No for the tooth cut sketch. Each tooth
        ' space is closed by an arc about the axis on the outside circle, over the tip to the next
        ' space: shorter than one pitch, never across a space (HTS, HTD notch and HTD multi-arc profiles).
        Dim b = DefaultGTX.objGearBelt01, enmPitch = b.Belt_Pitch, intTeeth = b.intNumberOfTeeth
        DefaultGTX.tabGearTraxSelectedIndex = frmGearTrax.enumGearTraxType.GEARBELT
        Try
            For Each p In {BeltPitch.HTS_8mm, BeltPitch.HTD_5mm, BeltPitch.HTD_8mm}
                b.Belt_Pitch = p : b.intNumberOfTeeth = 30
                Dim strFile = Path.Combine(strDir, p.ToString & ".dxf")
                Answering(Sub() GearTrax.My.MyProject.Forms.frmGearTrax.subCreateDXF(), DialogResult.No, strFile, DialogResult.No)
                Dim s = File.ReadAllLines(strFile)
                Dim arcs = Enumerable.Range(0, s.Length).Where(Function(i) s(i) = "ARC").Select(Function(i) {s(i + 4), s(i + 6), s(i + 8), s(i + 12), s(i + 14)}.Select(AddressOf Double.Parse).ToArray).
                    Where(Function(a) Math.Abs(a(0)) < 0.000001 AndAlso Math.Abs(a(1)) < 0.000001).ToList
                Assert.Equal(30, arcs.Count)
                For Each a In arcs
                    Assert.Equal(b.dblBlankOD / 2, a(2), 4)
                    Assert.InRange((a(4) - a(3) + 360) Mod 360, 0.1, 12)
                Next
            Next
        Finally
            b.Belt_Pitch = enmPitch : b.intNumberOfTeeth = intTeeth
            DefaultGTX.tabGearTraxSelectedIndex = 0
        End Try
    End Sub

    <Fact>
    Public Sub SpurXYFileHasFewerInvolutePointsAtLowPrecision()
        ' PRO > Create XY text file, begun behind the menu's check: Yes picks the pinion and goes on past the Low warning.
        Dim strFile = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), DefaultGTX.objSpurGear1.strName & ".txt")
        Dim rb = DefaultGTX.objSpurGear1.dblBaseDiameter / 2, n As New List(Of Integer)
        For Each p In {Options.InvolutePrecision.Low, Options.InvolutePrecision.Very_High}
            objOptions.Involute_Precision = p
            Answering(Sub() GearTrax.My.MyProject.Forms.frmGearTrax.CreateInvoluteXYFile(FileType.Text), DialogResult.Yes, DialogResult.Yes)
            Dim pts = File.ReadAllLines(strFile).Select(Function(l) l.Split({" "c}, StringSplitOptions.RemoveEmptyEntries).Select(AddressOf Double.Parse).ToArray).ToList
            ' On the involute above the base circle: |angle| - inv(pressure angle at the radius) stays the same.
            Dim c = pts.Select(Function(q) New With {.R = Math.Sqrt(q(0) ^ 2 + q(1) ^ 2), .Phi = Math.Abs(Math.Atan2(q(1), q(0)))}).Where(Function(q) q.R > rb * 1.001).
                Select(Function(q) q.Phi - Math.Tan(Math.Acos(rb / q.R)) + Math.Acos(rb / q.R)).ToList
            Assert.InRange(c.Max - c.Min, 0, 0.002)
            n.Add(c.Count)
        Next
        objOptions.Involute_Precision = Options.InvolutePrecision.High
        File.Delete(strFile)
        Assert.InRange(n(0), 2, n(1) - 10)
    End Sub

    <Fact>
    Public Sub RecentFilesShowAfterRestart()
        Dim strFile = Path.Combine(strDir, "Recent.gtx")
        Answering(Sub() f.mnuFileSaveAsAssembly.PerformClick(), strFile)
        ' A restart: the item as the designer makes it, the options read back as Form1_Load reads them.
        f.mnuNewRecentFilesItem0.Text = ""
        f.mnuNewRecentFilesItem0.Available = False
        objOptions = Nothing
        f.LoadOptionsGTX_1ST()
        f.LoadOptionsGTX_2ND()
        Assert.Equal(strFile, f.mnuNewRecentFilesItem0.Text)
        Assert.True(f.mnuNewRecentFilesItem0.Available)
    End Sub

    <Fact>
    Public Sub AlertReadoutTogglesAndIsSaved()
        ' PRO > Show alert readout, begun behind the menu's check.
        Dim blnStart = objOptions.Show_Assembly_Readout
        f.mnuPROShowAlertReadout.PerformClick()
        ' A repaint of the graphics window sets the menus again.
        GearTrax.My.MyProject.Forms.frmGearTrax.picScreen.Refresh()
        Assert.Equal(Not blnStart, objOptions.Show_Assembly_Readout)
        Assert.Equal(Not blnStart, f.mnuPROShowAlertReadout.Checked)
        objOptions = Nothing
        f.LoadOptionsGTX_1ST()
        Assert.Equal(Not blnStart, objOptions.Show_Assembly_Readout)
        f.mnuPROShowAlertReadout.PerformClick()
        Assert.Equal(blnStart, objOptions.Show_Assembly_Readout)
        Assert.Equal(blnStart, f.mnuPROShowAlertReadout.Checked)
    End Sub

    <Fact>
    Public Sub ProMenuIsClosedUnregistered()
        Assert.False(GearTrax.My.MyProject.Forms.frmRegistration.OK_to_Run)
        Assert.False(f.mnuGearTraxPRO.Enabled)
        Assert.False(f.mnuPROToolsCreateDXFFile.Enabled)
        Assert.False(f.mnuPROEditModel.Enabled)
        Assert.False(f.mnuPROAdditionalCADTools.Enabled)
        ' A disabled item does not run its job: no DXF save dialog, no edit-model window.
        Assert.Empty(Answering(Sub() f.mnuPROToolsCreateDXFFile.PerformClick()))
        Assert.Empty(Answering(Sub() f.mnuPROEditModel.PerformClick()))
    End Sub

    <Fact>
    Public Sub CaptureToClipboardAndToImageFile()
        Dim shown = Answering(Sub() f.mnuFileCaptureToClipboard.PerformClick())
        ' (Mono's clipboard takes the image but gives no image back, so only the message is checked.)
        Assert.Equal({"The image was saved to the clipboard."}, shown)

        Dim strFile = Path.Combine(Application.UserAppDataPath, "GearTraxTempSave1.jpg")
        If File.Exists(strFile) Then File.Delete(strFile)
        Assert.Empty(Answering(Sub() f.mnuFileCaptureToPaint.PerformClick()))
        Using img = Image.FromFile(strFile)
            Assert.Equal(Imaging.ImageFormat.Jpeg.Guid, img.RawFormat.Guid)
            Assert.Equal(f.Size, img.Size)
        End Using
    End Sub

    <Fact>
    Public Sub ConvertLegacyFileTakesItsSpurPair()
        Dim strFile = Path.Combine(strDir, "Legacy.gtx")
        Dim objOld As Spur = DefaultGTX.objSpurGear1
        ' Another product is refused and the open ends (else no screen is updated again); a
        ' one-line file holds no product and changes nothing.
        File.WriteAllLines(strFile, {"GearTrax", "Version = 7", "ProductType = Bevel", ""})
        Assert.Equal({"Open GearTrax File", "Only spur gear files can be converted."}, Answering(Sub() f.mnuFileConvertLegacyGearTrax.PerformClick(), strFile))
        Assert.False(DefaultGTX.blnOpeningFile)
        File.WriteAllLines(strFile, {"GearTrax"})
        Assert.Equal({"Open GearTrax File"}, Answering(Sub() f.mnuFileConvertLegacyGearTrax.PerformClick(), strFile))
        Assert.Same(objOld, DefaultGTX.objSpurGear1)
        File.WriteAllLines(strFile, {"GearTrax", "Version = 7", "ProductType = Spur/Helical",
            "Number of Teeth - Pinion = 21", "Number of Teeth - Gear = 44", "Diametral Pitch = 12", ""})
        Assert.Equal({"Open GearTrax File"}, Answering(Sub() f.mnuFileConvertLegacyGearTrax.PerformClick(), strFile))
        Assert.Equal(21, DefaultGTX.objSpurGear1.intNumberOfTeeth)
        Assert.Equal(44, DefaultGTX.objSpurGear2.intNumberOfTeeth)
        Assert.Equal(12.0, DefaultGTX.objSpurGear2.dblDiametralPitch)
        Assert.Same(DefaultGTX.objSpurGear1, DefaultGTX.objAPSpurGear1.objComponent)
        Assert.Same(DefaultGTX.objSpurGear2, DefaultGTX.objAPSpurGear2.objComponent)
        ' The spur screen's controls edit the new pair.
        Assert.DoesNotContain(colControlsSpur.Cast(Of Object).OfType(Of BasicInherit), Function(c) c.Components.Cast(Of Object).Contains(objOld))
    End Sub

    <Fact>
    Public Sub SizingWindowExportsAndCopies()
        Default1.objAssemblyGearTeq.strFullAssyName = Path.Combine(strDir, "Sized.gtx")
        Dim sz As frmSizing = GearTrax.My.MyProject.Forms.frmSizing
        sz.Show()
        Application.DoEvents()
        sz.mnuToolsDataTextFile.PerformClick()
        sz.mnuToolsDataCSV.PerformClick()
        Excel.Application.OutputFolder = strDir
        Assert.Equal({"Would you like to create a new Excel Workbook?" & vbCr & "Or select No to add a sheet to the existing workbook."},
                     Answering(Sub() sz.mnuToolsDataExcellFile.PerformClick(), DialogResult.Yes))
        Assert.Equal({"The image was saved to the clipboard."}, Answering(Sub() sz.btnClipboard.PerformClick()))
        sz.Close()

        Assert.Contains("BENDING STRENGTH AND PITTING RESISTANCE", File.ReadAllText(Path.Combine(strDir, "Sized.txt")))
        Assert.StartsWith("BENDING STRENGTH", File.ReadAllText(Path.Combine(strDir, "Sized.csv")))
        Assert.Contains("Torque", File.ReadAllText(Path.Combine(strDir, "Book1-Sheet1.csv")))
    End Sub

    <Fact>
    Public Sub HelpRegistrationAboutAndUpdate()
        Dim strAbout As String = ""
        Assert.Equal({"About GearTrax"}, Answering(Sub() f.AboutGearTraxToolStripMenuItem.PerformClick(),
            New Action(Of Form)(Sub(dlg) strAbout = CType(dlg, frmAbout).lblAbout.Text)))
        Assert.Equal("GearTrax" & vbCrLf & "Version " & GetType(Form1).Assembly.GetName.Version.ToString, strAbout)

        Assert.Equal({"GearTrax - Registration"}, Answering(Sub() f.RegistrationToolStripMenuItem.PerformClick()))
        Assert.False(GearTrax.My.MyProject.Forms.frmRegistration.OK_to_Run)

        ' The update check reads the UpdateCheckPath setting; under the test host nothing answers.
        Dim shown = Answering(Sub() f.mnuHelpCheckForUpdate.PerformClick())
        Assert.Single(shown)
        Assert.StartsWith("The update information could not be read from", shown(0))
    End Sub

    <Fact>
    Public Sub HelpFilesMissingAreReported()
        Assert.EndsWith("GearTraxHelp.chm could not be located.", Answering(Sub() f.mnuHelpHelp.PerformClick()).Single)
        Assert.EndsWith("GearTraxManual.pdf could not be located.", Answering(Sub() f.mnuHelpGearTraxManual.PerformClick()).Single)
        Assert.EndsWith("LicenseGTX.txt license file could not be located.", Answering(Sub() f.mnuHelpLicense.PerformClick()).Single)
    End Sub

    <Fact>
    Public Sub ReverseAnimationAndGeneralOptionsAndExit()
        f.mnuToolsReverseAnimationDirection.Checked = False
        f.mnuToolsReverseAnimationDirection.PerformClick()
        Assert.True(f.mnuToolsReverseAnimationDirection.Checked)
        f.mnuToolsReverseAnimationDirection.PerformClick()
        Assert.False(f.mnuToolsReverseAnimationDirection.Checked)

        f.mnuToolsGeneralOptions.PerformClick()
        Assert.Equal(9, DefaultGTX.tabGearTraxSelectedIndex)
        Assert.Same(colControlsOptions, f.colActive)
        DefaultGTX.tabGearTraxSelectedIndex = 0
        f.colActive = colControlsSpur

        ' Exit closes the main window; the test keeps it open by cancelling the close.
        Dim blnClosing As Boolean = False
        Dim h As FormClosingEventHandler = Sub(s, e)
                                               blnClosing = True
                                               e.Cancel = True
                                           End Sub
        AddHandler f.FormClosing, h
        f.ExitToolStripMenuItem.PerformClick()
        RemoveHandler f.FormClosing, h
        Assert.True(blnClosing)
        Assert.True(f.Visible)
    End Sub
End Class
