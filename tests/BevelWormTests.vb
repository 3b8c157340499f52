Imports System.Windows.Forms

''' <summary>The bevel pair and the worm set of tabs 1 and 5, through the objects DefaultGTX makes.</summary>
Public Class BevelWormTests

    ''' <summary>A click on a screen control, as the user makes it on the program's drawing surface.</summary>
    Private Shared Sub ClickOn(c As BasicInherit)
        Dim f As Form1 = StartedForm1()
        Dim e As New MouseEventArgs(MouseButtons.Left, 1, c.Left + c.Width \ 2, c.Top + c.Height \ 2, 0)
        For Each strOn In {"OnMouseDown", "OnMouseUp"}
            GetType(Control).GetMethod(strOn, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(f.PIX, {e})
        Next
    End Sub

    Private Shared Sub Pick(c As ComboBoxKC, strItem As String)
        ClickOn(c)
        StartedForm1().List1.SelectedIndex = StartedForm1().List1.Items.Cast(Of Object).ToList.FindIndex(Function(o) o.ToString = strItem)
    End Sub

    ''' <summary>Joins the default bevel pair the way DefaultGTX.CreateAssemblies does and makes it the current assembly.</summary>
    Private Shared Sub JoinBevelPair()
        objAPBevel01.strComponentName = objBevel01.strName
        objAPBevel01.Mate_Type = MateType.None
        objAPBevel02.strComponentName = objBevel02.strName
        objAPBevel02.Mate_Type = MateType.Gear
        objAPBevel02.strMate = objAPBevel01.strName
        If Not objBevelAssy.colAssyPositions.Cast(Of Object).Contains(objAPBevel01) Then objBevelAssy.colAssyPositions.Add(objAPBevel01)
        If Not objBevelAssy.colAssyPositions.Cast(Of Object).Contains(objAPBevel02) Then objBevelAssy.colAssyPositions.Add(objAPBevel02)
        If Not colGears.Cast(Of Object).Contains(objBevel01) Then colGears.Add(objBevel01)
        If Not colGears.Cast(Of Object).Contains(objBevel02) Then colGears.Add(objBevel02)
        objAssemblyGearTeq = objBevelAssy
        ' the values the bevel screen writes
        objBevel01.Units = ciUnits.Inches : objBevel02.Units = ciUnits.Inches
        objBevel01.Manufacturing_Method = Bevel.ManuFacturingMethod.ANSI_AGMA_2005
        objBevel02.Manufacturing_Method = Bevel.ManuFacturingMethod.ANSI_AGMA_2005
        objBevel01.Diametral_Pitch = "10" : objBevel02.Diametral_Pitch = "10"
        objBevel01.intNumberOfTeeth = 20 : objBevel02.intNumberOfTeeth = 40
        objAPBevel02.Sum_of_Pitch_Angles = "90"
    End Sub

    <Fact>
    Public Sub StraightBevelPair20x40At90Degrees()
        JoinBevelPair()
        ' tan γp = 20/40 → γp = 26.5651°, γg = 90 − γp = 63.4349°
        Assert.Equal(26.5651, objBevel01.dblPitchAngle * 180 / Math.PI, 4)
        Assert.Equal(63.4349, objBevel02.dblPitchAngle * 180 / Math.PI, 4)
        Assert.Equal("90.0000°", objBevel01.Angles_Sum_of_Pitch)
        ' D = N / P: 20/10 = 2 in, 40/10 = 4 in
        Assert.Equal(2.0, objBevel01.dblPitchDiameter, 6)
        Assert.Equal(4.0, objBevel02.dblPitchDiameter, 6)
        ' A0 = ½ √(Dp² + Dg²) = ½ √20 = 2.2361 in, the same from either gear
        Assert.Equal(2.23607, objBevel01.dblOuterConeDistance, 5)
        Assert.Equal(2.23607, objBevel02.dblOuterConeDistance, 5)
        ' the gear's position turns it by the shaft angle; the pinion's does not
        Assert.Equal(90.0, objAPBevel02.dblBevelShaftAngle, 6)
        Assert.Equal(0.0, objAPBevel01.dblBevelShaftAngle, 6)
    End Sub

    <Fact>
    Public Sub ShaftAngleTypedOnThePositionSetsThePitchAngles()
        JoinBevelPair()
        objAPBevel02.Sum_of_Pitch_Angles = "60°"
        ' tan γp = sin 60 / (40/20 + cos 60) = 0.86603 / 2.5 → 19.1066°; γg = 60 − 19.1066 = 40.8934°
        Assert.Equal(19.1066, objBevel01.dblPitchAngle * 180 / Math.PI, 4)
        Assert.Equal(40.8934, objBevel02.dblPitchAngle * 180 / Math.PI, 4)
        ' out-of-range angles are refused and the last one stays
        objAPBevel02.Sum_of_Pitch_Angles = "180"
        objAPBevel02.Sum_of_Pitch_Angles = "0"
        Assert.Equal("60.0000°", objAPBevel02.Sum_of_Pitch_Angles)
        objAPBevel02.Sum_of_Pitch_Angles = "90"
    End Sub

    <Fact>
    Public Sub SingleStartWormSetAxialModule4()
        With objWorm01
            .Units = ciUnits.Metric
            .Gear_System = WormGearSet.GearSystem.Axial_Module
            .Modular = "4"
            .intThreads = 1
            .intNumberOfTeeth = 40
            .Diameter_Pitch_Worm = "40"
            .Addendum_Modification_Coefficient_Wheel = "0"
            ' tan γ = z1 mx / d1 = 4/40 = 0.1 → γ = 5.7106°
            Assert.Equal(5.7106, .dblLeadAngle * 180 / Math.PI, 4)
            ' d2 = z2 mx = 40 × 4 = 160 mm; a = (d1 + d2)/2 = (40 + 160)/2 = 100 mm
            Assert.Equal(160.0, .dblPitchDiameter, 6)
            Assert.Equal(100.0, .dblCenterDistance, 6)
            ' lead pz = z1 π mx = 12.5664 mm
            Assert.Equal(12.5664, .dblWormLead, 4)
        End With
    End Sub

    <Fact>
    Public Sub WormNormalModuleAndTypedCentreDistance()
        With objWorm01
            .Units = ciUnits.Metric
            .Gear_System = WormGearSet.GearSystem.Normal_Module
            .Module_Normal = "4"
            .intThreads = 1
            .intNumberOfTeeth = 40
            .Diameter_Pitch_Worm = "40"
            .Addendum_Modification_Coefficient_Wheel = "0"
            ' sin γ = z1 mn / d1 = 0.1 → γ = 5.7392°; mx = 4 / cos γ = 4.02015; d2 = 40 mx = 160.806 mm
            Assert.Equal(5.7392, .dblLeadAngle * 180 / Math.PI, 4)
            Assert.Equal(160.806, .dblPitchDiameter, 3)
            Assert.Equal(100.403, .dblCenterDistance, 3)
            ' a typed centre distance shifts the wheel: x2 = (102 − 100.403) / 4.02015 = 0.3972
            .Center_Distance = "102"
            Assert.Equal("0.3972", .Addendum_Modification_Coefficient_Wheel)
            Assert.Equal(102.0, .dblCenterDistance, 6)
        End With
    End Sub

    <Fact>
    Public Sub PinionOnlyIsNotRefusedForTheGearsHubProjection()
        JoinBevelPair()
        Pick(cboGearTraxTabs, "Bevel_Gears")
        ' The gear's hub stands out past its crown; the pinion has none.
        objBevel01.Hub_1st_Side_Projection = "0" : objBevel02.Hub_1st_Side_Projection = "5"
        Dim btnPanel = StartedForm1().colActive.OfType(Of SideButtonKC).First(Function(b) b.UniqueName = "BevelCAD")
        ClickOn(btnPanel)
        Try
            Pick(cboBevelCreate, "Pinion only")
            ' Only the licence check refuses the pinion.
            Assert.Equal({"CAD functions are disabled for this type of registration."}, Answering(Sub() ClickOn(btnBevelCreateInCAD), DialogResult.OK))
        Finally
            blnCAD_Functions_Disabled = False
            objBevel02.Hub_1st_Side_Projection = "0"
            Pick(cboBevelCreate, "Both models only")
            ClickOn(btnPanel)
            Pick(cboGearTraxTabs, "Spur_Helical")
        End Try
    End Sub

    <Fact>
    Public Sub WheelBallDiameterTypedOnTheInspectPanelLeavesTheWormWire()
        Dim f As Form1 = StartedForm1()
        Pick(cboGearTraxTabs, "Worm_Gears")
        With objWorm01
            .Units = ciUnits.Metric
            .Gear_System = WormGearSet.GearSystem.Axial_Module
            .Modular = "4" : .intThreads = 1 : .intNumberOfTeeth = 40 : .Diameter_Pitch_Worm = "40"
            ' The pressure angle is typed only under custom coefficients; the standard is put back.
            Dim enmStandard = .Gear_Standard
            .Gear_Standard = WormGearSet.Standards.Custom_Coefficients : .Pressure_Angle = "20" : .Gear_Standard = enmStandard
            .Addendum_Modification_Coefficient_Wheel = "0"
            .Backlash_Gear = "0" : .Pin_Diameter = "0"
        End With
        Dim btnPanel = f.colActive.OfType(Of SideButtonKC).First(Function(b) b.UniqueName = "WormGearSetInspect")
        ClickOn(btnPanel)
        ' The ball box is the one on the row of the Ball Diameter label.
        Dim txtBall = colExpandedCollection.OfType(Of TextBoxKC).First(Function(t) t.Top = colExpandedCollection.OfType(Of LabelKC).First(Function(l) l.PropertyName = "Ball_Diameter").Top)
        Dim Box = Function(strName As String) colExpandedCollection.OfType(Of TextBoxKC).First(Function(t) t.PropertyName = strName)
        Dim TypeBall = Sub(strText As String)
                           ClickOn(txtBall)
                           f.Text1.Text = strText
                           GetType(Control).GetMethod("OnKeyPress", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(f.Text1, {New KeyPressEventArgs(ChrW(13))})
                       End Sub
        Try
            TypeBall("8")
            ' The worm keeps its best wire px / (2 cos 20°) = 12.5664 / 1.87939 = 6.6864 mm. The wheel,
            ' d2 = 160, db = 150.351, over 8 mm balls: inv αM = 6.2832/160 + inv 20° + 8/150.351 − π/40
            ' = 0.028843 → αM = 24.6976°, M = 150.351 / cos αM + 8 = 173.489 (168.866 over the wires).
            Assert.Equal({"6.6864 mm", "173.4888 mm"}, {Box("Pin_Diameter").Text, Box("Measurement_Over_Balls_Wheel").Text})
        Finally
            TypeBall("0")
            ClickOn(btnPanel)
            Pick(cboGearTraxTabs, "Spur_Helical")
        End Try
    End Sub
End Class
