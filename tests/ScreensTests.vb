Imports System.Reflection
Imports System.Windows.Forms

''' <summary>
''' Each gear family screen reached as a user reaches it: a click on the component selector at the
''' top of PIX opens its list, and a pick switches the screen. A value is then edited through the
''' program's own path (a click in the box, the typed text, Enter) and the boxes it drives show
''' the recalculated values. The side buttons open and close their panels.
''' </summary>
Public Class ScreensTests
    Implements IDisposable

    Public Sub New()
        StartedForm1()
    End Sub

    ''' <summary>Leaves the program on the Spur screen, as it starts.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Dim f = StartedForm1()
        If tabGearTraxSelectedIndex <> 0 OrElse f.IsExpanded Then SwitchTo(f, FormControls.enmGearTraxTabs.Spur_Helical)
    End Sub

    Private Shared Sub Raise(target As Control, strOn As String, e As EventArgs)
        GetType(Control).GetMethod(strOn, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(target, {e})
    End Sub

    ''' <summary>A left click (down, up) on PIX at the centre of the control.</summary>
    Private Shared Sub ClickOn(f As Form1, c As BasicInherit)
        Dim e As New MouseEventArgs(MouseButtons.Left, 1, c.Left + c.Width \ 2, c.Top + c.Height \ 2, 0)
        Raise(f.PIX, "OnMouseDown", e)
        Raise(f.PIX, "OnMouseUp", e)
    End Sub

    ''' <summary>Opens the combo's list with a click and picks the entry strItem.</summary>
    Private Shared Sub Pick(f As Form1, cbo As ComboBoxKC, strItem As String)
        ClickOn(f, cbo)
        Assert.True(f.List1.Visible)
        f.List1.SelectedIndex = f.List1.Items.Cast(Of Object).ToList.FindIndex(Function(o) o.ToString = strItem)
        Assert.False(f.List1.Visible)
    End Sub

    ''' <summary>
    ''' Switches the screen through the component selector, with four decimals, and picks inches
    ''' in the screen's units combo.
    ''' </summary>
    Private Shared Sub SwitchTo(f As Form1, tab As FormControls.enmGearTraxTabs)
        objOptions.Decimal_Places = Options.enmDecimalPlaces.Four
        Pick(f, cboGearTraxTabs, tab.ToString)
        Assert.Equal(CShort(tab), tabGearTraxSelectedIndex)
        Assert.Equal(CInt(intFormWidthRetracted), f.Width)
        Dim cboUnits = Bound(Of ComboBoxKC)(f.colActive, "Units")
        If cboUnits IsNot Nothing Then Pick(f, cboUnits, ciUnits.Inches.ToString)
    End Sub

    ''' <summary>A click in the box, the text typed over its value, and Enter.</summary>
    Private Shared Sub TypeInto(f As Form1, c As BasicInherit, strText As String)
        ClickOn(f, c)
        Assert.True(f.Text1.Visible)
        f.Text1.Text = strText
        Raise(f.Text1, "OnKeyPress", New KeyPressEventArgs(ChrW(13)))
        Assert.False(f.Text1.Visible)
    End Sub

    ''' <summary>The first control of type T in col bound to strProperty (for objComponent, when given).</summary>
    Private Shared Function Bound(Of T As BasicInherit)(col As Collection, strProperty As String, Optional objComponent As Object = Nothing) As T
        For Each c As Object In col
            If TypeOf c Is T AndAlso c.PropertyName = strProperty AndAlso
               (objComponent Is Nothing OrElse c.Components(1) Is objComponent) Then Return CType(c, T)
        Next
        Return Nothing
    End Function

    <Fact>
    Public Sub SpurScreenModuleEditRecalculatesPitches()
        Dim f = StartedForm1()
        objSpurGear1.intNumberOfTeeth = 18
        SwitchTo(f, FormControls.enmGearTraxTabs.Spur_Helical)

        TypeInto(f, Bound(Of TextBoxKC)(f.colActive, "Modular"), "2")

        ' Module 2 mm is diametral pitch 25.4 / 2 = 12.7; the pinion's 18 teeth then span 1.4173 in.
        Assert.Equal(12.7, objSpurGear1.dblDiametralPitch, 9)
        Assert.Equal("12.7000", Bound(Of TextBoxKC)(f.colActive, "Pitch_Diametral").Text)
        Assert.Equal(objSpurGear1.Diameter_Pitch, Bound(Of TextBoxKC)(f.colActive, "Diameter_Pitch", objSpurGear1).Text)
        Assert.Equal(18 / 12.7 * objSpurGear1.Inch, objSpurGear1.dblPitchDiameter, 9)
    End Sub

    <Fact>
    Public Sub BevelScreenDiametralPitchEditRecalculatesPitchDiameters()
        Dim f = StartedForm1()
        objBevel01.intNumberOfTeeth = 20
        objBevel02.intNumberOfTeeth = 30
        SwitchTo(f, FormControls.enmGearTraxTabs.Bevel_Gears)
        Assert.Same(colControlsBevel, f.colActive)

        TypeInto(f, Bound(Of TextBoxKC)(f.colActive, "Diametral_Pitch"), "5")

        Assert.Equal("4.0000 in", Bound(Of TextBoxKC)(f.colActive, "Diameter_Pitch", objBevel01).Text)
        Assert.Equal("6.0000 in", Bound(Of TextBoxKC)(f.colActive, "Diameter_Pitch", objBevel02).Text)
    End Sub

    <Fact>
    Public Sub SprocketScreenChainPickRecalculatesPitch()
        Dim f = StartedForm1()
        SwitchTo(f, FormControls.enmGearTraxTabs.Sprockets)
        Assert.Same(colControlsSprocket, f.colActive)

        Pick(f, Bound(Of ComboBoxKC)(f.colActive, "Chain_Number"), Sprocket.ChainNumber.ANSI_60__ISO_12A_Chain.ToString)

        Assert.Equal(Sprocket.ChainNumber.ANSI_60__ISO_12A_Chain, objSprocket01.Chain_Number)
        Assert.Equal("0.7500 in", Bound(Of TextBoxKC)(f.colActive, "Chain_Pitch").Text)
    End Sub

    <Fact>
    Public Sub BevelAndSprocketTeethArrowThenUndoAndRedo()
        Dim f = StartedForm1()
        objBevel01.intNumberOfTeeth = 20 : objSprocket01.Number_of_Teeth = 20
        For Each item In {({FormControls.enmGearTraxTabs.Bevel_Gears, "intNumberOfTeeth", objBevel01}),
                          ({FormControls.enmGearTraxTabs.Sprockets, "Number_of_Teeth", objSprocket01})}
            SwitchTo(f, item(0))
            Dim nud = Bound(Of NumericUpDownBoxKC)(f.colActive, item(1), item(2))
            ' The up arrow: the right part of the box, upper half. Undo puts 20 back, redo 21.
            Dim e As New MouseEventArgs(MouseButtons.Left, 1, nud.Left + nud.Width - 2, nud.Top + 2, 0)
            Raise(f.PIX, "OnMouseDown", e)
            Raise(f.PIX, "OnMouseUp", e)
            Assert.Equal(21, CInt(CallByName(item(2), item(1), CallType.Get)))
            ClickOn(f, btnUndo)
            Assert.Equal({20, 20}, {CInt(CallByName(item(2), item(1), CallType.Get)), CInt(nud.intValue)})
            ClickOn(f, btnRedo)
            Assert.Equal(21, CInt(CallByName(item(2), item(1), CallType.Get)))
        Next
    End Sub

    <Fact>
    Public Sub SynchronousBeltScreenTeethEditRecalculatesPitchDiameter()
        Dim f = StartedForm1()
        SwitchTo(f, FormControls.enmGearTraxTabs.Synchronous_Belt_Pulleys)
        Pick(f, Bound(Of ComboBoxKC)(f.colActive, "Belt_Pitch"), "L_Pitch_0_375in")

        ' A click on the left part of the up-down box opens the editor on it.
        TypeInto(f, Bound(Of NumericUpDownBoxKC)(f.colActive, "Number_of_Teeth"), "30")

        ' 30 teeth of 0.375 in pitch lie on a circle of 30 × 0.375 / π = 3.5810 in.
        Assert.Equal(30, objGearBelt01.intNumberOfTeeth)
        Assert.Equal("3.5810 in", Bound(Of TextBoxKC)(f.colActive, "Diameter_Pitch").Text)
    End Sub

    <Fact>
    Public Sub VBeltScreenPitchDiameterEditRecalculatesOutsideDiameter()
        Dim f = StartedForm1()
        SwitchTo(f, FormControls.enmGearTraxTabs.Belt_Pulleys)
        Pick(f, Bound(Of ComboBoxKC)(f.colActive, "Belt_Section"), "A_Pulley")
        Dim txtOD = Bound(Of TextBoxKC)(f.colActive, "Pulley_OD")

        TypeInto(f, Bound(Of TextBoxKC)(f.colActive, "Diameter_Pitch"), "6")

        Assert.Equal("6.0000 in", Bound(Of TextBoxKC)(f.colActive, "Diameter_Pitch").Text)
        Assert.Equal(objPulley01.Pulley_OD, txtOD.Text)
        Assert.StartsWith("6.25", txtOD.Text)
    End Sub

    <Fact>
    Public Sub WormScreenDiametralPitchEditRecalculatesWheel()
        Dim f = StartedForm1()
        objWorm01.intNumberOfTeeth = 60
        objWorm01.Units = ciUnits.Inches
        SwitchTo(f, FormControls.enmGearTraxTabs.Worm_Gears)
        Pick(f, Bound(Of ComboBoxKC)(f.colActive, "Gear_System"), "Axial_Module")

        TypeInto(f, Bound(Of TextBoxKC)(f.colActive, "Diametral_Pitch"), "10")

        ' The wheel's 60 teeth at diametral pitch 10 give a 6 in pitch diameter.
        Assert.Equal("6.0000 in", Bound(Of TextBoxKC)(f.colActive, "Diameter_Pitch_Gear").Text)
    End Sub

    <Fact>
    Public Sub SplineScreenDiametralPitchEditRecalculatesBothSplines()
        Dim f = StartedForm1()
        SwitchTo(f, FormControls.enmGearTraxTabs.Splines)
        Dim intTeeth As Integer = objSplineEXT.Number_of_teeth

        TypeInto(f, Bound(Of TextBoxKC)(f.colActive, "Pitch_Diametral"), "12")

        ' The box writes both splines of the pair.
        Assert.Equal(12.0, objSplineEXT.dblDiametralPitch, 9)
        Assert.Equal(12.0, objSplineINT.dblDiametralPitch, 9)
        Assert.Equal((intTeeth / 12.0).ToString("0.0000") & " in", Bound(Of TextBoxKC)(f.colActive, "Diameter_Pitch").Text)
    End Sub

    <Fact>
    Public Sub CycloidalScreenPitchDiameterEditRecalculatesRadii()
        Dim f = StartedForm1()
        SwitchTo(f, FormControls.enmGearTraxTabs.Cycloidal)
        Assert.Same(objCycloidalSet, objActiveComponent)

        TypeInto(f, Bound(Of TextBoxKC)(f.colActive, "Pitch_Diameter"), "5")

        ' The rolling circles split the pitch radius 2.5 in the ratio of lobes to pins.
        Dim intLobes = objCycloidalSet.intLobes
        Assert.Equal((2.5 * intLobes / (intLobes + 1)).ToString("0.0000") & " in", Bound(Of TextBoxKC)(f.colActive, "r1").Text)
        Assert.Equal((2.5 / (intLobes + 1)).ToString("0.0000") & " in", Bound(Of TextBoxKC)(f.colActive, "r2").Text)
    End Sub

    <Fact>
    Public Sub EllipticalScreenMajorRadiusEditRecalculatesOutsideRadius()
        Dim f = StartedForm1()
        SwitchTo(f, FormControls.enmGearTraxTabs.Elliptical)
        Dim txtOut = Bound(Of TextBoxKC)(f.colActive, "Major_Outside_Radius")
        Dim strBefore = txtOut.Text

        TypeInto(f, Bound(Of TextBoxKC)(f.colActive, "Major_Radius"), "3")

        Assert.Equal("3.0000 in", Bound(Of TextBoxKC)(f.colActive, "Major_Radius").Text)
        Assert.Equal(objEllipticalGear.Major_Outside_Radius, txtOut.Text)
        Assert.NotEqual(strBefore, txtOut.Text)
    End Sub

    <Fact>
    Public Sub SideButtonOpensHubPanelWhoseBoxWritesTheGear()
        Dim f = StartedForm1()
        SwitchTo(f, FormControls.enmGearTraxTabs.Spur_Helical)

        ClickOn(f, btnHubSpur)
        Assert.True(f.IsExpanded)
        Assert.Equal(CInt(intFormWidthStandard(2)), f.Width)
        Dim txtBore = Bound(Of TextBoxKC)(colExpandedCollection, "Bore", objSpurGear1)
        Assert.Equal(objSpurGear1.Bore, txtBore.Text)

        TypeInto(f, txtBore, "0.75")
        Assert.Equal(0.75 * objSpurGear1.Inch, objSpurGear1.dblBore, 9)
        Assert.Equal("0.7500 in", txtBore.Text)

        ' A second press on the same button closes the panel.
        ClickOn(f, btnHubSpur)
        Assert.False(f.IsExpanded)
        Assert.Equal(0, colExpandedCollection.Count)
        Assert.Equal(CInt(intFormWidthStandard(0)), f.Width)
    End Sub

    <Fact>
    Public Sub SpurBalancePanelShowsTheMeshBalance()
        Dim f = StartedForm1()
        SwitchTo(f, FormControls.enmGearTraxTabs.Spur_Helical)
        ClickOn(f, btnBalanceSpur)
        Dim cbo = Bound(Of ComboBoxKC)(colExpandedCollection, "SpurBalance")
        Assert.Equal(objAPSpurGear2.SpurBalance.ToString, cbo.Text)

        Pick(f, cbo, AssyPosition.Balance.Approx_equal_of_bending_strength_factors.ToString)
        Assert.Equal(AssyPosition.Balance.Approx_equal_of_bending_strength_factors, objAPSpurGear2.SpurBalance)
        ClickOn(f, btnBalanceSpur)
    End Sub

    <Fact>
    Public Sub SprocketHubPanelKeywayPositionIsTheSprockets()
        Dim f = StartedForm1()
        SwitchTo(f, FormControls.enmGearTraxTabs.Sprockets)
        objSprocket01.Keyway_Position = KeywayPos.On_Tooth_Center
        ClickOn(f, btnHubSprocket)
        Dim cbo = Bound(Of ComboBoxKC)(colExpandedCollection, "Keyway_Position")
        Assert.Equal("On_Tooth_Center", cbo.Text)

        Pick(f, cbo, "On_Space_Center")
        Assert.Equal(KeywayPos.On_Space_Center, objSprocket01.Keyway_Position)
        ClickOn(f, btnHubSprocket)
    End Sub

    <Fact>
    Public Sub SynchronousBeltUnitsConvertTheBoreOnlyOnAChange()
        Dim f = StartedForm1()
        SwitchTo(f, FormControls.enmGearTraxTabs.Synchronous_Belt_Pulleys)
        Dim cboUnits = Bound(Of ComboBoxKC)(f.colActive, "Units")
        objGearBelt01.dblBore = 0.5

        ' Picking the units in force keeps the bore; a change converts it.
        Pick(f, cboUnits, ciUnits.Inches.ToString)
        Assert.Equal(0.5, objGearBelt01.dblBore, 6)
        Pick(f, cboUnits, ciUnits.Metric.ToString)
        Assert.Equal(12.7, objGearBelt01.dblBore, 4)
        Pick(f, cboUnits, ciUnits.Inches.ToString)
        Assert.Equal(0.5, objGearBelt01.dblBore, 4)
    End Sub

    <Fact>
    Public Sub PlanetSideButtonOpensThePlanetarySetUp()
        Dim f = StartedForm1()
        SwitchTo(f, FormControls.enmGearTraxTabs.Spur_Helical)
        ClickOn(f, btnPlanetSpur)
        Assert.True(f.IsExpanded)
        Dim txtRatio = Bound(Of TextBoxKC)(colExpandedCollection, "Ratio")

        ' The ring adjusts itself: Sun 30 with planets 31 and 17 makes Ring 78, and the ratio
        ' 1 + 78·31 / (17·30) = 5.741.
        TypeInto(f, nudSun, "30")
        Assert.Equal(78, objPlanetarySetup.sngRing)
        Assert.Equal("1:5.741", txtRatio.Text)
        ' OK sets the assembly up only in the PRO version.
        Dim shown = Answering(Sub() ClickOn(f, Bound(Of ButtonTxtKC)(colExpandedCollection, "btnOK")), DialogResult.OK)
        Assert.Equal({"This is a PRO feature and cannot be changed because the standard version is active."}, shown)

        ClickOn(f, btnPlanetSpur)
        Assert.False(f.IsExpanded)
    End Sub
End Class
