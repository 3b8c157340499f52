Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms

''' <summary>
''' CAD creation of each family. From the CAD panel the Create button stops at the licence check
''' (the licence stand-in always refuses); behind the check, each family's part is built by
''' CreatePartInCad on the CAD stand-in as CreateActiveComponent calls it (kind 0, worm wheel 1 and
''' worm 2, ACME nut 10 and screw 11, cycloidal lobes 12, pins 13, internal 14, external 15). The
''' stand-in saves a document as a text listing; only unit-free values are checked here.
''' </summary>
Public Class CadFamiliesTests
    Implements IDisposable

    Private ReadOnly f As Form1
    Private ReadOnly m_strDir As String = Path.Combine(Path.GetTempPath(), "cadf_" & Guid.NewGuid.ToString("N")) & Path.DirectorySeparatorChar
    ''' <summary>The tooth counts the tests set, put back when each test ends (the program's globals are shared).</summary>
    Private ReadOnly m_arrTeeth() As Object

    Public Sub New()
        f = StartedForm1()
        Directory.CreateDirectory(m_strDir)
        m_arrTeeth = {objBevel01.intNumberOfTeeth, objBevel02.intNumberOfTeeth, objSprocket01.intNumberofTeeth, objGearBelt01.intNumberOfTeeth,
            objWorm01.intNumberOfTeeth, objSplineEXT.intNumberOfTeeth, objSplineINT.intNumberOfTeeth, objCycloidalSet.intLobes}
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        objBevel01.intNumberOfTeeth = m_arrTeeth(0) : objBevel02.intNumberOfTeeth = m_arrTeeth(1)
        objSprocket01.intNumberofTeeth = m_arrTeeth(2) : objGearBelt01.intNumberOfTeeth = m_arrTeeth(3)
        objWorm01.intNumberOfTeeth = m_arrTeeth(4) : objSplineEXT.intNumberOfTeeth = m_arrTeeth(5)
        objSplineINT.intNumberOfTeeth = m_arrTeeth(6) : objCycloidalSet.intLobes = m_arrTeeth(7)
        RecalculateALL()
        Directory.Delete(m_strDir, True)
    End Sub

    Private Shared Sub Raise(target As Control, strOn As String, e As EventArgs)
        GetType(Control).GetMethod(strOn, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(target, {e})
    End Sub

    Private Sub ClickOn(c As BasicInherit)
        Dim e As New MouseEventArgs(MouseButtons.Left, 1, c.Left + c.Width \ 2, c.Top + c.Height \ 2, 0)
        Raise(f.PIX, "OnMouseDown", e)
        Raise(f.PIX, "OnMouseUp", e)
    End Sub

    Private Sub Pick(c As ComboBoxKC, strItem As String)
        ClickOn(c)
        f.List1.SelectedIndex = f.List1.Items.Cast(Of Object).ToList.FindIndex(Function(o) o.ToString = strItem)
    End Sub

    Private Shared Function Find(Of T As BasicInherit)(col As Collection, strName As String) As T
        For Each c As Object In col
            If TypeOf c Is T AndAlso CType(c, BasicInherit).UniqueName = strName Then Return CType(c, T)
        Next
        Return Nothing
    End Function

    ''' <summary>Builds one part of objC as CreateActiveComponent does and returns the saved listing.</summary>
    Private Function Build(objC As Object, ap As AssyPosition, intKind As Short) As String
        Dim strFile As String = m_strDir & objC.strName & intKind & strPartExtension
        Assert.True(CreatePartInCad(objC, ap, strFile, intKind))
        Return File.ReadAllText(strFile)
    End Function

    <Fact>
    Public Sub CreateFromTheSpurCADPanelStopsAtTheLicenceCheck()
        Pick(cboGearTraxTabs, "Spur_Helical")
        objOptions.Tooth_Creation = Options.enmToothCreation.With_Splines
        Dim btnPanel = Find(Of SideButtonKC)(f.colActive, "SpurCAD")
        ClickOn(btnPanel)
        Dim btnCreate = Find(Of ButtonImgKC)(colExpandedCollection, "btnSpurCreateInCAD")
        Dim intDocs As Integer = SldWorks.SldWorks.Documents.Count
        Try
            ' Parts and assembly (CreateAll), one part (CreateActiveComponent) and the tooth
            ' entities (CreateToothOnly): each refuses with the program's message, makes no
            ' document, turns the CAD functions off and leaves both windows usable.
            For Each strChoice In {"Both_models_and_assembly", "Pinion_only", "Pinion_Tooth_Entities"}
                Pick(cboSpurCreate, strChoice)
                Assert.Equal(strChoice, cboSpurCreate.Text)
                Dim shown = Answering(Sub() ClickOn(btnCreate), DialogResult.OK)
                Assert.Equal({"CAD functions are disabled for this type of registration."}, shown)
                Assert.Equal(intDocs, SldWorks.SldWorks.Documents.Count)
                Assert.True(blnCAD_Functions_Disabled)
                Assert.True(f.Enabled)
                Assert.True(GearTrax.My.MyProject.Forms.frmGearTrax.Enabled)
                Assert.True(btnCreate.Enabled)
            Next
        Finally
            blnCAD_Functions_Disabled = False
            Pick(cboSpurCreate, "Both_models_and_assembly")
            ClickOn(btnPanel)
        End Try
    End Sub

    <Fact>
    Public Sub BevelPartIsBlendCutAndPatterned()
        objBevel01.intNumberOfTeeth = 20 : objBevel02.intNumberOfTeeth = 40
        Dim strList = Build(objBevel01, objAPBevel01, 0)
        ' Pitch angle atan(20 / 40) = 26.5651°; the tooth space is blended through 7 sections and
        ' patterned 20 times, 2π / 20 = 0.314159265 rad apart.
        Assert.Contains("Pitch Angle = 26.5651°", strList)
        Assert.Contains("BlendCut ""ToothCutBevel01"" profiles=ToothSection1Bevel01,", strList)
        Assert.Contains("CirPattern ""PatternBevel01"" seeds=ToothCutBevel01 axis=Axis1 instances=20 D1=0.314159265", strList)
    End Sub

    <Fact>
    Public Sub SprocketPartIsPatterned()
        objSprocket01.intNumberofTeeth = 20
        Dim strList = Build(objSprocket01, objAPSprocket01, 0)
        ' 20 teeth: 2π / 20 = 0.314159265 rad.
        Assert.Contains("CirPattern ""PatternSprocket01"" seeds=ToothExtrudeCutSprocket01 axis=Axis1 instances=20 geometry-pattern D1=0.314159265", strList)
    End Sub

    <Fact>
    Public Sub GearBeltPulleyPartIsPatterned()
        objGearBelt01.intNumberOfTeeth = 30
        Dim strList = Build(objGearBelt01, objAPGearBelt01, 0)
        ' 30 teeth: 2π / 30 = 0.20943951 rad.
        Assert.Contains("CirPattern ""PatternGearBelt01"" seeds=ToothExtrudeCutGearBelt01 axis=Axis1 instances=30 geometry-pattern D1=0.20943951", strList)
    End Sub

    <Fact>
    Public Sub HtdMultiArcToothSketchHoldsTheR1Diameter()
        Dim enmPitch = objGearBelt01.Belt_Pitch
        objGearBelt01.Belt_Pitch = BeltPitch.HTD_8mm : objGearBelt01.intNumberOfTeeth = 30
        Try
            ' HTD 8 mm from 22 teeth up: the multi-arc tooth space, whose R1 arc has a diameter
            ' besides its R1X and R1Y position dimensions.
            Dim strList = Build(objGearBelt01, objAPGearBelt01, 0)
            Assert.Contains("dimension GearBeltToothR1@", strList)
            Assert.Contains("dimension R1X@", strList)
        Finally
            objGearBelt01.Belt_Pitch = enmPitch
        End Try
    End Sub

    <Fact>
    Public Sub VBeltPulleyPartIsRevolved()
        Dim strList = Build(objPulley01, objAPPulley01, 0)
        ' The grooved section is revolved a full turn, 2π rad.
        Assert.Contains("Revolution ""Pulley01"" sketch=SketchRevolvePulley01 axis=Line1 D1=6.283185307", strList)
    End Sub

    <Fact>
    Public Sub WormWheelAndWormPartsAreCut()
        objWorm01.intNumberOfTeeth = 40
        Dim strWheel = Build(objWorm01, objAPWorm01, 1)
        ' The wheel's tooth space is blended through its sections and patterned 40 times,
        ' 2π / 40 = 0.157079633 rad apart.
        Assert.Contains("BlendCut ""ToothCutWorm01"" profiles=ToothSection1Worm01,", strWheel)
        Assert.Contains("CirPattern ""PatternWorm01"" seeds=ToothCutWorm01 axis=Axis1 instances=40 D1=0.157079633", strWheel)
        ' The worm's thread is swept along its helix.
        Dim strWorm = Build(objWorm01, objAPWorm01, 2)
        Assert.Contains("CutSweep ""ThreadCutWorm01"" profile=ThreadSketchWorm01 path=WormHelixWorm01", strWorm)
    End Sub

    <Fact>
    Public Sub AcmeNutAndScrewAreThreaded()
        ' Default set: pitch 0.2 in, screw 6 in, nut 1.5 in long: 6 / 0.2 = 30 and 1.5 / 0.2 = 7.5 turns.
        Dim objACME As New ACMEScrewThreadSet("ACME01")
        Dim ap As New AssyPosition("apACME01")
        Assert.Contains("Revolutions=7.5 ", Build(objACME, ap, 10))
        Dim strScrew = Build(objACME, ap, 11)
        Assert.Contains("Revolutions=30 ", strScrew)
        Assert.Contains("CutSweep ""ThreadCutACME01_screw"" profile=ThreadSketchACME01_screw path=HelixACME01_screw", strScrew)
    End Sub

    <Fact>
    Public Sub SplinePartsArePatterned()
        objSplineEXT.intNumberOfTeeth = 24 : objSplineINT.intNumberOfTeeth = 24
        ' 24 teeth: 2π / 24 = 0.261799388 rad.
        Assert.Contains("CirPattern ""PatternSplineEXT"" seeds=ToothExtrudeCutSplineEXT axis=Axis1 instances=24 D1=0.261799388", Build(objSplineEXT, objAPSplineEXT, 0))
        Assert.Contains("CirPattern ""PatternSplineINT"" seeds=ToothExtrudeCutSplineINT axis=Axis1 instances=24 D1=0.261799388", Build(objSplineINT, objAPSplineINT, 0))
    End Sub

    <Fact>
    Public Sub CycloidalPartsAreBuilt()
        objCycloidalSet.intLobes = 12
        Assert.Contains("Cut ""BoreCutLobes"" sketch=BoreSketchLobes", Build(objCycloidalSet, objAPCycloidal, 12))
        ' 12 lobes run on 13 pins: the one pin is patterned 13 times, 2π / 13 = 0.483321947 rad apart.
        Assert.Contains("CirPattern ""PatternCycloidal01Pins"" seeds=Cycloidal01Pins axis=Axis1 instances=13 D1=0.483321947", Build(objCycloidalSet, objAPCycloidal, 13))
        Assert.Contains("Extrusion ""Cycloidal01INT""", Build(objCycloidalSet, objAPCycloidal, 14))
        Assert.Contains("Extrusion ""Cycloidal01EXT""", Build(objCycloidalSet, objAPCycloidal, 15))
    End Sub

    <Fact>
    Public Sub EllipticalPartIsCutAndMirrored()
        Dim strList = Build(objEllipticalGear, objAPElliptical1, 0)
        ' The teeth of one quarter are cut, then mirrored about the Top and the Right planes.
        Assert.Contains("Cut ""TeethCutExtrude"" sketch=TeethCutSketch", strList)
        Assert.Contains("MirrorPattern ""Mirror2"" seeds=Mirror1 plane=Right Plane", strList)
        ' Addendum coefficient 1.25: the outside curve, the base sketch's spline, starts on the major
        ' outside radius 2 + 1.25 / 9.51091 = 2.13143 in = 0.054138 m.
        objEllipticalGear.Major_Radius = "2"
        objEllipticalGear.Minor_Radius = "1"
        objEllipticalGear.Coefficient_Addendum = "1.25"
        Try
            strList = Build(objEllipticalGear, objAPElliptical1, 0)
        Finally
            objEllipticalGear.Coefficient_Addendum = "1"
        End Try
        Assert.Contains("Major Outside Radius = 2.1314 in", strList)
        Assert.Contains("Spline1 Spline points=181 (0.054138", strList)
    End Sub

    <Fact>
    Public Sub AnnotationTableHoldsEveryTickedItemWithItsValue()
        DefaultSpurPair()
        Pick(cboGearTraxTabs, "Spur_Helical")
        Dim objPart = StartNewPart(GetCAD(), "in")
        Dim btnPanel = Find(Of SideButtonKC)(f.colActive, "SpurCAD")
        ClickOn(btnPanel)
        Try
            ' The Annotate tab is the second of the panel's two tabs; Insert as Table puts the gear's
            ' (SpurGear2's) ticked items in the open part: all 19 but the 2 helix ones.
            Dim e As New MouseEventArgs(MouseButtons.Left, 1, mySpurTabCAD.Left - 32 + mySpurTabCAD.Width * 3 \ 4, mySpurTabCAD.Top + 5, 0)
            Raise(f.PIX, "OnMouseDown", e)
            Raise(f.PIX, "OnMouseUp", e)
            ClickOn(Find(Of ButtonTxtKC)(colExpandedCollection, "btnSpurInsertasTable"))
        Finally
            ClickOn(btnPanel)
        End Try
        SaveCadPart(objPart, m_strDir & "Annotated")
        Dim lstLines = File.ReadAllLines(m_strDir & "Annotated" & strPartExtension)
        Assert.Contains("  Table ""Table1"" rows=17", lstLines)
        ' 28 teeth, 10 diametral pitch, 28 / 10 = 2.8 in pitch diameter, the pinion's 18 teeth and
        ' (18 + 28) / 20 = 2.3 in apart.
        For Each strRow In {"Number of Teeth | 28", "Diametral Pitch | 10.0000", "Pitch Diameter | 2.8000 in", "Mating Gear Teeth | 18", "Center Distance | 2.3000 in"}
            Assert.Contains("    | " & strRow, lstLines)
        Next
    End Sub

    <Fact>
    Public Sub BevelAnnotationTableLeavesOutTheItemsUntickedInTheGrid()
        Pick(cboGearTraxTabs, "Bevel_Gears")
        Dim objPart = StartNewPart(GetCAD(), "in")
        Dim btnPanel = Find(Of SideButtonKC)(f.colActive, "BevelCAD")
        ClickOn(btnPanel)
        Dim e As New MouseEventArgs(MouseButtons.Left, 1, myBevelTabCAD.Left - 32 + myBevelTabCAD.Width * 3 \ 4, myBevelTabCAD.Top + 5, 0)
        Raise(f.PIX, "OnMouseDown", e)
        Raise(f.PIX, "OnMouseUp", e)
        Dim prop = System.ComponentModel.TypeDescriptor.GetProperties(f.grdData.SelectedObject)("Pitch_Diameter")
        Try
            ' Pitch Diameter unticked in the annotation grid, then Insert as Table.
            prop.SetValue(f.grdData.SelectedObject, False)
            ClickOn(Find(Of ButtonTxtKC)(colExpandedCollection, "btnBevelInsertasTable"))
        Finally
            prop.SetValue(f.grdData.SelectedObject, True)
            ClickOn(btnPanel)
        End Try
        SaveCadPart(objPart, m_strDir & "Annotated")
        Dim lstLines = File.ReadAllLines(m_strDir & "Annotated" & strPartExtension)
        Assert.Contains(lstLines, Function(l) l.StartsWith("    | Pitch Angle | "))
        Assert.DoesNotContain(lstLines, Function(l) l.StartsWith("    | Pitch Diameter | "))
    End Sub

    <Fact>
    Public Sub SprocketAndSplineToothEntitiesAreDrawnInTheOpenSketch()
        ' Create > Sprocket tooth entities and External/Internal tooth entities, behind the licence
        ' check: each draws its own tooth sketch into the sketch open in the part.
        objSprocket01.intNumberofTeeth = 27
        For Each ap In {objAPSprocket01, objAPSplineEXT, objAPSplineINT}
            Pick(cboGearTraxTabs, If(ap Is objAPSprocket01, "Sprockets", "Splines"))
            Dim objPart = StartNewPart(GetCAD(), "in")
            InsertNewSketch(objPart, PartFeaturesALL.PlanesCI.Front, Nothing)
            Assert.Equal(0S, DrawToothEntities(ap, 0, "", False, True))
            SaveCadPart(objPart, m_strDir & ap.objComponent.strName)
            Dim strList As String = File.ReadAllText(m_strDir & ap.objComponent.strName & strPartExtension)
            Assert.Matches("Sketch ""Sketch1"" plane=Front Plane segments=[1-9]", strList)
            Assert.Contains("Number of Teeth = " & ap.objComponent.intNumberOfTeeth, strList)
        Next
    End Sub
End Class
