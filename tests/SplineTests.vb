Imports System.Windows.Forms

''' <summary>Involute splines (tab 6): the ANSI B92.1 inch pair built by DefaultGTX.</summary>
Public Class SplineTests

    ''' <summary>Sets both halves the way the spline screen does: the same property on each.</summary>
    Private Shared Sub SetPair(ByVal rf As SplineInherit.RootAndFit)
        With objSplineEXT
            .Units = ciUnits.Inches
            .Standard = SplineInherit.InternationalStandard.ANSI_Diametral_B92_1_1996
            .Root_and_Fit = rf
            .Pitch_Diametral = "20" : .Number_of_teeth = 24 : .Pressure_Angle = "30"
            .Tolerance_Class = SplineExternal.enumTolerance_Class.Class_5
        End With
        With objSplineINT
            .Units = ciUnits.Inches
            .Standard = SplineInherit.InternationalStandard.ANSI_Diametral_B92_1_1996
            .Root_and_Fit = rf
            .Pitch_Diametral = "20" : .Number_of_teeth = 24 : .Pressure_Angle = "30"
            .Tolerance_Class = SplineInternal.enumTolerance_Class.Class_5
        End With
        objSplineEXT.Spline_Fit_Class = SplineExternal.enmSplineFitClass.H_h
    End Sub

    <Fact>
    Public Sub FlatRootPair20_40With24TeethMatchesB92_1()
        SetPair(SplineInherit.RootAndFit.Flat_Root_Side_Fit)
        ' B92.1, 30 deg flat root, P = 20, N = 24:
        '   D = N/P = 1.2000, Db = D cos30 = 1.03923
        '   external Do = (N+1)/P = 1.2500, Dre = (N-1.35)/P = 1.1325
        '   internal Dri = (N+1.35)/P = 1.2675, Di = (N-1)/P = 1.1500
        Assert.Equal(1.2, objSplineEXT.dblPitchDiameter, 6)
        Assert.Equal(1.039230, objSplineEXT.dblBaseDiameter, 6)
        Assert.Equal(1.25, objSplineEXT.dblMajorDiameterMax, 6)
        Assert.Equal(1.1325, objSplineEXT.dblMinorDiameterMax, 6)
        ' external addendum (Do - D)/2 = 0.5/P = 0.0250
        Assert.Equal(0.025, objSplineEXT.dblAddendum, 6)
        Assert.Equal(1.2, objSplineINT.dblPitchDiameter, 6)
        Assert.Equal(1.2675, objSplineINT.dblMajorDiameterMin, 6)
        Assert.Equal(1.15, objSplineINT.dblMinorDiameterMin, 6)
        ' Over pins at the maximum effective tooth thickness (fit h: s = pi/2P = 0.078540),
        ' pin dp = 1.92/P = 0.0960:
        '   inv(phi) = s/D + inv30 + dp/Db - pi/N
        '            = 0.065450 + 0.053751 + 0.092376 - 0.130900 = 0.080678 -> phi = 33.947 deg
        '   M = Db / cos(phi) + dp (even N) = 1.25276 + 0.0960 = 1.34876
        Assert.Equal(0.096, objSplineEXT.dblPinDiameter, 6)
        Assert.Equal(Math.PI / 40, objSplineEXT.dblMaxEffectiveToothThickness, 6)
        Assert.Equal(1.34876, objSplineEXT.dblMeasurementOverPinsEffMax, 4)
    End Sub

    <Fact>
    Public Sub RootAndFitChooseTheRootDiameters()
        ' Fillet root: roots 1.8/P from the pitch circle -> Dre = 22.2/20 = 1.1100, Dri = 25.8/20 = 1.2900.
        SetPair(SplineInherit.RootAndFit.Fillet_Root_Side_Fit)
        Assert.Equal(1.11, objSplineEXT.dblMinorDiameterMax, 6)
        Assert.Equal(1.29, objSplineINT.dblMajorDiameterMin, 6)
        ' Major diameter fit: the internal major is the external's major, (N+1)/P = 1.2500,
        ' with the external root still flat at 1.1325.
        SetPair(SplineInherit.RootAndFit.Flat_Root_Major_Diameter_Fit)
        Assert.Equal(1.25, objSplineINT.dblMajorDiameterMin, 6)
        Assert.Equal(1.1325, objSplineEXT.dblMinorDiameterMax, 6)
    End Sub

    <Fact>
    Public Sub CloseFitMaxEffectiveThicknessInMillimetresIsTheInchesTimes25_4()
        SetPair(SplineInherit.RootAndFit.Flat_Root_Side_Fit)
        objSplineEXT.Spline_Fit_Class = SplineExternal.enmSplineFitClass.H_f
        ' No screen control sets the close fit; a loaded file may hold it.
        objSplineEXT.intFit = SplineInherit.enumFit.Close
        Try
            ' D = 1.2 in = 30.48 mm, fit f: c_v = 5.5 x 30.48^0.41 = 22.3 um = 0.000879 in;
            ' pi / 40 - 0.000879 = 0.077661 in = 1.97259 mm.
            Assert.Equal(0.077661, objSplineEXT.dblMaxEffectiveToothThickness, 6)
            objSplineEXT.Units = ciUnits.Metric
            Assert.Equal(0.077661 * 25.4, objSplineEXT.dblMaxEffectiveToothThickness, 4)
        Finally
            objSplineEXT.intFit = SplineInherit.enumFit.Sloppy : objSplineEXT.Spline_Fit_Class = SplineExternal.enmSplineFitClass.H_h
            objSplineEXT.Units = ciUnits.Inches
        End Try
    End Sub
End Class

''' <summary>
''' The splines screen reached and set as a user does (clicks on PIX, typed values): the metric
''' B92.2M pair, module 2, 20 teeth, 30°, flat root side fit. D = 40 mm, Do = 42, Dre = 37 (flat root).
''' </summary>
Public Class SplineScreenTests
    Implements IDisposable

    Private ReadOnly f As Form1 = StartedForm1()

    Public Sub New()
        objOptions.Decimal_Places = Options.enmDecimalPlaces.Four
        Pick(cboGearTraxTabs, "Splines")
        Pick(Bound(Of ComboBoxKC)("Standard"), "ANSI_Module_B92_2M_1980_R1989")
        Pick(Bound(Of ComboBoxKC)("Root_and_Fit"), "Flat_Root_Side_Fit")
        Pick(Bound(Of ComboBoxKC)("Units"), "Metric")
        TypeInto(Bound(Of TextBoxKC)("Modular"), "2")
        TypeInto(Bound(Of NumericUpDownBoxKC)("Number_of_teeth"), "20")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each s As SplineInherit In {objSplineEXT, objSplineINT}
            s.Units = ciUnits.Inches : s.Standard = SplineInherit.InternationalStandard.ANSI_Diametral_B92_1_1996
        Next
        objSplineEXT.Spline_Fit_Class = SplineExternal.enmSplineFitClass.H_h
        Pick(cboGearTraxTabs, "Spur_Helical")
    End Sub

    Private Sub ClickOn(c As BasicInherit)
        Dim e As New MouseEventArgs(MouseButtons.Left, 1, c.Left + c.Width \ 2, c.Top + c.Height \ 2, 0)
        For Each strOn In {"OnMouseDown", "OnMouseUp"}
            GetType(Control).GetMethod(strOn, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(f.PIX, {e})
        Next
    End Sub

    Private Sub Pick(c As ComboBoxKC, strItem As String)
        ClickOn(c)
        f.List1.SelectedIndex = f.List1.Items.Cast(Of Object).ToList.FindIndex(Function(o) o.ToString = strItem)
    End Sub

    Private Sub TypeInto(c As BasicInherit, strText As String)
        ClickOn(c)
        f.Text1.Text = strText
        GetType(Control).GetMethod("OnKeyPress", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(f.Text1, {New KeyPressEventArgs(ChrW(13))})
    End Sub

    ''' <summary>The control of type T on the screen or its open panel bound to strName (or so named), for objC when given.</summary>
    Private Function Bound(Of T As BasicInherit)(strName As String, Optional objC As Object = Nothing) As T
        For Each col In {f.colActive, colExpandedCollection}
            For Each c As Object In col
                If TypeOf c Is T AndAlso (c.PropertyName = strName OrElse c.UniqueName = strName) AndAlso
                   (objC Is Nothing OrElse c.Components(1) Is objC) Then Return CType(c, T)
            Next
        Next
        Return Nothing
    End Function

    <Fact>
    Public Sub AverageMinorDiametersGiveTheMeanRoots()
        ClickOn(Bound(Of SideButtonKC)("SplineOptions"))
        Pick(cboMinorDiameterEXT, "Use_Average_Minor_Diameter")
        Pick(cboMinorDiameterINT, "Use_Average_Minor_Diameter")
        ClickOn(Bound(Of SideButtonKC)("SplineOptions"))
        ' External: (40 - (37 + 36.690) / 2) / 2 = 1.5775; internal: (40 - (38 + 38.155) / 2) / 2 = 0.961.
        Assert.Equal("1.578 mm", Bound(Of TextBoxKC)("Dedendum", objSplineEXT).Text)
        Assert.Equal("0.961 mm", Bound(Of TextBoxKC)("Addendum", objSplineINT).Text)
    End Sub

    <Fact>
    Public Sub MajorDiameterFitIsH7h7()
        TypeInto(Bound(Of TextBoxKC)("Modular"), "3")
        TypeInto(Bound(Of NumericUpDownBoxKC)("Number_of_teeth"), "16")
        Pick(Bound(Of ComboBoxKC)("Root_and_Fit"), "Flat_Root_Major_Diameter_Fit")
        ClickOn(Bound(Of SideButtonKC)("SplineEXTDiameterMajor"))
        ' IT7 at Do = 51 mm, i at the mean of its 50-80 mm step: 16 (0.45 x 63.25^(1/3) + 0.001 x 63.25) = 29.7 um.
        Assert.Equal("51.030 mm", Bound(Of TextBoxKC)("Diameter_Major_Maximum", objSplineINT).Text)
        Assert.Equal("50.970 mm", Bound(Of TextBoxKC)("Diameter_Major_Minimum", objSplineEXT).Text)
    End Sub

    <Fact>
    Public Sub AnsiModuleChartShowsItsOwnTolerances()
        Pick(cboFitClassEXT, "H_e")
        ClickOn(Bound(Of SideButtonKC)("SplineChart"))
        ' Class 5: T + lambda = 16 i(40) + 64 i(pi) = 68 um; fit e: c_v = 11 x 40^0.41 = 50 um, H: none.
        Assert.Equal({"0", "68", "68", "50"}, {txtAee.Text, txtAeiE.Text, txtAseE.Text, txtAsi.Text})
        ' The bars and the 100 um lines share one scale: the internal's 68 um bar stands at 0.68 of the line.
        Dim chart = colExpandedCollection.OfType(Of ChartKC).Single
        Assert.Equal(0.68, chart.Y1h / chart.Y100n, 3)
    End Sub

    <Fact>
    Public Sub LoadDefaultAnnotationFillsTheGridsAnnotation()
        ClickOn(Bound(Of SideButtonKC)("SplineCAD"))
        ClickOn(Bound(Of TabsKC)("SplineCAD"))
        Dim objSaved = CType(f.grdData.SelectedObject, AnnotationSplineInternal)
        objSaved.Base_Diameter = False
        ClickOn(Bound(Of ButtonTxtKC)("btnSplineSaveasDefault"))
        objSaved.Base_Diameter = True
        ClickOn(Bound(Of ButtonTxtKC)("btnSplineLoadDefaultAnno"))
        Assert.Same(objSplineINT.Annotation, f.grdData.SelectedObject)
        Assert.False(objSplineINT.Annotation.Base_Diameter)
    End Sub

    ''' <summary>Tools > Create a data sheet (text) of the saved pair: its lines.</summary>
    Private Function DataSheet() As String()
        Dim strDir = IO.Path.Combine(IO.Path.GetTempPath(), "sheet_" & Guid.NewGuid.ToString("N"))
        IO.Directory.CreateDirectory(strDir)
        objAssemblyGearTeq.strFullAssyName = IO.Path.Combine(strDir, "Splines.gtx")
        f.mnuCreateTextFile.PerformClick()
        DataSheet = IO.File.ReadAllLines(IO.Path.Combine(strDir, "Splines.txt"))
        IO.Directory.Delete(strDir, True)
    End Function

    <Fact>
    Public Sub DataSheetListsTheInternalSplinesOwnRows()
        Dim arLines = DataSheet()
        Assert.Matches("\|Space Width Basic\s*\|\s*\|3\.142 mm\s*\|$", arLines.Single(Function(s) s.Contains("|Space Width Basic ")))
        Assert.Contains(arLines, Function(s) s.Contains("|Measurement Between Pins Act Max "))
    End Sub

    <Fact>
    Public Sub FitClassPickShowsInComboDesignationAndDataSheet()
        Pick(cboFitClassEXT, "H_d")
        Assert.Equal("H_d", cboFitClassEXT.Text)
        Assert.EndsWith("FIT 5d", objSplineEXT.Designation)
        ' Columns: external, internal. The external's sector ring is no sector plug row of its own.
        Dim arLines = DataSheet()
        Assert.Matches("\|H d\s*\|H h\s*\|$", arLines.Single(Function(s) s.Contains("|Spline Fit Class  ")))
        Assert.Matches("\|\s*\|\d+\.\d+ mm\s*\|$", arLines.Single(Function(s) s.Contains("|Measurement Over Pins NotGo Sector Plug ")))
    End Sub

    <Fact>
    Public Sub JisFitClassPickShowsInComboDesignationAndDataSheet()
        Pick(Bound(Of ComboBoxKC)("Standard"), "JIS_B_1603")
        Pick(cboClassEXT, "Class_7")
        Pick(cboClassINT, "Class_6")
        Pick(cboFitClassEXT, "H_d")
        Assert.Equal("H_d", cboFitClassEXT.Text)
        Assert.EndsWith("FIT 7d", objSplineEXT.Designation)
        Assert.EndsWith("FIT 6H", objSplineINT.Designation)
        Assert.Matches("\|H d\s*\|H h\s*\|$", DataSheet().Single(Function(s) s.Contains("|Spline Fit Class JIS ")))
    End Sub

    <Fact>
    Public Sub AnsiFitClassAllowanceStaysOffTheActualThickness()
        Pick(cboFitClassEXT, "H_d")
        ' D = 40 mm, class 5: lambda = 27.3 um, T + lambda = 67.6 um; fit d: es = 16 x 40^0.44 = 81.1 um.
        ' Effective max pi - 0.0811 = 3.0605; actual max 3.0605 - 0.0273 = 3.0332, min 3.0605 - 0.0676 = 2.9928;
        ' effective min = actual min + lambda = 3.0201.
        With objSplineEXT
            Assert.Equal({3.0605, 3.0332, 2.9928, 3.0201}, Array.ConvertAll({ .dblMaxEffectiveToothThickness, .dblMaxActualToothThickness, .dblMinActualToothThickness, .dblMinEffectiveToothThickness}, Function(x) Math.Round(x, 4)))
        End With
    End Sub

    <Fact>
    Public Sub AnsiModuleThicknessRowsInInchesAreTheMillimetresOver25_4()
        TypeInto(Bound(Of TextBoxKC)("Modular"), "2.5")
        TypeInto(Bound(Of NumericUpDownBoxKC)("Number_of_teeth"), "24")
        Pick(cboFitClassEXT, "H_f")
        ' D = 60 mm, fit f: es = 5.5 x 60^0.41 = 29.5 um; effective max pi x 2.5 / 2 - 0.0295 = 3.8975 mm = 0.15345 in.
        Dim Rows = Function() {objSplineEXT.dblMaxEffectiveToothThickness, objSplineEXT.dblMaxActualToothThickness, objSplineEXT.dblMinActualToothThickness, objSplineEXT.dblMinEffectiveToothThickness}
        Dim arMM = Rows()
        Pick(Bound(Of ComboBoxKC)("Units"), "Inches")
        Dim arInch = Rows()
        Assert.Equal(3.8975, arMM(0), 4)
        For i = 0 To 3
            Assert.Equal(arMM(i) / 25.4, arInch(i), 9)
        Next
    End Sub

    <Fact>
    Public Sub DataSheetNotGoPlugIsAtTheMinimumEffectiveThickness()
        Pick(cboFitClassEXT, "H_h")
        ' External, class 5, fit h: minimum effective thickness pi - 0.0676 + 0.0273 = 3.1012 mm; pin
        ' 3.8081 mm, Db = 34.641: inv phi = 3.1012/40 + inv 30 + 3.8081/34.641 - pi/20 = 0.084133 ->
        ' phi = 34.377 deg, M = 34.641 / cos phi + 3.8081 = 45.77988 (the go plug's 45.76906 is at 3.0941).
        Assert.Matches("Plug\s*\|45\.77988 mm\s*\|", DataSheet().Single(Function(s) s.Contains("|Measurement Over Pins NotGo Composite Plug ")))
    End Sub
End Class
