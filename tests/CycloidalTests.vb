''' <summary>Cycloidal drives (tab 7) and elliptical gears (tab 8).</summary>
Public Class CycloidalTests

    Private Shared Function Radius(ByVal DB() As Double, ByVal i As Int32) As Double
        Return Math.Sqrt(DB(2 * i) ^ 2 + DB(2 * i + 1) ^ 2)
    End Function

    <Fact>
    Public Sub LobeProfileFollowsTheTrochoidOffsetByThePin()
        With objCycloidalSet
            .Units = ciUnits.Inches
            .Tangency = CycloidalSet.CycloidTangency.Epicycloidal
            .intLobes = 12 : .intPointsPerLobes = 12
            .Pitch_Diameter = "4" : .Pin_Diameter = "0.25" : .Eccentric_Radius = "0.1" : .Clearance = "0"
        End With
        ' R = 2, E = 0.1, rp = 0.125, N = 12 lobes on N + 1 = 13 pins; point i sits at t = 2 pi i / 144.
        ' Pin-centre trochoid |p|^2 = R^2 + E^2 - 2 R E cos(N t): valley R - E at t = 0, tip R + E at
        ' t = pi/N (i = 6); the flank lies rp inside it: 2 - 0.1 - 0.125 = 1.775, 2 + 0.1 - 0.125 = 1.975.
        Dim DB() As Double = objCycloidalSet.myDB
        Assert.Equal(2 * 144 + 2, DB.Length)
        Assert.Equal(1.775, DB(0), 9) : Assert.Equal(0.0, DB(1), 9)
        Assert.Equal(1.975, Radius(DB, 6), 9)
        Assert.Equal(DB(0), DB(2 * 144), 9)
        Dim intTips As Int32 = 0
        For i As Int32 = 0 To 143
            If Radius(DB, i) > Radius(DB, (i + 143) Mod 144) AndAlso Radius(DB, i) > Radius(DB, i + 1) Then intTips += 1
        Next
        Assert.Equal(12, intTips)
        ' Hypocycloidal: N - 1 = 11 pins and |p|^2 = R^2 + E^2 + 2 R E cos(N t), so the tip is at t = 0
        ' (1.975) and the valley at t = pi/N (1.775).
        objCycloidalSet.Tangency = CycloidalSet.CycloidTangency.Hypocycloidal
        DB = objCycloidalSet.myDB
        Assert.Equal(11, objCycloidalSet.intPins)
        Assert.Equal(1.975, Radius(DB, 0), 9)
        Assert.Equal(1.775, Radius(DB, 6), 9)
        objCycloidalSet.Tangency = CycloidalSet.CycloidTangency.Epicycloidal
    End Sub

    <Fact>
    Public Sub EllipticalPitchCurveAndPitch()
        ' Two lobes: r(th) = 2AB / (A + B - (A - B) cos 2th); A = 2, B = 1 gives r(0) = 2, r(90) = 1 and
        ' r(45) = 2AB/(A+B) = 4/3. 720 points, so 45 deg is point 90.
        objEllipticalGear.Major_Radius = "2"
        objEllipticalGear.Minor_Radius = "1"
        With objEllipticalGear
            Assert.Equal(2.0, .dblX(0), 9)
            Assert.Equal(1.0, -.dblY(180), 9)
            Assert.Equal(4 / 3, Math.Sqrt(.dblX(90) ^ 2 + .dblY(90) ^ 2), 9)
        End With
        ' A = B = 1.5 is a circle of perimeter 3 pi; 30 teeth give a circular pitch of pi/10, so
        ' the diametral pitch is 10 (720 chords fall short of the arc by 3e-6 of it).
        objEllipticalGear.Major_Radius = "1.5"
        objEllipticalGear.Minor_Radius = "1.5"
        Assert.Equal(30, objEllipticalGear.intNumberOfTeeth)
        Assert.Equal(10.0, objEllipticalGear.dblDiametralPitch, 3)
        objEllipticalGear.Major_Radius = "2"
        objEllipticalGear.Minor_Radius = "1"
    End Sub
End Class
