Imports System.Reflection
Imports System.Windows.Forms

''' <summary>
''' The spur screen's Sizing panel (Loading, Bending Strength and Pitting Resistance tabs), opened
''' with its side button on the start pair (18 and 28 teeth, 10 diametral pitch, 20°, 1 in faces)
''' and read from its boxes.
''' </summary>
Public Class SizingTests
    Implements IDisposable

    Private ReadOnly f As Form1
    Private ReadOnly m_dblRPM As Double

    Public Sub New()
        DefaultSpurPair()
        f = StartedForm1()
        m_dblRPM = objAPSpurGear1.dblRPM
        Dim e As New MouseEventArgs(MouseButtons.Left, 1, cboGearTraxTabs.Left + 5, cboGearTraxTabs.Top + 5, 0)
        Raise(f.PIX, "OnMouseDown", e)
        Raise(f.PIX, "OnMouseUp", e)
        f.List1.SelectedIndex = f.List1.Items.Cast(Of Object).ToList.FindIndex(Function(o) o.ToString = "Spur_Helical")
        ClickOn(btnSizingSpur)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ClickOn(btnSizingSpur)
        objAPSpurGear1.dblRPM = m_dblRPM
        objSpurSizingp.dblToothLoad = 100
        For Each s As Spur In {objSpurGear1, objSpurGear2}
            s.dblKv = 1 : s.dblCH = 1
        Next
    End Sub

    Private Shared Sub Raise(target As Control, strOn As String, e As EventArgs)
        GetType(Control).GetMethod(strOn, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(target, {e})
    End Sub

    Private Sub ClickOn(c As BasicInherit, Optional x As Integer = -1)
        Dim e As New MouseEventArgs(MouseButtons.Left, 1, If(x < 0, c.Left + c.Width \ 2, x), c.Top + c.Height \ 2, 0)
        Raise(f.PIX, "OnMouseDown", e)
        Raise(f.PIX, "OnMouseUp", e)
    End Sub

    ''' <summary>Shows tab 1 to 3 of the panel (a click on it).</summary>
    Private Sub ShowTab(intTab As Integer)
        ClickOn(mySpurSizingTab, mySpurSizingTab.Left + mySpurSizingTab.Width * (2 * intTab - 1) \ 6)
    End Sub

    ''' <summary>The text of the panel's box of property strName in the pinion (True) or gear column.</summary>
    Private Function Box(strName As String, blnPinion As Boolean) As String
        For Each c As Object In colExpandedCollection
            If TypeOf c Is TextBoxKC AndAlso c.PropertyName = strName AndAlso c.Components(1) Is If(blnPinion, objSpurSizingp, objSpurSizingg) Then Return c.Text
        Next
        Return Nothing
    End Function

    <Fact>
    Public Sub GearColumnSharesThePitchLineVelocityAndTakesItsOwnTorque()
        ' Pinion 1200 rpm, Wt 60 lbf (as the panel's PRO boxes set them); the gear turns at
        ' 1200 × 18/28 = 771.4 rpm and V = π 1.8 × 1200 / 12 = π 2.8 × 771.43 / 12 = 565.5 ft/min.
        objAPSpurGear1.RPM = "1200"
        objSpurSizingp.ToothLoad = "60"
        ClickOn(btnSpurSizingRefresh)
        ' Torque Wt d/2: 60 × 0.9 = 54.0 and 60 × 1.4 = 84.0 lb-in (ratio 28/18).
        Assert.Equal({"54.0 lb-in", "84.0 lb-in"}, {Box("Transmitted_Pinion_Torque_T", True), Box("Transmitted_Pinion_Torque_T", False)})
        Assert.Equal("565.5 ft/min", Box("PitchLineVelocity", True))
        ShowTab(3)
        Assert.Equal({"565.5 ft/min", "565.5 ft/min"}, {Box("PitchLineVelocity", True), Box("PitchLineVelocity", False)})
        Assert.Equal({"60.0 lbf", "60.0 lbf"}, {Box("ToothLoad", True), Box("ToothLoad", False)})
        Assert.Equal({"54.0 lb-in", "84.0 lb-in"}, {Box("Torque", True), Box("Torque", False)})
    End Sub

    <Fact>
    Public Sub EachRowShowsTheFactorItsLabelNames()
        ' Spur: Ch, Kψ and Cψ are 1.
        ShowTab(2)
        For Each strName In {"Ch", "Kpsi", "CV"}
            Assert.Equal({"1.000", "1.000"}, {Box(strName, True), Box(strName, False)})
        Next
        ' The rating's dynamic and hardness ratio factors (as the sizing window's Kv and CH boxes set them).
        For Each s As Spur In {objSpurGear1, objSpurGear2}
            s.dblKv = 1.1 : s.dblCH = 1.05
        Next
        ShowTab(3)
        ClickOn(btnSpurSizingRefresh)
        Assert.Equal({"1.050", "1.050"}, {Box("HardnessRatioFactor", True), Box("HardnessRatioFactor", False)})
        Assert.Equal({"1.100", "1.100"}, {Box("Kv", True), Box("Kv", False)})
        ShowTab(2)
        ' Helical 30°, 10 normal pitch at the standard centre distance: sin ψb = sin 30° cos 20° →
        ' ψb = 28.0243°; ω = atan(tan ψb sin 20°) = 10.3143°; Ch = 1 / (1 − √(0.103143 × 0.896857))
        ' = 1.437; Kψ = cos ψ cos ψr = cos² 30° = 0.750; Cψ = 1.
        For Each s As Spur In {objSpurGear1, objSpurGear2}
            s.Helix_Angle = "30"
            s.Pitch_Diametral_Normal = "10"
        Next
        ClickOn(btnSpurSizingRefresh)
        Assert.Equal({"1.437", "1.437"}, {Box("Ch", True), Box("Ch", False)})
        Assert.Equal({"0.750", "0.750"}, {Box("Kpsi", True), Box("Kpsi", False)})
        Assert.Equal({"1.000", "1.000"}, {Box("CV", True), Box("CV", False)})
    End Sub

    <Fact>
    Public Sub TipLoadedJTakesTheNormalOverLoadAngleCosine()
        ' 21/47 teeth, 10 diametral pitch, load at the tip: AGMA 908 Y = sF² cos φn / (6 hF cos φL) P
        ' (the cosines the other way round give 0.2163 / 0.2581, about 14 % low).
        objSpurGear1.Number_of_teeth = "21" : objSpurGear2.Number_of_teeth = "47"
        ShowTab(2)
        ClickOn(btnSpurSizingRefresh)
        Assert.Equal({"0.2504", "0.2764"}, {Box("J_GeometryFactorBending", True), Box("J_GeometryFactorBending", False)})
    End Sub

End Class
