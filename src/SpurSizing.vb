Imports System.ComponentModel
Imports System.Math

''' <summary>
''' Tooth strength of one gear of the spur mesh (objSpurSizingp for the pinion objSpurGear1,
''' objSpurSizingg for the gear objSpurGear2). The critical root section is found by the 30°
''' tangent method of ISO 6336-3 (method B) on the virtual spur gear; the Lewis parabola, form
''' factor, stress correction (Dolan-Broghamer) and AGMA 2001 bending and pitting values follow
''' from it. Lengths are worked in inches, loads in lbf, stresses in psi.
''' </summary>
Public Class SpurSizing

    Private m_blnPinion As Boolean = True
    ' The transmitted tangential load of the mesh, one for the pinion and the gear.
    Private Shared m_dblToothLoad As Double = 100
    Private m_blnUseMinimumToothThickness As Boolean
    ' Results of Recalculate
    Private m_dblsF, m_dblhF, m_dbloF, m_dblLoadAngle, m_dblLoadRadius, m_dblRootRadius As Double
    Private m_dblY, m_dblKf, m_dblJ, m_dblCh, m_dblKpsi, m_dblmN, m_dblmF As Double
    Private m_dblParabola() As Double = New Double() {}
    Private m_dblParabolaOvershoot() As Double = New Double() {}

    ''' <summary>True for the pinion's sizing, False for the gear's.</summary>
    <Browsable(False)> Public Property blnPinion As Boolean
        Get
            Return m_blnPinion
        End Get
        Set(value As Boolean)
            m_blnPinion = value
        End Set
    End Property

    ''' <summary>The gear sized here.</summary>
    <Browsable(False)> Public ReadOnly Property myS As Spur
        Get
            Return If(m_blnPinion, DefaultGTX.objSpurGear1, DefaultGTX.objSpurGear2)
        End Get
    End Property

    ''' <summary>Its mate.</summary>
    <Browsable(False)> Public ReadOnly Property myMate As Spur
        Get
            Return If(m_blnPinion, DefaultGTX.objSpurGear2, DefaultGTX.objSpurGear1)
        End Get
    End Property

    ''' <summary>Its assembly position, which holds its speed (the gear's follows the pinion's and the tooth ratio).</summary>
    Private ReadOnly Property myAP As AssyPosition
        Get
            Return If(m_blnPinion, objAPSpurGear1, objAPSpurGear2)
        End Get
    End Property

#Region "Inputs"
    <Browsable(False)> Public Property dblRPM As Double
        Get
            Return myAP.dblRPM
        End Get
        Set(value As Double)
            If value >= 0 Then myAP.dblRPM = value
        End Set
    End Property

    Public Property RPM As String
        Get
            Return Format(dblRPM, "#,##0.0")
        End Get
        Set(value As String)
            Dim d As Double, ok As Boolean
            ExtractSimpleValue(Replace(value, ",", ""), d, 4, ok)
            If ok Then dblRPM = d
        End Set
    End Property

    ''' <summary>Transmitted tangential load Wt, lbf.</summary>
    <Browsable(False)> Public Property dblToothLoad As Double
        Get
            Return m_dblToothLoad
        End Get
        Set(value As Double)
            If value >= 0 Then m_dblToothLoad = value
        End Set
    End Property

    Public Property ToothLoad As String
        Get
            Return Format(m_dblToothLoad, "#,##0.0") & " lbf"
        End Get
        Set(value As String)
            Dim d As Double, ok As Boolean
            ExtractSimpleValue(Replace(Replace(value, "lbf", ""), ",", ""), d, 4, ok)
            If ok Then dblToothLoad = d
        End Set
    End Property

    <Browsable(False)> Public Property UseMinimumToothThickness As Boolean
        Get
            Return m_blnUseMinimumToothThickness
        End Get
        Set(value As Boolean)
            m_blnUseMinimumToothThickness = value
        End Set
    End Property
#End Region

#Region "Speed, power, torque"
    ''' <summary>Pitch diameter in inches.</summary>
    Private ReadOnly Property dblD As Double
        Get
            Return myS.dblPitchDiameter / myS.Inch
        End Get
    End Property

    ''' <summary>Pitch line velocity V = π d n / 12, ft/min.</summary>
    <Browsable(False)> Public ReadOnly Property dblPitchLineVelocity As Double
        Get
            Return PI * dblD * dblRPM / 12
        End Get
    End Property

    Public ReadOnly Property PitchLineVelocity As String
        Get
            Return Format(dblPitchLineVelocity, "#,##0.0") & " ft/min"
        End Get
    End Property

    ''' <summary>Power Wt·V / 33000, hp.</summary>
    <Browsable(False)> Public ReadOnly Property dblHorsePower As Double
        Get
            Return m_dblToothLoad * dblPitchLineVelocity / 33000
        End Get
    End Property

    Public Property HorsePower As String
        Get
            Return Format(dblHorsePower, "#,##0.000") & " hp"
        End Get
        Set(value As String)
            Dim d As Double, ok As Boolean
            ExtractSimpleValue(Replace(Replace(value, "hp", ""), ",", ""), d, 4, ok)
            If ok AndAlso dblPitchLineVelocity > 0 Then dblToothLoad = d * 33000 / dblPitchLineVelocity
        End Set
    End Property

    ''' <summary>Torque Wt·d/2, lb·in.</summary>
    <Browsable(False)> Public ReadOnly Property dblTorque As Double
        Get
            Return m_dblToothLoad * dblD / 2
        End Get
    End Property

    Public Property Torque As String
        Get
            Return Format(dblTorque, "#,##0.0") & " lb-in"
        End Get
        Set(value As String)
            Dim d As Double, ok As Boolean
            ExtractSimpleValue(Replace(Replace(value, "lb-in", ""), ",", ""), d, 4, ok)
            If ok AndAlso dblD > 0 Then dblToothLoad = 2 * d / dblD
        End Set
    End Property

    ''' <summary>The torque of this gear (the panel's pinion and gear columns).</summary>
    Public ReadOnly Property Transmitted_Pinion_Torque_T As String
        Get
            Return Torque
        End Get
    End Property

    ''' <summary>The dynamic factor Kv of the rating.</summary>
    Public ReadOnly Property Kv As String
        Get
            Return Format(myS.dblKv, "0.000")
        End Get
    End Property

    ''' <summary>The hardness ratio factor CH of the rating.</summary>
    Public ReadOnly Property HardnessRatioFactor As String
        Get
            Return Format(myS.dblCH, "0.000")
        End Get
    End Property
#End Region

#Region "Critical section"
    ''' <summary>
    ''' Works out the critical section (ISO 6336-3 method B) and the values that depend on it.
    ''' </summary>
    Public Sub Recalculate()
        Dim S As Spur = myS, M As Spur = myMate
        m_dblsF = 0 : m_dblhF = 0 : m_dbloF = 0 : m_dblLoadAngle = 0 : m_dblY = 0 : m_dblKf = 0 : m_dblJ = 0
        m_dblParabola = New Double() {} : m_dblParabolaOvershoot = New Double() {}
        If S Is Nothing OrElse S.External_Internal_Rack <> Spur.ExternalInternalRack.External Then Return

        Dim mn As Double = 1 / S.dblNormalPitch                       ' normal module, in
        Dim an As Double = S.dblNormalPressureAngle * PI / 180
        Dim at As Double = S.dblPressureAngle * PI / 180
        Dim beta As Double = S.dblHelicalAngle * PI / 180
        Dim betab As Double = Asin(Sin(beta) * Cos(an))
        Dim zn As Double = S.intNumberOfTeeth / (Cos(betab) ^ 2 * Cos(beta))
        Dim x As Double = S.dblAddModCoef
        If m_blnUseMinimumToothThickness Then x -= (S.dblToothThickness - S.dblToothThicknessMinimum) / S.Inch / (2 * Tan(an) * mn / Cos(beta)) * Cos(beta)
        Dim hfP As Double = (S.dblAddendumCoef + S.dblClearanceCoef) * mn
        Dim rhofP As Double = S.dblFilletCoef * mn
        If objAPSpurGear2 IsNot Nothing AndAlso objAPSpurGear2.intUseHobTipAsMinRadius = 1 Then rhofP = Max(rhofP, S.dblToothTipRadius / S.Inch)

        Dim E As Double = PI / 4 * mn - hfP * Tan(an) - (1 - Sin(an)) * rhofP / Cos(an)
        Dim G As Double = rhofP / mn - hfP / mn + x
        Dim H As Double = 2 / zn * (PI / 2 - E / mn) - PI / 3
        Dim theta As Double = PI / 6
        For i As Integer = 1 To 50
            theta = 2 * G / zn * Tan(theta) - H
        Next
        Dim sFn As Double = mn * (zn * Sin(PI / 3 - theta) + Sqrt(3) * (G / Cos(theta) - rhofP / mn))
        m_dbloF = mn * (rhofP / mn + 2 * G ^ 2 / (Cos(theta) * (zn * Cos(theta) ^ 2 - 2 * G)))

        ' Load point: the tip, or the highest point of single tooth contact.
        Dim d As Double = S.dblPitchDiameter / S.Inch
        Dim rb As Double = S.dblBaseDiameter / S.Inch / 2
        Dim rL As Double = S.dblMajorDiameterForLineOfAction / S.Inch / 2
        If S.intLoadingType = LoadingType.Load_at_HPSTC AndAlso M IsNot Nothing AndAlso M.External_Internal_Rack = Spur.ExternalInternalRack.External Then
            Dim C As Double = (S.dblPitchDiameter / S.Inch + M.dblPitchDiameter / M.Inch) / 2
            If objAPSpurGear2 IsNot Nothing Then
                Dim dblCA As Double = objAPSpurGear2.dblCenterDistanceActual / S.Inch
                If dblCA > 0 Then C = dblCA
            End If
            Dim rbM As Double = M.dblBaseDiameter / M.Inch / 2, raM As Double = M.dblMajorDiameterForLineOfAction / M.Inch / 2
            Dim aw As Double = Acos(Min(1, (rb + rbM) / C))
            Dim pb As Double = PI * 2 * rb / S.intNumberOfTeeth
            Dim L As Double = C * Sin(aw) - Sqrt(Max(0, raM ^ 2 - rbM ^ 2)) + pb
            If L > 0 Then rL = Min(rL, Sqrt(rb ^ 2 + L ^ 2))
        End If
        m_dblLoadRadius = rL
        ' Same point on the virtual gear.
        Dim dn As Double = zn * mn
        Dim den As Double = dn + 2 * rL - d
        Dim dbn As Double = dn * Cos(an)
        Dim aen As Double = Acos(Min(1, dbn / den))
        Dim gammae As Double = (PI / 2 + 2 * x * Tan(an)) / zn + Formulas.INV(an) - Formulas.INV(aen)
        Dim aFen As Double = aen - gammae
        Dim hFe As Double = mn / 2 * ((Cos(gammae) - Sin(gammae) * Tan(aFen)) * den / mn - zn * Cos(PI / 3 - theta) - G / Cos(theta) + rhofP / mn)

        m_dblsF = sFn : m_dblhF = hFe : m_dblLoadAngle = aFen
        m_dblRootRadius = S.dblMinorDiameter / S.Inch / 2

        ' Lewis form factor (per diametral pitch) and Dolan-Broghamer stress correction.
        m_dblY = sFn ^ 2 * Cos(an) / (6 * hFe * Cos(aFen)) / mn
        Dim dblHc As Double = 0.34 - 0.458366 * an, dblLc As Double = 0.316 - 0.458366 * an, dblMc As Double = 0.29 + 0.458366 * an
        m_dblKf = dblHc + (sFn / m_dbloF) ^ dblLc * (sFn / hFe) ^ dblMc

        ' Helical factor from the inclination ω of the contact line (degrees), helix angle factor
        ' Kψ = cos ψ cos ψr (ψr at the operating pitch diameter), face contact ratio and load
        ' sharing ratio.
        Dim w As Double = Atan(Tan(betab) * Sin(an)) * 180 / PI
        m_dblCh = If(w > 0.0001, 1 / (1 - Sqrt(w / 100 * (1 - w / 100))), 1)
        Dim dblTanR As Double = Tan(beta)
        If objAPSpurGear2 IsNot Nothing AndAlso objAPSpurGear2.dblPitchDiameterOperating(False) > 0 Then dblTanR *= objAPSpurGear2.dblPitchDiameterOperating(False) / DefaultGTX.objSpurGear1.dblPitchDiameter
        m_dblKpsi = Cos(beta) * Cos(Atan(dblTanR))
        Dim F As Double = Min(S.dblFaceWidth / S.Inch, If(M Is Nothing, S.dblFaceWidth / S.Inch, M.dblFaceWidth / M.Inch))
        If w > 0.0001 Then
            m_dblmF = F * Sin(beta) / (PI * mn)
            Dim Z As Double = PI * mn * Cos(an) * 1.5
            If objAPSpurGear2 IsNot Nothing Then Z = Max(Z, objAPSpurGear2.dblLengthLineofAction / S.Inch)
            m_dblmN = If(m_dblmF >= 2, PI * mn * Cos(an) / (0.95 * Z), 1)
        Else
            m_dblmF = 0
            m_dblmN = 1
        End If
        m_dblJ = m_dblY * m_dblKpsi * m_dblCh / (m_dblKf * m_dblmN)

        ' Lewis parabola: vertex at the load point on the tooth centre line, through the two
        ' tangent points ±sF/2 lying hF below it; the overshoot runs on to the root circle.
        Dim a2 As Double = hFe / (sFn / 2) ^ 2
        Dim lst As New List(Of Double), lstO As New List(Of Double)
        For i As Integer = -10 To 10
            Dim xp As Double = sFn / 2 * i / 10
            lst.Add(xp) : lst.Add(rL - a2 * xp ^ 2)
        Next
        Dim xEnd As Double = Sqrt(Max(0, (rL - m_dblRootRadius) / a2))
        For i As Integer = 0 To 10
            Dim xp As Double = sFn / 2 + (xEnd - sFn / 2) * i / 10
            lstO.Add(xp) : lstO.Add(rL - a2 * xp ^ 2)
        Next
        m_dblParabola = lst.ToArray
        m_dblParabolaOvershoot = lstO.ToArray
    End Sub

    ''' <summary>
    ''' Parabola data for the drawing: the load radius, the parabola coefficient (y = start − a·x²),
    ''' the radius of the critical section, the fillet radius there, the root radius and the half
    ''' thickness at the critical section; all in inches, zero when no section could be found.
    ''' </summary>
    Public Sub GetToothThicknessAtCriticalPoint(ByVal blnRecalculate As Boolean, ByRef critStart As Double, ByRef critA2 As Double, ByRef critZ As Double, ByRef critR As Double, ByRef critIr2 As Double, ByRef critXR As Double, ByVal intMethod As Integer)
        If blnRecalculate Then Recalculate()
        If m_dblsF <= 0 Or m_dblhF <= 0 Then
            critStart = 0 : critA2 = 0 : critZ = 0 : critR = 0 : critIr2 = 0 : critXR = 0
            Return
        End If
        critStart = m_dblLoadRadius
        critA2 = m_dblhF / (m_dblsF / 2) ^ 2
        critZ = m_dblLoadRadius - m_dblhF
        critR = m_dbloF
        critIr2 = m_dblRootRadius
        critXR = m_dblsF / 2
    End Sub

    <Browsable(False)> Public ReadOnly Property dblMyParabola As Double()
        Get
            Return m_dblParabola
        End Get
    End Property

    <Browsable(False)> Public ReadOnly Property dblMyParabolaOvershoot As Double()
        Get
            Return m_dblParabolaOvershoot
        End Get
    End Property
#End Region

#Region "Results"
    Public ReadOnly Property sF_ToothThicknessAtCriticalSection As String
        Get
            Return Format(m_dblsF, "0.0000") & " in"
        End Get
    End Property

    Public ReadOnly Property hF_HeightofLewisParabola As String
        Get
            Return Format(m_dblhF, "0.0000") & " in"
        End Get
    End Property

    Public ReadOnly Property oF_MinRadOfCurvature As String
        Get
            Return Format(m_dbloF, "0.0000") & " in"
        End Get
    End Property

    ''' <summary>Angle of the load line to the normal of the tooth centre line at the load point.</summary>
    Public ReadOnly Property LoadPAdeg As String
        Get
            Return Format(m_dblLoadAngle * 180 / PI, "0.000") & "°"
        End Get
    End Property

    Public ReadOnly Property Y_ToothFormFactor As String
        Get
            Return Format(m_dblY, "0.0000")
        End Get
    End Property

    <Browsable(False)> Public ReadOnly Property dblY As Double
        Get
            Return m_dblY
        End Get
    End Property

    Public ReadOnly Property Kf_StressCorrectionFactor As String
        Get
            Return Format(m_dblKf, "0.0000")
        End Get
    End Property

    <Browsable(False)> Public ReadOnly Property dblJ As Double
        Get
            Return m_dblJ
        End Get
    End Property

    Public ReadOnly Property J_GeometryFactorBending As String
        Get
            Return Format(m_dblJ, "0.0000")
        End Get
    End Property

    Public ReadOnly Property Ch As String
        Get
            Return Format(m_dblCh, "0.000")
        End Get
    End Property

    Public ReadOnly Property mN As String
        Get
            Return Format(m_dblmN, "0.000")
        End Get
    End Property

    Public ReadOnly Property mF As String
        Get
            Return Format(m_dblmF, "0.000")
        End Get
    End Property

    ''' <summary>Area of the critical section, sF × F, in².</summary>
    Public ReadOnly Property ToothThicknessArea As String
        Get
            Return Format(m_dblsF * myS.dblFaceWidth / myS.Inch, "0.0000") & " in²"
        End Get
    End Property

    ''' <summary>AGMA 2001 bending stress st = Wt Ko Kv Ks Pd Km / (F J), psi.</summary>
    <Browsable(False)> Public ReadOnly Property dblToothThicknessPSIactual As Double
        Get
            Dim S As Spur = myS
            If m_dblJ <= 0 Then Return 0
            Return m_dblToothLoad * S.dblKo * S.dblKv * S.dblKs * S.dblDiametralPitch * S.dblKm / (S.dblFaceWidth / S.Inch * m_dblJ)
        End Get
    End Property

    Public ReadOnly Property ToothThicknessPSIactual As String
        Get
            Return Format(dblToothThicknessPSIactual, "#,##0.0")
        End Get
    End Property

    ''' <summary>Helix angle factor Kψ.</summary>
    Public ReadOnly Property Kpsi As String
        Get
            Return Format(m_dblKpsi, "0.000")
        End Get
    End Property

    ''' <summary>Helical overlap factor Cψ: 1 for spur and helical sets alike, as J takes no overlap gain.</summary>
    Public ReadOnly Property CV As String
        Get
            Return Format(1, "0.000")
        End Get
    End Property

    ''' <summary>Allowable bending stress: safe bending stress × ZN / (KT KR), psi.</summary>
    <Browsable(False)> Public ReadOnly Property dblToothThicknessPSIcap As Double
        Get
            Dim S As Spur = myS
            Return S.sngSafeBendingStressPSI * S.dblZN / (S.dblKT * S.dblKR)
        End Get
    End Property

    Public ReadOnly Property ToothThicknessPSIcap As String
        Get
            Return Format(dblToothThicknessPSIcap, "#,##0.0")
        End Get
    End Property

    ''' <summary>Tangential load at which the bending stress reaches the allowable, lbf.</summary>
    <Browsable(False)> Public ReadOnly Property dblToothLoadSafe As Double
        Get
            Dim S As Spur = myS
            Return dblToothThicknessPSIcap * S.dblFaceWidth / S.Inch * m_dblJ / (S.dblKo * S.dblKv * S.dblKs * S.dblDiametralPitch * S.dblKm)
        End Get
    End Property

    Public ReadOnly Property ToothLoadSafe As String
        Get
            Return Format(dblToothLoadSafe, "#,##0.0") & " lbf"
        End Get
    End Property

    ''' <summary>Pitting geometry factor I = cos φt sin φt / (2 mN) · mG / (mG ± 1).</summary>
    Public Function dblI() As Double
        Dim p As Spur = DefaultGTX.objSpurGear1, g As Spur = DefaultGTX.objSpurGear2
        Dim at As Double = p.dblPressureAngle * PI / 180
        If objAPSpurGear2 IsNot Nothing Then
            Dim dOp As Double = objAPSpurGear2.dblPitchDiameterOperating(False)
            If dOp > p.dblBaseDiameter Then at = Acos(p.dblBaseDiameter / dOp)
        End If
        Dim mG As Double = g.intNumberOfTeeth / p.intNumberOfTeeth
        Dim dblRatio As Double = If(g.External_Internal_Rack = Spur.ExternalInternalRack.Internal, mG / (mG - 1), mG / (mG + 1))
        Return Cos(at) * Sin(at) / (2 * If(m_dblmN > 0, m_dblmN, 1)) * dblRatio
    End Function

    Public ReadOnly Property I_GeometryFactorPitting As String
        Get
            Return Format(dblI(), "0.0000")
        End Get
    End Property

    ''' <summary>Allowable load-stress K factor: (sac ZN CH / (SH KT KR Cp))² I / (Ko Kv Ks Km Cf).</summary>
    <Browsable(False)> Public ReadOnly Property dblKac As Double
        Get
            Dim S As Spur = myS
            Dim dblCp As Double = S.dblCp
            If dblCp = 0 Then Return 0
            Return (S.dblSac * S.dblZN * S.dblCH / (S.dblSH * S.dblKT * S.dblKR * dblCp)) ^ 2 * dblI() / (S.dblKo * S.dblKv * S.dblKs * S.dblKm * S.dblCf)
        End Get
    End Property
#End Region

End Class
