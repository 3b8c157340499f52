Imports System.IO
Imports System.Windows.Forms
Imports System.Text.RegularExpressions

''' <summary>
''' CAD creation on the CAD system's stand-in, behind the licence check: the calls the gate's
''' callers (CreateActiveComponent, CreateAll) make once it has passed, on the default spur pair
''' (18 and 28 teeth, 10 diametral pitch, 20°, face 1 in, bore 0.5 in). The stand-in saves a
''' document as a text listing, lengths in metres.
''' </summary>
Public Class CadTests

    Private ReadOnly m_strDir As String = Path.Combine(Path.GetTempPath(), "cad_" & Guid.NewGuid.ToString("N")) & Path.DirectorySeparatorChar

    Public Sub New()
        ' The program builds its screen controls (av) at start, before any creation; the centre
        ' distance lock the part properties read is one of them.
        DefaultSpurPair()
        Directory.CreateDirectory(m_strDir)
    End Sub

    <Fact>
    Public Sub SpurGearPartIsBuiltAndSaved()
        Dim strFile As String = m_strDir & "SpurGear1" & strPartExtension
        Assert.True(CreatePartInCad(objSpurGear1, objAPSpurGear1, strFile, 0))
        Dim strList As String = File.ReadAllText(strFile)
        ' The tooth space sketch is cut through the blank and patterned 18 times, 360° / 18 = 20°
        ' = 0.34906585 rad apart.
        Assert.Contains("Sketch ""SketchToothSpurGear1"" plane=Front Plane", strList)
        Assert.Contains("Cut ""ToothExtrudeCutSpurGear1"" sketch=SketchToothSpurGear1", strList)
        Assert.Contains("CirPattern ""PatternSpurGear1"" seeds=ToothExtrudeCutSpurGear1 axis=Axis1 instances=18 D1=0.34906585", strList)
        ' Outside diameter (N + 2) / P = 20 / 10 = 2.0 in = 0.0508 m; root diameter
        ' (N - 2 × 1.25) / P = 15.5 / 10 = 1.55 in = 0.03937 m.
        Assert.Contains("MajorDiameter@AuxiliarySketchSpurGear1 Diameter [Circle3] = 0.0508", strList)
        Assert.Contains("MinorDiameter@AuxiliarySketchSpurGear1 Diameter [Circle4] = 0.03937", strList)
        Assert.Contains("OutsideRadius@SketchRevolveSpurGear1 Vertical [Line3, Point1@Origin] = 0.0254", strList)
        ' The tooth space reaches down to the root circle: its spline's innermost point lies on
        ' radius 0.775 in = 0.019685 m.
        Dim strSpline As String = Regex.Match(strList, "Spline1 Spline points=\d+ (.*)").Groups(1).Value
        Dim dblMin As Double = Regex.Matches(strSpline, "\(([-\d.E]+), ([-\d.E]+), ").Cast(Of Match) _
            .Min(Function(m) Math.Sqrt(Val(m.Groups(1).Value) ^ 2 + Val(m.Groups(2).Value) ^ 2))
        Assert.Equal(0.019685, dblMin, 5)
        ' The gear data go with it as custom properties.
        Assert.Contains("Number of Teeth = 18", strList)
        Assert.Contains("InternalID = " & objSpurGear1.strInternalID, strList)
    End Sub

    <Fact>
    Public Sub SpurPairIsPlacedAndMatedAsCreateAllDoes()
        For Each ap In {objAPSpurGear1, objAPSpurGear2}
            Assert.True(CreatePartInCad(ap.objComponent, ap, m_strDir & ap.objComponent.strName & strPartExtension, 0))
        Next
        Dim objCad = GetCAD()
        Dim objAssy = StartNewAssembly(objCad, "in")
        SaveCadAssembly(objAssy, m_strDir & "Pair")
        Dim dblScale As Double = GetCadScaling(objSpurGear1)
        For Each ap In {objAPSpurGear1, objAPSpurGear2}
            Assert.NotNull(AddComponentToAssembly(objCad, objAssy, m_strDir & ap.objComponent.strName & strPartExtension, ap.objComponent.strName,
                ap.dblX * dblScale, ap.dblY * dblScale, ap.dblZ * dblScale, ap.sngMateCompensateAngle, "Z"))
        Next
        AddCadGearFixedMates(objAssy, "SpurGear1", "-1@Pair")
        AddCadGearMates(objAssy, 28, 18, objAPSpurGear2.dblX * dblScale, 0, 0, objAPSpurGear2.sngMateCompensateAngle, "SpurGear2", 1, "SpurGear1", 1, "", "Pair")
        Assert.True(SaveCadAssembly(objAssy, m_strDir & "Pair"))
        Dim strList As String = File.ReadAllText(m_strDir & "Pair" & strAssemblyExtension)
        ' Centre distance (18 + 28) / (2 × 10) = 2.3 in = 0.05842 m along X; the gear is turned
        ' half its tooth pitch, π / 28 = 0.1121997 rad (cos 0.993712, sin 0.111964), to mesh.
        Assert.Contains("SpurGear2-1 file=" & m_strDir & "SpurGear2" & strPartExtension & " config=SpurGear2 floating transform=(0.993712211, -0.11196447, 0, 0.11196447, 0.993712211, 0, 0, 0, 1, 0.05842, 0, 0, 1", strList)
        ' The pinion is fixed on the origin by its three planes; the pair turns in the ratio of the teeth.
        Assert.Contains("COINCIDENT [Right Plane@SpurGear1-1 | Right Plane] align=ALIGNED", strList)
        Assert.Contains("GEAR [Axis1@SpurGear2-1 | Axis1@SpurGear1-1] align=ALIGNED ratio=28:18", strList)
        Assert.Contains("COINCIDENT [Front Plane@SpurGear2-1 | Front Plane@SpurGear1-1] align=ALIGNED", strList)
    End Sub

    <Fact>
    Public Sub OpenByCadPartFindsTheComponentOfTheSavedAssembly()
        ' A part saved from a saved assembly names its .gtx file; with that assembly open, File >
        ' Open by CAD part links the active part to the component it was made from.
        Dim strOld As String = objSpurAssy.strFullAssyName
        objSpurAssy.strFullAssyName = m_strDir & "Pair.gtx"
        Try
            Assert.True(CreatePartInCad(objSpurGear2, objAPSpurGear2, m_strDir & "SpurGear2" & strPartExtension, 0))
            Assert.Contains("GearTrax File = " & m_strDir & "Pair.gtx", File.ReadAllText(m_strDir & "SpurGear2" & strPartExtension))
            Assert.Equal(objSpurGear2.strInternalID, LinkGTX())
        Finally
            objSpurAssy.strFullAssyName = strOld
        End Try
    End Sub

    <Fact>
    Public Sub EditModelShowsThePartsGearAndUpdateAllWritesItBack()
        ' A legacy part keeps its data as file properties: a 19-tooth pinion, 20 diametral pitch, 25°.
        Dim objCad = GetCAD()
        Dim objLegacy = StartNewPart(objCad, "in")
        objLegacy.CustomInfo("Pinion Number of Teeth") = "19"
        objLegacy.CustomInfo("Diametral Pitch") = "20"
        objLegacy.CustomInfo("Pressure Angle") = "25"
        ' A part the program built (18 teeth, 10 diametral pitch) keeps them in its configuration.
        Assert.True(CreatePartInCad(objSpurGear1, objAPSpurGear1, m_strDir & "SpurGear1" & strPartExtension, 0))
        Dim frm = GearTrax.My.MyProject.Forms.frmCadEditModelsGTX
        Answering(Sub() frm.ShowDialog(), CType(
            Sub(w As Form)
                Assert.Equal({"18", "10.0000"}, {frm.txtSpurNumberofTeeth.Text, frm.txtSpurDPn.Text})
                objCad.ActivateDoc2(objLegacy.GetTitle(), True, 0)
                frm.btnSpurLink.PerformClick()
                Assert.Equal({"19", "20.0000"}, {frm.txtSpurNumberofTeeth.Text, frm.txtSpurDPn.Text})
                frm.cboSpurHandofHelixRevised.SelectedItem = "Left_Hand"
                frm.btnUpdateAll.PerformClick()
                frm.btnClose.PerformClick()
            End Sub, Action(Of Form)))
        ' Closed, the program's own assembly is the current one again.
        Assert.False(frm.Visible)
        Assert.Same(objSpurAssy, objAssemblyGearTeq)
        ' The gear read, 25° kept, goes back with its module 25.4 / 20 = 1.27 and the hand picked from the list.
        Assert.Equal({"25", "1.27", "Left Hand"}, {objLegacy.CustomInfo("Pressure Angle"), objLegacy.CustomInfo("Modular Pitch"), objLegacy.CustomInfo("Hand of Helix")})
    End Sub

    <Fact>
    Public Sub EditModelUpdateAllWritesTheRevisedTeethIntoASpurPartAndKeepsTheRest()
        ' A left-handed helical pinion made by the program: 27 teeth, normal diametral pitch 6, 18°, face 1.25 in.
        objSpurGear1.Number_of_teeth = 27 : objSpurGear1.Pitch_Diametral_Normal = "6" : objSpurGear1.Helix_Angle = "18"
        objSpurGear1.Helix_Direction = HelixDirection.Left_Hand : objSpurGear1.Face_Width = "1.25"
        Assert.True(CreatePartInCad(objSpurGear1, objAPSpurGear1, m_strDir & "SpurGear1" & strPartExtension, 0))
        objSpurGear1.Helix_Direction = HelixDirection.Right_Hand : objSpurGear1.Face_Width = "1"
        Dim objPart = GetCAD().IActiveDoc2
        Dim frm = GearTrax.My.MyProject.Forms.frmCadEditModelsGTX
        Dim arrLinked() As String = Nothing
        Answering(Sub() frm.ShowDialog(), CType(
            Sub(w As Form)
                arrLinked = {frm.txtSpurHandofHelix.Text, frm.txtSpurFaceWidth.Text, frm.txtSpurDPn.Text}
                frm.nudSpurNumberofTeethRevised.Text = "31"
                frm.btnUpdateAll.PerformClick()
                frm.btnClose.PerformClick()
            End Sub, Action(Of Form)))
        Assert.Equal({"Left_Hand", "1.2500 in", "6.0000"}, arrLinked)
        ' One set of values, in the configuration, as the part was made.
        Dim objProps = objPart.ConfigurationManager.ActiveConfiguration.CustomPropertyManager
        Assert.Equal({"31", "Left_Hand", "1.2500 in", "6.0000", ""}, {objProps.Get("Number of Teeth"), objProps.Get("Helix Direction"),
            objProps.Get("Face Width"), objProps.Get("Normal Diametral Pitch"), objPart.CustomInfo("Pinion Number of Teeth")})
    End Sub

    <Fact>
    Public Sub EditModelLinkShowsABevelPartInItsTabAndUpdateAllKeepsThePairAndTheName()
        ' A bevel pair made by the program: 19 on 37 teeth, diametral pitch 5, 25°.
        Dim arrOld() As Short = {objBevel01.intNumberOfTeeth, objBevel02.intNumberOfTeeth}
        objBevel01.intNumberOfTeeth = 19 : objBevel02.intNumberOfTeeth = 37 : objBevel01.Diametral_Pitch = "5" : objBevel01.Pressure_Angle = "25"
        Assert.True(CreatePartInCad(objBevel01, objAPBevel01, m_strDir & "Bevel01" & strPartExtension, 0))
        objBevel01.intNumberOfTeeth = arrOld(0) : objBevel02.intNumberOfTeeth = arrOld(1) : objBevel01.Diametral_Pitch = "10" : objBevel01.Pressure_Angle = "20"
        Dim objPart = GetCAD().IActiveDoc2
        Dim objProps = objPart.ConfigurationManager.ActiveConfiguration.CustomPropertyManager
        Dim arrKept() As String = {objProps.Get("Name"), objProps.Get("InternalID")}
        ' Edit model opens on a plain part; Link then takes the bevel part.
        StartNewPart(GetCAD(), "in")
        Dim frm = GearTrax.My.MyProject.Forms.frmCadEditModelsGTX
        Dim arrLinked() As String = Nothing
        Answering(Sub() frm.ShowDialog(), DialogResult.OK, CType(
            Sub(w As Form)
                GetCAD().ActivateDoc2(objPart.GetTitle(), True, 0)
                frm.btnSpurLink.PerformClick()
                arrLinked = {frm.tabEdit.SelectedIndex.ToString, frm.txtBevelTeethMe.Text, frm.txtBevelTeethMate.Text, frm.txtBevelDiametralPitch.Text, frm.txtBevelPressureAngle.Text}
                frm.txtBevelDiametralPitchRevised.Text = "4"
                frm.btnUpdateAll.PerformClick()
                frm.btnClose.PerformClick()
            End Sub, Action(Of Form)))
        Assert.Equal({"1", "19", "37", "5.0000", "25.0000°"}, arrLinked)
        Assert.Equal({"19", "37", "4.0000", "25.0000°", arrKept(0), arrKept(1)}, {objProps.Get("Number of Teeth"), objProps.Get("mgNumber of Teeth"),
            objProps.Get("Diametral Pitch"), objProps.Get("Pressure Angle"), objProps.Get("Name"), objProps.Get("InternalID")})
    End Sub

    <Fact>
    Public Sub EditModelUpdateAllKeepsWhatTheSpurPartHeldAndShowsItsNewValues()
        ' A pinion made by the program: 29 teeth, normal diametral pitch 8, helix 15° left, face 1.5 in,
        ' backlash 0.004 in, AGMA Q8, bronze, tip radius 0.01 in, topping 0.005 in; its mate 47 teeth, face 1 in.
        With objSpurGear1
            .Number_of_teeth = 29 : .Helix_Angle = "15" : .Pitch_Diametral_Normal = "8" : .Helix_Direction = HelixDirection.Left_Hand : .Face_Width = "1.5"
            .Backlash = "0.004" : .AGMA_Class = Spur.AGMA.AGMA_Q8 : .Material = enmMaterial.Bronze_Ampco18 : .Tooth_Tip_Radius = "0.01" : .Topping_Adjustment = "0.005"
        End With
        objSpurGear2.Number_of_teeth = 47
        Assert.True(CreatePartInCad(objSpurGear1, objAPSpurGear1, m_strDir & "SpurGear1" & strPartExtension, 0))
        With objSpurGear1
            .Helix_Direction = HelixDirection.Right_Hand : .Face_Width = "1" : .AGMA_Class = Spur.AGMA.none : .Material = 0 : .Tooth_Tip_Radius = "0" : .Topping_Adjustment = "0"
        End With
        ' The program's gear is then set to 53 teeth, face 1.25 in.
        objSpurGear2.Number_of_teeth = 53 : objSpurGear2.Face_Width = "1.25"
        Dim objProps = GetCAD().IActiveDoc2.ConfigurationManager.ActiveConfiguration.CustomPropertyManager
        Dim frm = GearTrax.My.MyProject.Forms.frmCadEditModelsGTX
        Dim arrShown As New List(Of String)
        Answering(Sub() frm.ShowDialog(), CType(
            Sub(w As Form)
                ' One click on the up arrow counts from the linked 29; three more give 33.
                frm.nudSpurNumberofTeethRevised.UpButton()
                arrShown.Add(frm.nudSpurNumberofTeethRevised.Text)
                For i = 1 To 3 : frm.nudSpurNumberofTeethRevised.UpButton() : Next
                frm.btnUpdateAll.PerformClick()
                arrShown.Add(frm.txtSpurNumberofTeeth.Text)
                ' A hand written and then put back reaches the part.
                frm.cboSpurHandofHelixRevised.SelectedItem = "Right_Hand"
                frm.btnUpdateAll.PerformClick()
                frm.cboSpurHandofHelixRevised.SelectedItem = "Left_Hand"
                frm.btnUpdateAll.PerformClick()
                frm.btnClose.PerformClick()
            End Sub, Action(Of Form)))
        objSpurGear2.Face_Width = "1"
        Assert.Equal({"30", "33"}, arrShown)
        ' Pitch diameter 33 / (8 cos 15°) = 4.2705 in; the rest as the part held it.
        Assert.Equal({"33", "4.2705 in", "Left_Hand", "AGMA_Q8", "Bronze_Ampco18", "0.0100 in", "0.0050 in", "47", "1.0000 in"},
            {"Number of Teeth", "Pitch Diameter", "Helix Direction", "AGMA Quality Class", "Material", "Tooth Tip Radius", "Topping Adjustment", "mgNumber of Teeth", "mgFace Width"}.Select(Function(k) objProps.Get(k)))
    End Sub

    <Fact>
    Public Sub EditModelBevelPairKeepsItsShaftAngleAndTheMatesValues()
        ' A 20 on 20 bevel pair at a 75° shaft angle, the pinion cast iron; its mate's web 0.25 in.
        objBevel01.intNumberOfTeeth = 20 : objBevel02.intNumberOfTeeth = 20
        objAPBevel02.dblSumofPitchAngles = 75 : objBevel01.Material = enmMaterial.Cast_Iron
        Assert.True(CreatePartInCad(objBevel01, objAPBevel01, m_strDir & "Bevel75" & strPartExtension, 0))
        objAPBevel02.dblSumofPitchAngles = 90 : objBevel01.Material = 0
        Dim objProps = GetCAD().IActiveDoc2.ConfigurationManager.ActiveConfiguration.CustomPropertyManager
        Dim strThickness As String = objProps.Get("Tooth Thickness")
        Dim arrKept() As String = {objProps.Get("Bevel Type"), objProps.Get("Hand of Spiral, Pinion")}
        Dim frm = GearTrax.My.MyProject.Forms.frmCadEditModelsGTX
        Dim strLinked As String = Nothing
        Answering(Sub() frm.ShowDialog(), CType(
            Sub(w As Form)
                strLinked = frm.txtBevelToothThickness.Text
                frm.nudBevelTeethMateRevised.UpButton()
                ' Typed numbers that are no value of the type and hand lists are left out.
                frm.cboBevelTypeRevised.Text = "1.5" : frm.cboBevelHandofSpiralRevised.Text = "9"
                frm.btnUpdateAll.PerformClick()
                frm.btnClose.PerformClick()
            End Sub, Action(Of Form)))
        Assert.Equal(strThickness, strLinked)
        Assert.Equal({"75.0000°", "21", "0.2500 in", "Cast_Iron"}.Concat(arrKept), {"Shaft Angle", "mgNumber of Teeth", "mgWeb Thickness", "Material", "Bevel Type", "Hand of Spiral, Pinion"}.Select(Function(k) objProps.Get(k)))
    End Sub

    <Fact>
    Public Sub EditModelSplineTabsLinkALegacySplineAndOfferTheDINGrades()
        ' A legacy external spline keeps its data as file properties: fillet root, 18 teeth, module
        ' 1.5875 (diametral pitch 16), 30°, length 1.25 in, fit class e.
        Dim objLegacy = StartNewPart(GetCAD(), "in")
        For Each kv In {"Type of Fit=1", "Number of Teeth=18", "Module=1.5875", "Pressure Angle=30", "External Spline Length=1.25", "Quality Class=5"}
            objLegacy.CustomInfo(kv.Split("="c)(0)) = kv.Split("="c)(1)
        Next
        ' An ANSI and a DIN 5480 external spline made by the program.
        Assert.True(CreatePartInCad(objSplineEXT, objAPSplineEXT, m_strDir & "SplineANSI" & strPartExtension, 0))
        Dim objANSI = GetCAD().IActiveDoc2
        objSplineEXT.Standard = SplineInherit.InternationalStandard.DIN_5480
        Assert.True(CreatePartInCad(objSplineEXT, objAPSplineEXT, m_strDir & "SplineEXT" & strPartExtension, 0))
        objSplineEXT.Standard = SplineInherit.InternationalStandard.ANSI_Diametral_B92_1_1996
        Dim objDIN = GetCAD().IActiveDoc2
        Dim frm = GearTrax.My.MyProject.Forms.frmCadEditModelsGTX
        Dim arrGrades() As Object = Nothing, arrLinked() As String = Nothing, arrKeys As New List(Of String)
        ' Links a part, then the legacy part, and keeps the legacy part's keys after Update All with nothing revised.
        Dim LinkAfter = Sub(objPart As Object)
                            For Each strTitle In {objPart.GetTitle(), objLegacy.GetTitle()}
                                GetCAD().ActivateDoc2(strTitle, True, 0)
                                Assert.Empty(Answering(Sub() frm.btnSpurLink.PerformClick()))
                            Next
                            frm.btnUpdateAll.PerformClick()
                            arrKeys.Add(String.Join(";", CType(objLegacy.GetCustomInfoNames2(""), Object()).Select(Function(k) k & "=" & objLegacy.CustomInfo(k))))
                        End Sub
        Answering(Sub() frm.ShowDialog(), CType(
            Sub(w As Form)
                arrGrades = frm.cboSplineEXTTolClassOrGradeRevised.Items.Cast(Of Object).ToArray
                frm.cboSplineEXTTolClassOrGradeRevised.SelectedItem = "7"
                frm.btnUpdateAll.PerformClick()
                LinkAfter(objDIN)
                LinkAfter(objANSI)
                LinkAfter(objDIN)
                arrLinked = {frm.tabEdit.SelectedIndex.ToString, frm.txtSplineEXTNumberofTeeth.Text, frm.txtSplineEXTDiametralPitch.Text, frm.txtSplineEXTLength.Text}
                frm.nudSplineEXTNumberofTeethRevised.UpButton()
                frm.btnUpdateAll.PerformClick()
                frm.btnClose.PerformClick()
            End Sub, Action(Of Form)))
        ' The main screen's DIN grades 4 to 12.
        Assert.Equal({"4", "5", "6", "7", "8", "9", "10", "11", "12"}, arrGrades)
        Assert.Equal("7", objDIN.ConfigurationManager.ActiveConfiguration.CustomPropertyManager.Get("Tolerance Grade"))
        Assert.Equal({"2", "18", "16.0000", "1.2500 in"}, arrLinked)
        Assert.Equal({arrKeys(0), arrKeys(0)}, arrKeys.Skip(1))
        ' 19 teeth at diametral pitch 16: pitch diameter 1.1875 in.
        Assert.Equal({"19", "1.2500 in", "1.1875 in", "1"}, {"Number of Teeth", "External Spline Length", "Pitch Diameter (Ref)", "Type of Fit"}.Select(Function(k) objLegacy.CustomInfo(k)))
    End Sub

    <Fact>
    Public Sub EditModelUpdateAllWritesTheRevisedTeethIntoASplinePartAndKeepsItsLength()
        ' An external spline made by the program: 22 teeth, diametral pitch 12, length 1.5 in.
        Dim arrOld() As String = {objSplineEXT.Number_of_teeth.ToString, objSplineEXT.Pitch_Diametral, objSplineEXT.Face_Width}
        objSplineEXT.Number_of_teeth = 22 : objSplineEXT.Pitch_Diametral = "12" : objSplineEXT.Face_Width = "1.5"
        Assert.True(CreatePartInCad(objSplineEXT, objAPSplineEXT, m_strDir & "SplineEXT" & strPartExtension, 0))
        objSplineEXT.Number_of_teeth = arrOld(0) : objSplineEXT.Pitch_Diametral = arrOld(1) : objSplineEXT.Face_Width = arrOld(2)
        Dim objPart = GetCAD().IActiveDoc2
        Dim frm = GearTrax.My.MyProject.Forms.frmCadEditModelsGTX
        Answering(Sub() frm.ShowDialog(), CType(
            Sub(w As Form)
                frm.nudSplineEXTNumberofTeethRevised.Text = "26"
                frm.btnUpdateAll.PerformClick()
                frm.btnClose.PerformClick()
            End Sub, Action(Of Form)))
        Dim objProps = objPart.ConfigurationManager.ActiveConfiguration.CustomPropertyManager
        Assert.Equal({"26", "1.5000 in", ""}, {objProps.Get("Number of Teeth"), objProps.Get("Length"), objPart.CustomInfo("Number of Teeth")})
    End Sub

    <Fact>
    Public Sub EditModelLinkOnAPartWithoutGearDataSaysSoAndKeepsTheLink()
        Assert.True(CreatePartInCad(objSpurGear1, objAPSpurGear1, m_strDir & "SpurGear1" & strPartExtension, 0))
        Dim objGearPart = GetCAD().IActiveDoc2
        Dim objPlain As Object = Nothing, shown As List(Of String) = Nothing
        Dim frm = GearTrax.My.MyProject.Forms.frmCadEditModelsGTX
        Answering(Sub() frm.ShowDialog(), CType(
            Sub(w As Form)
                objPlain = StartNewPart(GetCAD(), "in")
                shown = Answering(Sub() frm.btnSpurLink.PerformClick())
                frm.btnUpdateAll.PerformClick()
                frm.btnClose.PerformClick()
            End Sub, Action(Of Form)))
        Assert.Equal({"The active CAD part carries no gear data to revise."}, shown)
        Assert.Equal(CStr(objGearPart.GetTitle()), frm.txtSpurActivePart.Text)
        ' Update All wrote the linked 18-tooth pinion into its own part, nothing into the plain one.
        Assert.Equal({"18", ""}, {objGearPart.ConfigurationManager.ActiveConfiguration.CustomPropertyManager.Get("Number of Teeth"),
            objPlain.ConfigurationManager.ActiveConfiguration.CustomPropertyManager.Get("Number of Teeth")})
    End Sub

    <Fact>
    Public Sub OpenLegacyByCadPartPutsTheLinkedPairOnTheScreen()
        Dim f = StartedForm1()
        Dim objOld As Spur = objSpurGear1
        Dim objLegacy = StartNewPart(GetCAD(), "in")
        objLegacy.CustomInfo("Pinion Number of Teeth") = "19"
        objLegacy.CustomInfo("Gear Number of Teeth") = "20"
        objLegacy.CustomInfo("Diametral Pitch") = "20"
        objLegacy.CustomInfo("Pressure Angle") = "25"
        Assert.Empty(Answering(Sub() f.mnuOpenLegacyBySWPart.PerformClick()))
        Assert.Equal({19, 20}, {objSpurGear1.intNumberOfTeeth, objSpurGear2.intNumberOfTeeth})
        Assert.Equal(25.0, objSpurGear1.dblPressureAngle, 4)
        ' The spur screen's controls show and edit the linked pair: the pinion's pitch diameter is
        ' 19 / 20 = 0.95 in, at 25°.
        Dim lstSpur = colControlsSpur.Cast(Of Object).OfType(Of TextBoxKC).ToList
        Assert.DoesNotContain(lstSpur, Function(c) c.Components.Cast(Of Object).Contains(objOld))
        Assert.Contains(lstSpur, Function(c) c.PropertyName = "Diameter_Pitch" AndAlso c.Components(1) Is objSpurGear1 AndAlso c.Text = "0.9500 in")
        Assert.Contains(lstSpur, Function(c) c.PropertyName = "Pressure_Angle" AndAlso c.Text = "25.0000°")
    End Sub

    <Fact>
    Public Sub DrawSplineTakesReturnAsANewLineAndNamesTheCadSystem()
        Dim f = StartedForm1()
        SldWorks.SldWorks.Reset()
        Dim shown = Answering(Sub() f.mnuToolsCADToolsDrawSpline.PerformClick(), CType(
            Sub(w As Form)
                ' Return in the points box (the key as the window gets it) stays there as a new line.
                Dim txtPoints = w.Controls.OfType(Of TextBox).First(Function(t) t.Multiline)
                txtPoints.Text = "0 0" & vbCrLf & "1 1"
                Assert.Empty(Answering(Sub() txtPoints.PreProcessMessage(Message.Create(txtPoints.Handle, &H100, New IntPtr(Keys.Return), IntPtr.Zero))))
                ' With no part open, Draw names the CAD system of the default setting.
                Assert.Equal({"Open a part in SOLIDWORKS first."}, Answering(Sub() w.Controls.OfType(Of Button).First(Function(b) b.Text = "Draw").PerformClick()))
            End Sub, Action(Of Form)))
        Assert.Equal({"Draw spline"}, shown)
    End Sub
End Class
