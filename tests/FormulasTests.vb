Imports System.Math

''' <summary>The gear formulas the measurements, drawings and CAD sketches rest on, against hand-worked values.</summary>
Public Class FormulasTests

    <Fact>
    Public Sub InvoluteFunctionAndItsInverse()
        ' inv 20° = tan 20° - 20·π/180 = 0.3639702 - 0.3490659 = 0.0149044
        Assert.Equal(0.0149044, Formulas.INV(20 * PI / 180), 7)
        ' The inverse gives the angle back: 20° from 0.0149044, 30° from inv 30° = 0.0537515.
        Assert.Equal(20.0, Formulas.Involute(0.01490438) * 180 / PI, 4)
        Assert.Equal(30.0, Formulas.Involute(Formulas.INV(30 * PI / 180)) * 180 / PI, 6)
        ' The involute starts on the base circle: inv a = 0 only at a = 0.
        Assert.Equal(0.0, Formulas.Involute(0))
    End Sub

    <Fact>
    Public Sub OverPinMeasurementOfKnownSpurGears()
        ' 20 teeth, 10 diametral pitch, 20°: D = 2, Db = 2 cos 20° = 1.879385, s = π/20, pin 1.728/10.
        ' inv φp = s/D + inv φ + dp/Db - π/N = 0.0785398 + 0.0149044 + 0.0919453 - 0.1570796 = 0.0283095
        ' φp = 24.5520°, M = Db / cos φp + dp = 2.066201 + 0.1728 = 2.239002
        Assert.Equal(2.239002, GetOverPinMeasurement(20, 20, 2.0, 0.1728, PI / 20, 10, 20, 0, PI / 10, False, False, 0), 5)
        ' With blnPinCenter: the radius of the pin centres, 2.066201 / 2.
        Assert.Equal(1.033101, GetOverPinMeasurement(20, 20, 2.0, 0.1728, PI / 20, 10, 20, 0, PI / 10, False, True, 0), 5)
        ' Odd count, 21 teeth (D = 2.1): inv φp = 0.0276712, φp = 24.3753°, the pins sit half a pitch
        ' apart, so M = Db / cos φp · cos(90°/21) + dp = 2.333212
        Assert.Equal(2.333212, GetOverPinMeasurement(20, 21, 2.1, 0.1728, PI / 20, 10, 20, 0, PI / 10, False, False, 0), 5)
        ' Internal, 40 teeth (D = 4), pin 1.44/10, internal tooth π/20: space e = π·4/40 - π/20 = π/20,
        ' inv φp = e/D + inv φ - dp/Db = 0.0392699 + 0.0149044 - 0.0383104 = 0.0158639, φp = 20.4060°,
        ' M between pins = Db / cos φp - dp = 3.866443
        Assert.Equal(3.866443, GetOverPinMeasurement(20, 40, 4.0, 0.144, PI / 20, 10, 20, 0, PI / 10, True, False, 0), 5)
        ' Rack (no pitch diameter), pitch line 0.5 over the back: space e = π/20,
        ' h = (dp/2 / cos φ - e/2) / tan φ = (0.0919453 - 0.0785398) / 0.3639702 = 0.0368303,
        ' M = 0.5 + h + dp/2 = 0.623230
        Assert.Equal(0.62323, GetOverPinMeasurement(20, 0, 0, 0.1728, PI / 20, 10, 20, 0, PI / 10, False, False, 0.5), 5)
    End Sub

    <Fact>
    Public Sub SpanMeasurementOfKnownSpurGear()
        ' Module 2, 20 teeth, 20°: teeth spanned k = 20·20/180 + 0.5 = 2.72, so 3.
        Assert.Equal(3, GetChordalNumberOfTeeth(20, 20))
        ' W = m cos α (π (k - 0.5) + z inv α) = 1.879385 · (7.853982 + 0.298088) = 15.32088 (ISO table: 7.6604 for m = 1)
        Dim W As Double = GetSpanMeasurements(40, 44, 2, 0, 20, 25.4 / 2, 20, 0, PI, 20, 3, False)
        Assert.Equal(15.32088, W, 4)
    End Sub

    <Fact>
    Public Sub ToothSpaceFollowsTheInvolute()
        ' A spur gear as DefaultGTX makes it: 20 teeth, 10 diametral pitch, 20°, no backlash.
        Dim objSpur As New Spur("SpurGear1")
        Dim db() As Double = Nothing
        CreateToothArray(objSpur, db, False, 0, 0, False, False, True)
        ' The outline starts on the tip circle, r = 1 + 1/10 = 1.1, below the axis, where
        ' φr = acos(0.9396926 / 1.1) = 31.3213°, inv φr = 0.0618587, and the half-space angle is
        ' π/N - (s/D + inv φ - inv φr) = 0.1570796 - (0.0785398 + 0.0149044 - 0.0618587) = 0.1254942.
        Assert.Equal(1.1, Sqrt(db(0) ^ 2 + db(1) ^ 2), 6)
        Assert.Equal(-0.1254942, Atan2(db(1), db(0)), 6)
        ' It ends at the mirror point above the axis.
        Assert.Equal(db(0), db(db.Length - 2), 9)
        Assert.Equal(-db(1), db(db.Length - 1), 9)
        ' Where the flank crosses the pitch circle (r = 1) the space is as wide as the tooth:
        ' half-space angle π/(2N) = 0.0785398.
        For i As Integer = 0 To db.Length - 4 Step 2
            Dim r1 As Double = Sqrt(db(i) ^ 2 + db(i + 1) ^ 2), r2 As Double = Sqrt(db(i + 2) ^ 2 + db(i + 3) ^ 2)
            If r1 >= 1 And r2 < 1 Then
                Dim a1 As Double = Atan2(db(i + 1), db(i)), a2 As Double = Atan2(db(i + 3), db(i + 2))
                Assert.Equal(-0.0785398, a1 + (a2 - a1) * (r1 - 1) / (r1 - r2), 3)
                Exit Sub
            End If
        Next
        Assert.True(False, "the flank never crosses the pitch circle")
    End Sub

End Class
