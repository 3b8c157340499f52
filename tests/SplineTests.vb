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
End Class
