Imports System.Drawing
Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms

''' <summary>
''' Tab 0: the spur/helical pair objSpurGear1/objSpurGear2 in objAPSpurGear1/objAPSpurGear2, joined
''' as DefaultGTX.CreateAssemblies joins them and set through the properties the spur screen writes.
''' </summary>
Public Class SpurTests

    Public Sub New()
        DefaultSpurPair()
    End Sub

    <Fact>
    Public Sub SpurPair18x28At10DPDiametersCentreDistanceAndPins()
        Dim p As Spur = objSpurGear1, g As Spur = objSpurGear2
        ' d = N/P = 1.8 and 2.8 in; db = d cos 20° = 1.69145 and 2.63114 in
        Assert.Equal(1.8, p.dblPitchDiameter, 6)
        Assert.Equal(2.8, g.dblPitchDiameter, 6)
        Assert.Equal(1.69145, p.dblBaseDiameter, 5)
        Assert.Equal(2.63114, g.dblBaseDiameter, 5)
        ' coarse pitch: a = 1/P = 0.1, b = 1.25/P = 0.125 → OD = d + 0.2, root = d − 0.25
        Assert.Equal(2.0, p.dblMajorDiameter, 6)
        Assert.Equal(3.0, g.dblMajorDiameter, 6)
        Assert.Equal(1.55, p.dblMinorDiameter, 6)
        Assert.Equal(2.55, g.dblMinorDiameter, 6)
        ' C = (1.8 + 2.8)/2 = 2.3 in, as the mesh position gives it
        Assert.Equal(2.3, objAPSpurGear2.dblCenterDistanceActual, 6)
        ' pins 1.728/P = 0.1728 in, t = π/(2P) = 0.15708: inv φ = t/d + inv 20° + dw/(d cos 20°) − π/N
        ' = 0.087266 + 0.014904 + 0.102160 − 0.174533 = 0.029797 → φ = 24.9534°;
        ' M = db/cos φ + dw = 1.69145/0.906143 + 0.1728 = 2.0384 in (1-DP table: 20.3840)
        Assert.Equal(2.0384, p.dblMeasurementOverPins, 4)
        ' 28 teeth: φ = 23.4452°, M = 2.63114/0.917427 + 0.1728 = 3.0407 in
        Assert.Equal(3.0407, g.dblMeasurementOverPins, 4)
    End Sub

    <Fact>
    Public Sub Helical20TeethNormal10DP30Degrees()
        Dim s As Spur = objSpurGear1
        s.Number_of_teeth = "20"
        s.Helix_Angle = "30"
        s.Pitch_Diametral_Normal = "10"
        ' Pt = Pn cos β = 8.66025; d = 20/8.66025 = 2.30940 in; φt = atan(tan 20°/cos 30°) = 22.7959°
        Assert.Equal(8.66025, s.dblDiametralPitch, 5)
        Assert.Equal(2.3094, s.dblPitchDiameter, 4)
        Assert.Equal(22.7959, s.dblPressureAngle, 4)
        ' db = d cos φt = 2.12902; OD = d + 2/Pn = 2.50940; lead = π d / tan β = 4π = 12.5664
        Assert.Equal(2.12902, s.dblBaseDiameter, 5)
        Assert.Equal(2.5094, s.dblMajorDiameter, 4)
        Assert.Equal(12.5664, s.dblLead, 4)
        ' balls 0.1728 in normal plane: inv φ = −π/(2N) + inv φt + dw/(d cos β cos φn)
        ' = −0.078540 + 0.022286 + 0.091945 = 0.035691 → φ = 26.355°; M = 2.12902/0.89608 + 0.1728 = 2.5506
        Assert.Equal(2.5506, s.dblMeasurementOverPins, 4)
    End Sub

    <Fact>
    Public Sub SizingPittingGeometryFactorAndTorque()
        ' I = cos φ sin φ / 2 · mG/(mG + 1) = 0.939693 × 0.342020 / 2 × 28/46 = 0.0978 at the standard
        ' centre distance (operating pitch diameter = 1.8 in)
        objSpurSizingp.blnPinion = True
        objSpurSizingp.Recalculate()
        Assert.Equal(0.0978, objSpurSizingp.dblI(), 4)
        ' Wt = 100 lbf on d = 1.8 in: T = 100 × 0.9 = 90 lb-in; V = π 1.8 × 60 / 12 = 28.27 ft/min
        objSpurSizingp.ToothLoad = "100"
        objSpurSizingp.RPM = "60"
        Assert.Equal(90.0, objSpurSizingp.dblTorque, 6)
        Assert.Equal(28.274, objSpurSizingp.dblPitchLineVelocity, 3)
    End Sub

    ''' <summary>A left click (down, up) on PIX at x, y, as the mouse gives it.</summary>
    Private Shared Sub ClickAt(f As Form1, x As Integer, y As Integer)
        Dim e As New MouseEventArgs(MouseButtons.Left, 1, x, y, 0)
        For Each strOn In {"OnMouseDown", "OnMouseUp"}
            GetType(Control).GetMethod(strOn, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f.PIX, {e})
        Next
    End Sub

    Private Shared Sub ClickOn(f As Form1, c As BasicInherit)
        ClickAt(f, c.Left + c.Width \ 2, c.Top + c.Height \ 2)
    End Sub

    ''' <summary>A click in the box (the left part of an up-down box), the text typed over its value, and Enter.</summary>
    Private Shared Sub TypeInto(f As Form1, c As BasicInherit, strText As String)
        ClickAt(f, c.Left + 2, c.Top + c.Height \ 2)
        f.Text1.Text = strText
        GetType(Control).GetMethod("OnKeyPress", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f.Text1, {New KeyPressEventArgs(ChrW(13))})
    End Sub

    ''' <summary>Opens the combo's list with a click and picks strItem.</summary>
    Private Shared Sub Pick(f As Form1, cbo As ComboBoxKC, strItem As String)
        ClickOn(f, cbo)
        f.List1.SelectedIndex = f.List1.Items.Cast(Of Object).ToList.FindIndex(Function(o) o.ToString = strItem)
    End Sub

    Private Shared Function Bound(Of T As BasicInherit)(col As Collection, strProperty As String, Optional objComponent As Object = Nothing) As T
        Return CType(col.Cast(Of Object).First(Function(c) TypeOf c Is T AndAlso c.PropertyName = strProperty AndAlso (objComponent Is Nothing OrElse c.Components(1) Is objComponent)), T)
    End Function

    <Fact>
    Public Sub TeethUpDownBoxStepsTakesTypedCountsAndUndoes()
        Dim f = StartedForm1()
        f.ResetValuesAll()
        Dim nudP = Bound(Of NumericUpDownBoxKC)(f.colActive, "Number_of_teeth", objSpurGear1)
        ' The up arrow: the right part of the box, upper half. 19 teeth at DP 10 span 1.9 in.
        ClickAt(f, nudP.Left + nudP.Width - 2, nudP.Top + 2)
        Assert.Equal(19, objSpurGear1.intNumberOfTeeth)
        Assert.Equal(1.9, objSpurGear1.dblPitchDiameter, 9)
        ClickOn(f, btnUndo)
        Assert.Equal(18, objSpurGear1.intNumberOfTeeth)

        ' Typed at DP 8: 23 / 8 = 2.875 in and 41 / 8 = 5.125 in, centre distance 4.0 in.
        objSpurGear1.Pitch_Diametral = "8" : objSpurGear2.Pitch_Diametral = "8"
        TypeInto(f, nudP, "23")
        TypeInto(f, Bound(Of NumericUpDownBoxKC)(f.colActive, "Number_of_teeth", objSpurGear2), "41")
        Assert.Equal(2.875, objSpurGear1.dblPitchDiameter, 9)
        Assert.Equal(5.125, objSpurGear2.dblPitchDiameter, 9)
        Assert.Equal(4.0, objAPSpurGear2.dblCenterDistanceActual, 9)
        ' Letters are no count: the box keeps 23.
        TypeInto(f, nudP, "abc")
        Assert.Equal(23, objSpurGear1.intNumberOfTeeth)
        Assert.Equal(23, nudP.intValue)
    End Sub

    <Fact>
    Public Sub InspectPanelResultRowsRefuseTypedValues()
        Dim f = StartedForm1()
        ClickOn(f, btnInspectSpur)
        For Each strProperty In {"Span_Measurement_Teeth_to_Gage_Over", "Test_Master_Gear_Pitch_Diameter"}
            Dim txt = Bound(Of TextBoxKC)(colExpandedCollection, strProperty, objSpurGear1)
            Dim strShown = txt.Text
            TypeInto(f, txt, "7")
            Assert.Equal(strShown, txt.Text)
            Assert.False(f.Text1.Visible)
        Next
        ClickOn(f, btnInspectSpur)
    End Sub

    <Fact>
    Public Sub TolerancePanelShowsTheSinglePitchToleranceOfALargeGear()
        Dim f = StartedForm1()
        objSpurGear1.Number_of_teeth = "20" : objSpurGear1.Pitch_Diametral = "1"
        Dim cboUnits = Bound(Of ComboBoxKC)(f.colActive, "Units")
        Pick(f, cboUnits, "Metric")
        Dim btn = f.colActive.OfType(Of SideButtonKC).First(Function(b) b.UniqueName = "SpurGearStandard")
        ClickOn(f, btn)
        Dim cbo = Bound(Of ComboBoxKC)(colExpandedCollection, "AGMA_Class", objSpurGear1)
        Try
            Pick(f, cbo, "2015_A5")
            ' Module 25.4, 20 teeth: dT = 558.8 − 2 × 25.4 = 508 mm; 0.3 × 25.4 + 0.12 √508 + 4 = 14.32 → 14 µm.
            Assert.Equal("14.0um", Bound(Of TextBoxKC)(colExpandedCollection, "Single_Pitch_Deviation_Tolerance", objSpurGear1).Text)
        Finally
            Pick(f, cbo, "none")
            ClickOn(f, btn)
            Pick(f, cboUnits, "Inches")
        End Try
    End Sub

    <Fact>
    Public Sub UnitsSwitchKeepsTheStoredLengths()
        Dim f = StartedForm1()
        objSpurGear1.Face_Width = "1"
        objSpurGear1.dblBore = 0.5
        Dim cbo = Bound(Of ComboBoxKC)(f.colActive, "Units")
        Pick(f, cbo, "Metric")
        Assert.Equal(25.4, objSpurGear1.dblFaceWidth, 9)
        Assert.Equal(12.7, objSpurGear1.dblBore, 9)
        Pick(f, cbo, "Inches")
        Assert.Equal(1.0, objSpurGear1.dblFaceWidth, 9)
        Assert.Equal(0.5, objSpurGear1.dblBore, 9)
    End Sub

    <Fact>
    Public Sub UnitsSwitchConvertsTheNonStandardKeyway()
        Dim f = StartedForm1()
        ClickOn(f, btnHubSpur)
        Dim cboKeyway = Bound(Of ComboBoxKC)(colExpandedCollection, "Keyway", objSpurGear1)
        Pick(f, cboKeyway, HubBore.BoreKeyway.Non_Standard.ToString)
        TypeInto(f, txtSpurKeyseatWidthp, "0.0938")
        TypeInto(f, txtSpurKeyseatDepthp, "0.1875")
        Dim cboUnits = Bound(Of ComboBoxKC)(f.colActive, "Units")
        ' 0.0938 x 0.1875 in = 2.38252 x 4.7625 mm, and back.
        Pick(f, cboUnits, "Metric")
        Assert.Equal({"2.3825 mm", "4.7625 mm"}, {txtSpurKeyseatWidthp.Text, txtSpurKeyseatDepthp.Text})
        Pick(f, cboUnits, "Inches")
        Assert.Equal({"0.0938 in", "0.1875 in"}, {txtSpurKeyseatWidthp.Text, txtSpurKeyseatDepthp.Text})
        Pick(f, cboKeyway, HubBore.BoreKeyway.None.ToString)
        ClickOn(f, btnHubSpur)
    End Sub

    ''' <summary>The planet panel's figure arrows pick the figure whose ratio and Auto Adjust rule the panel uses.</summary>
    <Fact>
    Public Sub PlanetFigureArrowsSetTheFigure()
        Dim f = StartedForm1()
        ClickOn(f, btnPlanetSpur)
        Dim pic = colExpandedCollection.OfType(Of PictureIndexerKC).Single
        Dim txtRatio = Bound(Of TextBoxKC)(colExpandedCollection, "Ratio")
        TypeInto(f, nudSun, "26")
        Assert.Equal(5S, pic.ImageIndex)
        ' Four steps right: 6, 7, 8, 9. Figure 9's Auto Adjust Ring = Sun + 2 Planet 1 = 26 + 62 = 88 at
        ' once: 1 + Sun/Ring = 1 + 26/88 = 1.295.
        For i = 1 To 4
            ClickAt(f, pic.Left + pic.Width - 5, pic.Top + pic.Height \ 2)
        Next
        Assert.Equal("1:1.295", txtRatio.Text)
        ' Its Auto Adjust Ring = Sun + 2 Planet 1 = 30 + 62 = 92: 1 + 30/92 = 1.326.
        TypeInto(f, nudSun, "30")
        Assert.Equal(92, objPlanetarySetup.sngRing)
        Assert.Equal("1:1.326", txtRatio.Text)
        ' Sun picked to adjust, Ring Plus 2: Ring + Ring Plus = Sun + 2 Planet 1 gives Sun = 92 + 2 - 62 = 32.
        ClickOn(f, radSun)
        TypeInto(f, nudRingPlus, "2")
        Assert.Equal(32, objPlanetarySetup.sngSun)
        TypeInto(f, nudRingPlus, "0")
        ClickOn(f, radRing)
        For i = 1 To 4
            ClickAt(f, pic.Left + 5, pic.Top + pic.Height \ 2)
        Next
        ' Four steps left: back to figure 5.
        Assert.Equal(5S, pic.ImageIndex)
        TypeInto(f, nudSun, "26")
        ClickOn(f, btnPlanetSpur)
    End Sub

    ''' <summary>
    ''' Rack and Pinion picked on the spur screen: the graphics window draws the rack with its teeth.
    ''' A line across the teeth, along the rack, meets two flanks a tooth.
    ''' </summary>
    <Fact>
    Public Sub RackAndPinionDrawsTheRackTeeth()
        Dim f = StartedForm1()
        Dim gfx = GearTrax.My.MyProject.Forms.frmGearTrax
        Pick(f, cboSpurGearMode, SpurGearMode.Rack_and_Pinion.ToString)
        Try
            Dim w = gfx.picScreen.Width, h = gfx.picScreen.Height, intMost = 0
            Dim c = objSpurGear2.Part_Color
            Using bmp As New Bitmap(w, h), g = Graphics.FromImage(bmp)
                GetType(Control).GetMethod("OnPaint", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(gfx.picScreen, {New PaintEventArgs(g, New Rectangle(0, 0, w, h))})
                For x = 0 To w - 1
                    Dim intRuns = 0, blnIn = False
                    For y = 0 To h - 1
                        Dim p = bmp.GetPixel(x, y)
                        Dim blnNow = Math.Abs(CInt(p.R) - c.R) + Math.Abs(CInt(p.G) - c.G) + Math.Abs(CInt(p.B) - c.B) < 30
                        If blnNow And Not blnIn Then intRuns += 1
                        blnIn = blnNow
                    Next
                    intMost = Math.Max(intMost, intRuns)
                Next
            End Using
            Assert.True(intMost >= 4, intMost.ToString)
        Finally
            Pick(f, cboSpurGearMode, SpurGearMode.External_Set.ToString)
        End Try
    End Sub

    <Fact>
    Public Sub OptionsPanelFullFilletTickSetsThePairsMethodAndIsSaved()
        Dim f = StartedForm1()
        Dim strFile = Path.Combine(Path.GetTempPath(), "fillet_" & Guid.NewGuid.ToString("N") & ".gtx")
        ClickOn(f, btnOptionsSpur)
        Dim chk = Bound(Of CheckBoxKC)(colExpandedCollection, "Manufacturing_Method")
        ' Full fillet of the coarse pitch 20° rack: 0.428 / P = 0.0428 in at DP 10, hobbed 0.3 / P.
        ClickOn(f, chk)
        Assert.True(chk.Checked)
        Assert.Equal(0.0428, objSpurGear1.dblFilletRadius, 9)
        Assert.Equal(0.0428, objSpurGear2.dblFilletRadius, 9)
        Answering(Sub() f.mnuFileSaveAsAssembly.PerformClick(), strFile)
        ClickOn(f, chk)
        Assert.Equal(0.03, objSpurGear2.dblFilletRadius, 9)
        ' The saved pair opens with its method, and the box shows the tick.
        Answering(Sub() f.mnuFileOpenAssembly.PerformClick(), strFile)
        Assert.True(chk.Checked)
        Assert.Equal(0.0428, objSpurGear2.dblFilletRadius, 9)
        ClickOn(f, chk)
        ' A PRO box in the standard version says so.
        Assert.Equal({"This is a PRO feature and cannot be changed because the standard version is active."},
                     Answering(Sub() ClickOn(f, Bound(Of CheckBoxKC)(colExpandedCollection, "Joined_Parts"))))
        ClickOn(f, btnOptionsSpur)
        File.Delete(strFile)
    End Sub

End Class
