' Holds spur-gear settings layered on Materials: tooth thickness tolerance entry, keyway,
' crowning, fillet and clearance coefficients, planet and patterning options, and AGMA-class
' workmanship tolerances. Many values live in two packed arrays, m_intStream and m_dblStream,
' addressed by fixed index, so every property using the same slot shares that state. The arrays
' must already exist with enough elements before any slot is read. Derived properties choose their
' result from Gear_Standard, AGMA class, pitch diameter or Manufacturing_Method, and fall back to
' stored fields when no fixed value applies. Several getters write defaults back into the arrays
' while reading, and the keyway setter also changes user interface controls.
Option Strict On
Option Explicit On

#Region " Imports "

Imports System.ComponentModel
Imports System.Math

#End Region

<Serializable()> Partial Public Class Spur
    Inherits Materials

#Region " Class Variables "

    ''' <summary>
    ''' Backing value used only when Gear_Standard is not one of the three company standards; under
    ''' those, dblClearanceAdditional reads from the options objects instead.
    ''' </summary>
    Private m_dblClearanceAdditional As Double  'Additional Clearance
    ''' <summary>
    ''' Returned for Custom_Coefficients, Free_Form and any standard not listed in dblFilletCoef;
    ''' every other standard gets a fixed or option-supplied value, and this field is ignored.
    ''' </summary>
    Private m_dblFilletCoef As Double           '(Bs/m)*1/2
    ''' <summary>
    ''' Kept as a Short but exposed as Integer through intPlanetSerialized, so values outside the
    ''' Short range fail in CShort when assigned.
    ''' </summary>
    Private m_intPlanetSerialized As Short      'Planet Serialized
    Private m_dblHelicalAngle As Double         'Helical Angle
    Private m_KeywayPosition As KeywayPos       'Keyway Position
    ''' <summary>
    ''' Only read here, through PlanetModeLegacy; no property in this class assigns it.
    ''' </summary>
    Private m_PlanetMode As Options.PlanetMode  '= Legacy Enumeration
    ''' <summary>
    ''' Decides how many teeth intTeethToPattern reports: none, at most ten, or all of them.
    ''' </summary>
    Private m_TeethToPattern As TeethToPattern

    ''' <summary>
    ''' Packed integer slots by index: 3 holds the manual DIN tolerance in micrometres, 7 the sketch
    ''' count, 14 the Recalculate flag, 15 the keyway type and 16 the RecalculateMTT flag.
    ''' </summary>
    Private m_intStream() As Integer
    ''' <summary>
    ''' Packed double slots by index: 0 holds the hob protuberance and 4 the crowning drop.
    ''' </summary>
    Private m_dblStream() As Double

#End Region

#Region " Properties "

#Region "Read/Write Properties"

    <Category("j Tolerances DIN"), Description("Sets the tooth thickness tolerance according to DIN 3967 for this component.")>
    Public Property Tooth_Thickness_Tolerance() As String
        Get
            ' The displayed value is the DIN lookup or manual value with the micrometre suffix
            ' appended; other standards show a fixed text because the tolerance itself is not kept
            ' for them.
            If Gear_Standard = Standards.DIN_867 Then
                Return intDINToothThicknessTolerance.ToString & um
            Else
                Return "n/a"
            End If
        End Get

        Set(ByVal value As String)
            ' Under DIN the entry is in micrometres and is accepted only with no tolerance series
            ' selected. Otherwise intDINToothThicknessTolerance comes from the series tables and
            ' the manual value would be ignored.
            If Gear_Standard = Standards.DIN_867 Then
                If Series_Tolerance = "none" Then
                    Dim dblResult As Double
                    Dim blnOK As Boolean

                    ' The unit suffix is stripped before parsing so that both "50" and "50" plus
                    ' the suffix parse the same way; blnOK reports whether ExtractLinearValue
                    ' produced a usable number.
                    value = Replace(value, um, "")
                    ExtractLinearValue(value, dblResult, 5, um, blnOK)

                    If blnOK Then
                        ' Writing here goes through the intDINToothThicknessTolerance setter,
                        ' which stores it in slot 3 only if it lies between 0 and 10000.
                        intDINToothThicknessTolerance = CInt(dblResult)

                        ' The division by 1000 turns micrometres into the thickness unit: entering
                        ' 50 against a tooth thickness of 3.000 gives a minimum of 2.950.
                        dblToothThicknessMinimum = dblToothThickness - dblResult / 1000
                    End If
                Else
                    MessageBox.Show("To change this value the Tolerance Series must be set to 'none'.", "GearTrax", MessageBoxButtons.OK)
                End If
            Else
                ' For non-DIN standards the entry is read in the current LengthUnits and
                ' subtracted directly, so only the minimum thickness changes and no tolerance
                ' value is stored. This is allowed only when no AGMA class is selected.
                If AGMA_Class = AGMA.none Then
                    Dim dblResult As Double
                    Dim blnOK As Boolean

                    ExtractLinearValue(value, dblResult, 5, LengthUnits, blnOK)

                    If blnOK Then
                        dblToothThicknessMinimum = dblToothThickness - dblResult
                    End If
                Else
                    MessageBox.Show("To change this value the AGMA Class must be set to 'none'.", "GearTrax", MessageBoxButtons.OK)
                End If
            End If
        End Set
    End Property

    <Category("z Hub Data"), Description("Specifies the type of keyway, if any.")>
    Overrides Property Keyway() As HubBore.BoreKeyway
        Get
            ' A zero slot is treated as unset and replaced with 1, which is written back, so
            ' reading Keyway can change the stored state.
            If m_intStream(15) = 0 Then
                m_intStream(15) = 1
            End If
            Return CType(m_intStream(15), HubBore.BoreKeyway)
        End Get
        Set(ByVal value As HubBore.BoreKeyway)
            ' A locked component ignores the assignment entirely, including the control updates
            ' below.
            If Not blnLocked Then
                m_intStream(15) = CInt(value)
                ' blnIsMePinion picks which pair of keyseat depth and width text boxes to change.
                ' Only Non_Standard makes them editable, since the other keyway types leave depth
                ' and width to be set some other way.
                If blnIsMePinion Then
                    If value = HubBore.BoreKeyway.Non_Standard Then
                        Module1.txtSpurKeyseatDepthp.IsReadOnly = False
                        Module1.txtSpurKeyseatWidthp.IsReadOnly = False
                    Else
                        Module1.txtSpurKeyseatDepthp.IsReadOnly = True
                        Module1.txtSpurKeyseatWidthp.IsReadOnly = True
                    End If
                Else
                    If value = HubBore.BoreKeyway.Non_Standard Then
                        Module1.txtSpurKeyseatDepthg.IsReadOnly = False
                        Module1.txtSpurKeyseatWidthg.IsReadOnly = False
                    Else
                        Module1.txtSpurKeyseatDepthg.IsReadOnly = True
                        Module1.txtSpurKeyseatWidthg.IsReadOnly = True
                    End If
                End If
            End If
        End Set
    End Property

    <Category("z Hub Data"), Description("Sets the angular position of the keyway relative to the Tooth Center or the Space Center.")>
    Property Keyway_Position() As KeywayPos
        Get
            ' Plain field-backed value with no validation or lock check.
            Return m_KeywayPosition
        End Get
        Set(ByVal value As KeywayPos)
            m_KeywayPosition = value
        End Set
    End Property

#End Region

#Region " Read Only Properties"

    ''' <summary>
    ''' Chooses the tolerance in micrometres from the DIN series. Series "21" to "30" each map pitch
    ''' diameter bands in millimetres to fixed values, "none" returns the manual value in slot 3,
    ''' and an unknown series gives 0.
    ''' </summary>
    <Browsable(False)>
    Property intDINToothThicknessTolerance() As Integer
        Get
            Dim intResult As Integer
            Select Case strDINToleranceSeries
                Case "21"
                    ' The Case Is tests run top to bottom, so the first upper bound at or above
                    ' the diameter wins. For example, series "25" with a 100 mm pitch diameter
                    ' falls in the 125 band and gives 40, while exactly 50 mm gives 30. Diameters
                    ' above 10000 mm give 0.
                    Select Case dblPitchDiameterMM
                        Case Is <= 10
                            intResult = 3
                        Case Is <= 50
                            intResult = 5
                        Case Is <= 125
                            intResult = 6
                        Case Is <= 280
                            intResult = 8
                        Case Is <= 560
                            intResult = 10
                        Case Is <= 1000
                            intResult = 12
                        Case Is <= 1600
                            intResult = 16
                        Case Is <= 2500
                            intResult = 20
                        Case Is <= 4000
                            intResult = 25
                        Case Is <= 6300
                            intResult = 30
                        Case Is <= 10000
                            intResult = 40
                        Case Else
                            intResult = 0
                    End Select
                Case "22"
                    Select Case dblPitchDiameterMM
                        Case Is <= 10
                            intResult = 5
                        Case Is <= 50
                            intResult = 8
                        Case Is <= 125
                            intResult = 10
                        Case Is <= 280
                            intResult = 12
                        Case Is <= 560
                            intResult = 16
                        Case Is <= 1000
                            intResult = 20
                        Case Is <= 1600
                            intResult = 25
                        Case Is <= 2500
                            intResult = 30
                        Case Is <= 4000
                            intResult = 40
                        Case Is <= 6300
                            intResult = 50
                        Case Is <= 10000
                            intResult = 60
                        Case Else
                            intResult = 0
                    End Select
                Case "23"
                    Select Case dblPitchDiameterMM
                        Case Is <= 10
                            intResult = 8
                        Case Is <= 50
                            intResult = 12
                        Case Is <= 125
                            intResult = 16
                        Case Is <= 280
                            intResult = 20
                        Case Is <= 560
                            intResult = 25
                        Case Is <= 1000
                            intResult = 30
                        Case Is <= 1600
                            intResult = 40
                        Case Is <= 2500
                            intResult = 50
                        Case Is <= 4000
                            intResult = 60
                        Case Is <= 6300
                            intResult = 80
                        Case Is <= 10000
                            intResult = 100
                        Case Else
                            intResult = 0
                    End Select
                Case "24"
                    Select Case dblPitchDiameterMM
                        Case Is <= 10
                            intResult = 12
                        Case Is <= 50
                            intResult = 20
                        Case Is <= 125
                            intResult = 25
                        Case Is <= 280
                            intResult = 30
                        Case Is <= 560
                            intResult = 40
                        Case Is <= 1000
                            intResult = 50
                        Case Is <= 1600
                            intResult = 60
                        Case Is <= 2500
                            intResult = 80
                        Case Is <= 4000
                            intResult = 100
                        Case Is <= 6300
                            intResult = 130
                        Case Is <= 10000
                            intResult = 160
                        Case Else
                            intResult = 0
                    End Select
                Case "25"
                    Select Case dblPitchDiameterMM
                        Case Is <= 10
                            intResult = 20
                        Case Is <= 50
                            intResult = 30
                        Case Is <= 125
                            intResult = 40
                        Case Is <= 280
                            intResult = 50
                        Case Is <= 560
                            intResult = 60
                        Case Is <= 1000
                            intResult = 80
                        Case Is <= 1600
                            intResult = 100
                        Case Is <= 2500
                            intResult = 130
                        Case Is <= 4000
                            intResult = 160
                        Case Is <= 6300
                            intResult = 200
                        Case Is <= 10000
                            intResult = 250
                        Case Else
                            intResult = 0
                    End Select
                Case "26"
                    Select Case dblPitchDiameterMM
                        Case Is <= 10
                            intResult = 30
                        Case Is <= 50
                            intResult = 50
                        Case Is <= 125
                            intResult = 60
                        Case Is <= 280
                            intResult = 80
                        Case Is <= 560
                            intResult = 100
                        Case Is <= 1000
                            intResult = 130
                        Case Is <= 1600
                            intResult = 160
                        Case Is <= 2500
                            intResult = 200
                        Case Is <= 4000
                            intResult = 250
                        Case Is <= 6300
                            intResult = 300
                        Case Is <= 10000
                            intResult = 400
                        Case Else
                            intResult = 0
                    End Select
                Case "27"
                    Select Case dblPitchDiameterMM
                        Case Is <= 10
                            intResult = 50
                        Case Is <= 50
                            intResult = 80
                        Case Is <= 125
                            intResult = 100
                        Case Is <= 280
                            intResult = 130
                        Case Is <= 560
                            intResult = 160
                        Case Is <= 1000
                            intResult = 200
                        Case Is <= 1600
                            intResult = 250
                        Case Is <= 2500
                            intResult = 300
                        Case Is <= 4000
                            intResult = 400
                        Case Is <= 6300
                            intResult = 500
                        Case Is <= 10000
                            intResult = 600
                        Case Else
                            intResult = 0
                    End Select
                Case "28"
                    Select Case dblPitchDiameterMM
                        Case Is <= 10
                            intResult = 80
                        Case Is <= 50
                            intResult = 130
                        Case Is <= 125
                            intResult = 160
                        Case Is <= 280
                            intResult = 200
                        Case Is <= 560
                            intResult = 250
                        Case Is <= 1000
                            intResult = 300
                        Case Is <= 1600
                            intResult = 400
                        Case Is <= 2500
                            intResult = 500
                        Case Is <= 4000
                            intResult = 600
                        Case Is <= 6300
                            intResult = 800
                        Case Is <= 10000
                            intResult = 1000
                        Case Else
                            intResult = 0
                    End Select
                Case "29"
                    Select Case dblPitchDiameterMM
                        Case Is <= 10
                            intResult = 130
                        Case Is <= 50
                            intResult = 200
                        Case Is <= 125
                            intResult = 250
                        Case Is <= 280
                            intResult = 300
                        Case Is <= 560
                            intResult = 400
                        Case Is <= 1000
                            intResult = 500
                        Case Is <= 1600
                            intResult = 600
                        Case Is <= 2500
                            intResult = 800
                        Case Is <= 4000
                            intResult = 1000
                        Case Is <= 6300
                            intResult = 1300
                        Case Is <= 10000
                            intResult = 1600
                        Case Else
                            intResult = 0
                    End Select
                Case "30"
                    Select Case dblPitchDiameterMM
                        Case Is <= 10
                            intResult = 200
                        Case Is <= 50
                            intResult = 300
                        Case Is <= 125
                            intResult = 400
                        Case Is <= 280
                            intResult = 500
                        Case Is <= 560
                            intResult = 600
                        Case Is <= 1000
                            intResult = 800
                        Case Is <= 1600
                            intResult = 1000
                        Case Is <= 2500
                            intResult = 1300
                        Case Is <= 4000
                            intResult = 1600
                        Case Is <= 6300
                            intResult = 2000
                        Case Is <= 10000
                            intResult = 2400
                        Case Else
                            intResult = 0
                    End Select
                Case "none"
                    ' Manual value written by the setter below, usually through
                    ' Tooth_Thickness_Tolerance.
                    intResult = m_intStream(3)
                Case Else
                    intResult = 0
            End Select
            Return intResult
        End Get

        Set(ByVal value As Integer)
            'DIN 3967 Table 3
            If value >= 0 And value <= 10000 Then
                ' IsDirty is raised only on a real change. Values below 0 or above 10000 are
                ' dropped silently and leave the slot as it was.
                If m_intStream(3) <> value Then
                    Me.IsDirty = True
                End If

                m_intStream(3) = value

            End If
        End Set
    End Property

    <Browsable(False)>
    Property dblHobProtuberance() As Double
        Get
            ' Internal gears and racks always report 0, but the stored slot keeps its value, so
            ' switching back to External restores it.
            If External_Internal_Rack = ExternalInternalRack.External Then
                Return m_dblStream(0)
            Else
                Return 0
            End If
        End Get
        Set(ByVal value As Double)
            ' Assignments made while locked are discarded.
            If Not blnLocked Then
                m_dblStream(0) = value
            End If
        End Set
    End Property

    <Browsable(False)>
    Property dblCrowningDrop() As Double
        Get
            ' Like dblHobProtuberance, non-external gears read 0 while slot 4 keeps its value.
            ' Unlike it, the setter has no lock check.
            If External_Internal_Rack = ExternalInternalRack.External Then
                Return m_dblStream(4)
            Else
                Return 0
            End If
        End Get
        Set(ByVal value As Double)
            m_dblStream(4) = value
        End Set
    End Property

    <Browsable(False)>
    Property Recalculate() As Boolean
        Get
            ' Slot 14 needs at least 15 elements. A shorter array is grown to 16 elements, with
            ' existing values kept and new ones zero, so it then reads False.
            If m_intStream.Count < 15 Then
                ReDim Preserve m_intStream(15)
            End If

            ' Any non-zero value counts as True; the setter itself only ever writes 0 or 1.
            If m_intStream(14) = 0 Then
                Return False
            Else
                Return True
            End If
        End Get
        Set(ByVal value As Boolean)
            If m_intStream.Count < 15 Then
                ReDim Preserve m_intStream(15)
            End If

            If value = False Then
                m_intStream(14) = 0
            Else
                m_intStream(14) = 1
            End If
        End Set
    End Property

    <Browsable(False)>
    Property RecalculateMTT() As Boolean
        Get
            ' Same pattern for slot 16: an array with fewer than 17 elements is grown to 18 before
            ' access.
            If m_intStream.Count < 17 Then
                ReDim Preserve m_intStream(17)
            End If

            If m_intStream(16) = 0 Then
                Return False
            Else
                Return True
            End If
        End Get
        Set(ByVal value As Boolean)
            If m_intStream.Count < 17 Then
                ReDim Preserve m_intStream(17)
            End If

            If value = False Then
                m_intStream(16) = 0
            Else
                m_intStream(16) = 1
            End If
        End Set
    End Property

    <Browsable(False)>
    Property intNumOfSketches() As Short
        Get
            ' A count outside 5 to 21 is reset to 7 and written back during the read. The setter
            ' does not validate, so a bad value persists only until the next read.
            If m_intStream(7) < 5 Or m_intStream(7) > 21 Then
                m_intStream(7) = 7 'Default Value
            End If
            Return CShort(m_intStream(7))
        End Get
        Set(ByVal value As Short)
            m_intStream(7) = value
        End Set
    End Property

    <Browsable(False)>
    ReadOnly Property dblCrowningFactor() As Double
        Get
            ' The half crowning types apply the crown over half of the face, so the crowned length
            ' used in dblCrowningRadius is halved.
            Select Case Crowning_Type
                Case Spur.Crowning.Half_Radial, Spur.Crowning.Half_Tapered
                    Return 1 / 2
                Case Else
                    Return 1
            End Select
        End Get
    End Property

    <Browsable(False)>
    Property dblCrowningRadius() As Double
        Get
            ' A drop that rounds to zero returns 0 instead of dividing by the sine of a zero
            ' angle.
            If Math.Round(dblCrowningDrop, 4) = 0 Then Return 0
            'Crowning Radius description of calculations: http://www.qtcgears.com/crwngDef.html

            Dim dblVexation As Double

            ' L is factor × face width / 2, the half-length of the crowned chord, and the angle is
            ' atan(drop / L).
            dblVexation = Math.Atan(dblCrowningDrop / (dblCrowningFactor * dblFaceWidth * (1 / 2)))

            ' ½·√(L² + d²) / sin(angle) equals (L² + d²) / (2d), the radius of the circle through
            ' the chord ends and the crown point. With face 2, factor 1 and drop 0.01, L is 1 and
            ' the radius is 1.0001 / 0.02 = 50.005.
            Return 1 / 2 * Math.Sqrt(Math.Pow(dblCrowningFactor * dblFaceWidth * (1 / 2), 2) + Math.Pow(dblCrowningDrop, 2)) / Math.Sin(dblVexation)

        End Get
        Set(ByVal dblValue As Double)

            ' Setting a radius only rescales an existing crown, so a gear with zero drop stays
            ' uncrowned whatever radius is given.
            If dblCrowningDrop <> 0 Then
                ' This inverts the getter using the sagitta d = R − √(R² − L²): R = 50.005 with L
                ' = 1 gives a drop of about 0.01. R must be at least L, or the square root has no
                ' real value.
                dblCrowningDrop = dblValue - Math.Sqrt(Math.Pow(dblValue, 2) - Math.Pow(dblCrowningFactor * (1 / 2) * dblFaceWidth, 2))
            End If
        End Set
    End Property

    <Browsable(False)>
    Property intPlanetSerialized() As Integer
        Get
            ' Widening from Short cannot fail; the setter's CShort throws OverflowException for
            ' values outside −32768 to 32767.
            Return CInt(m_intPlanetSerialized)
        End Get
        Set(ByVal value As Integer)
            m_intPlanetSerialized = CShort(value)
        End Set
    End Property

    <Browsable(False)>
    Public ReadOnly Property dblLead() As Double
        Get
            ' The result is π × pitch diameter multiplied by Formulas.Cotan of the helical angle,
            ' which is stored in degrees and converted to radians here.
            Return dblPitchDiameter * PI * Formulas.Cotan(m_dblHelicalAngle * (PI / 180))
        End Get
    End Property

    <Browsable(False)>
    Property dblClearanceAdditional() As Double
        Get
            ' The three company standards take their clearance from the matching options object,
            ' and every other standard uses the stored field.
            Select Case Gear_Standard
                Case Standards.Company_Standard_1
                    Return objOptions.objCS1.dblClearanceAdditional
                Case Standards.Company_Standard_2
                    Return objOptions.objCS2.dblClearanceAdditional
                Case Standards.Company_Standard_3
                    Return objOptions.objCS3.dblClearanceAdditional
                Case Else
                    Return m_dblClearanceAdditional
            End Select

        End Get
        Set(ByVal value As Double)
            ' The field is written even under a company standard, but it is read back only after
            ' switching to another standard.
            m_dblClearanceAdditional = value
        End Set
    End Property

    <Browsable(False)>
    ReadOnly Property PlanetModeLegacy() As Options.PlanetMode
        Get
            ' Exposes m_PlanetMode unchanged.
            Return m_PlanetMode
        End Get
    End Property

    <Browsable(False)>
    ReadOnly Property intTeethToPattern() As Integer
        Get
            Select Case m_TeethToPattern
                Case TeethToPattern.First_10
                    ' First_10 caps the count at ten: a 24-tooth gear gives 10 and a 7-tooth gear
                    ' gives 7. None and any unrecognised value give 0.
                    If intNumberOfTeeth < 10 Then
                        Return intNumberOfTeeth
                    Else
                        Return 10
                    End If
                Case TeethToPattern.All
                    Return intNumberOfTeeth
                Case TeethToPattern.None
                    Return 0
                Case Else
                    Return 0
            End Select
        End Get
    End Property

    <Browsable(False)>
    Public Property dblFilletCoef() As Double
        Get
            ' Returns the fillet coefficient from the standard; for several standards the result
            ' also depends on whether the gear is made with a full fillet radius. Custom, free
            ' form and unlisted standards use the stored field.
            Select Case Gear_Standard
                Case Standards.Custom_Coefficients
                    Return m_dblFilletCoef
                Case Standards.Free_Form
                    Return m_dblFilletCoef
                Case Standards.Stub_Involute_20deg
                    Return 0.3
                Case Standards.Coarse_Pitch_Involute_20deg
                    If Manufacturing_Method = ManufacturingMethod.Full_Fillet_Radius Then
                        Return 0.428
                    Else
                        Return 0.3
                    End If
                Case Standards.Coarse_Pitch_Involute_25deg
                    If Manufacturing_Method = ManufacturingMethod.Full_Fillet_Radius Then
                        Return 0.3125
                    Else
                        Return 0.3
                    End If
                Case Standards.Fine_Pitch_Involute_14deg
                    If Manufacturing_Method = ManufacturingMethod.Full_Fillet_Radius Then
                        Return 0.55
                    Else
                        Return 0.3
                    End If
                Case Standards.Fine_Pitch_Involute_20deg
                    If Manufacturing_Method = ManufacturingMethod.Full_Fillet_Radius Then
                        Return 0.428
                    Else
                        Return 0.3
                    End If
                Case Standards.Fine_Pitch_Involute_25deg
                    If Manufacturing_Method = ManufacturingMethod.Full_Fillet_Radius Then
                        Return 0.3125
                    Else
                        'http://www.engineeringtoolbox.com/fillet-radius-spur-gears-d_1681.html
                        Select Case dblDiametralPitch

                            Case Is > 100
                                Return 0.1

                            Case Is > 60
                                Return 0.157

                            Case Is > 40
                                Return 0.2

                            Case Is > 20
                                Return 0.25

                            Case Else
                                Return 0.3
                        End Select
                    End If
                Case Standards.DIN_867 'DIN 867 Basic rack & Table 1
                    Return 0.375
                Case Standards.PGT1_Tooth_Form 'Plastic Gear Tooth Form PGT1
                    Return 0.43032635
                Case Standards.PGT2_Tooth_Form 'Plastic Gear Tooth Form PGT2
                    Return 0.35235584
                Case Standards.PGT3_Tooth_Form 'Plastic Gear Tooth Form PGT3
                    Return 0.30037551
                Case Standards.PGT4_Tooth_Form 'Plastic Gear Tooth Form PGT4
                    Return 0.24839517
                Case Standards.BS_436
                    Return 0.390
                Case Standards.British_Standard_Class_A1 'British Standard Class M Table 3a
                    Return 0.29469
                Case Standards.British_Standard_Class_A2_B_and_C
                    Return 0.39
                Case Standards.JIS_B_1701_1973
                    Return 0.375

                ' Company standards delegate to the options objects, so changing those options
                ' changes this value without touching the gear.
                Case Standards.Company_Standard_1
                    Return objOptions.objCS1.dblFilletCoefficient
                Case Standards.Company_Standard_2
                    Return objOptions.objCS2.dblFilletCoefficient
                Case Standards.Company_Standard_3
                    Return objOptions.objCS3.dblFilletCoefficient

                Case Else
                    Return m_dblFilletCoef
            End Select
        End Get
        Set(ByVal value As Double)
            ' Stored regardless of the current standard, but it takes effect only where the getter
            ' returns m_dblFilletCoef.
            m_dblFilletCoef = value
        End Set
    End Property

#End Region

#Region "General Workmanship Tolerances"
    'ANSI-B2.1.8, Section 5 Table 1 & 2

    <Browsable(False)>
    Public ReadOnly Property dblMaxRunout() As Double
        Get
            ' Each early return gives 0 whenever the inputs fall outside the formula's range. That
            ' range is AGMA class 3 to 15, at least 6 virtual teeth and normal pitch at least 0.5.
            ' Normal pitch is further limited to at most 8 for classes 3 to 5 and at most 20 for
            ' classes 6 to 15.
            If Me.intAGMA_Class < 3 Then
                Return 0
            End If
            If Me.intNumberOfTeethVitrual < 6 Then
                Return 0
            End If
            If Me.dblNormalPitch < (1 / 2) Then
                Return 0
            End If
            If Me.intAGMA_Class > 15 Then
                Return 0
            End If
            If Me.intAGMA_Class < 6 And Me.dblNormalPitch > 8 Then
                Return 0
            End If
            If Me.intAGMA_Class > 5 And Me.intAGMA_Class < 16 And Me.dblNormalPitch > 20 Then
                Return 0
            End If
            Dim dblMaxPitchDiameter As Double
            ' The limit is the smaller of 1200 and 400 × normal pitch: pitch 2 gives 800, while
            ' pitch 4 or more stays at 1200. The virtual tooth count is compared against it.
            dblMaxPitchDiameter = 1200
            If 400 * Me.dblNormalPitch < dblMaxPitchDiameter Then
                dblMaxPitchDiameter = 400 * Me.dblNormalPitch
            End If
            If Me.intNumberOfTeethVitrual > dblMaxPitchDiameter Then
                Return 0
            End If

            ' The formula is 58 · N^0.238 · P^−0.722 · 1.4^(8 − class), rounded by gtRound and
            ' scaled by Inch. For N = 20, P = 10 and class 8 the raw value is about 22.45, and
            ' each class step above 8 divides it by 1.4.
            Return CDbl(gtRound(58 * Me.intNumberOfTeethVitrual ^ 0.238 * Me.dblNormalPitch ^ -0.722 * 1.4 ^ (8 - Me.intAGMA_Class))) * Inch
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property dblPitchVariation() As Double
        Get
            ' Same applicability checks as dblMaxRunout, except that normal pitch is capped at 20
            ' for every class.
            If Me.intAGMA_Class < 3 Then
                Return 0
            End If
            If Me.intNumberOfTeethVitrual < 6 Then
                Return 0
            End If
            If Me.dblNormalPitch < (1 / 2) Then
                Return 0
            End If
            If Me.intAGMA_Class > 15 Then
                Return 0
            End If
            If Me.dblNormalPitch > 20 Then
                Return 0
            End If

            Dim dblMaxPitchDiameter As Double
            dblMaxPitchDiameter = 1200
            If 400 * Me.dblNormalPitch < dblMaxPitchDiameter Then
                dblMaxPitchDiameter = 400 * Me.dblNormalPitch
            End If
            If Me.intNumberOfTeethVitrual > dblMaxPitchDiameter Then
                Return 0
            End If

            ' The formula is 10.5 · N^0.177 · P^−0.401 · 1.42^(8 − class); the class factor of
            ' 1.42 makes each class step slightly stronger than for runout.
            Return CDbl(gtRound(10.5 * Me.intNumberOfTeethVitrual ^ 0.177 * Me.dblNormalPitch ^ -0.401 * 1.42 ^ (8 - Me.intAGMA_Class))) * Inch
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property dblProfileTolerance() As Double
        Get
            ' Same applicability checks as dblPitchVariation.
            If Me.intAGMA_Class < 3 Then
                Return 0
            End If
            If Me.intNumberOfTeethVitrual < 6 Then
                Return 0
            End If
            If Me.dblNormalPitch < (1 / 2) Then
                Return 0
            End If
            If Me.intAGMA_Class > 15 Then
                Return 0
            End If
            If Me.dblNormalPitch > 20 Then
                Return 0
            End If

            Dim dblMaxPitchDiameter As Double
            dblMaxPitchDiameter = 1200
            If 400 * Me.dblNormalPitch < dblMaxPitchDiameter Then
                dblMaxPitchDiameter = 400 * Me.dblNormalPitch
            End If
            If Me.intNumberOfTeethVitrual > dblMaxPitchDiameter Then
                Return 0
            End If

            ' The formula is 21.5 · N^0.154 · P^−0.589 · 1.4^(8 − class), rounded and scaled by
            ' Inch like the others.
            Return CDbl(gtRound(21.5 * Me.intNumberOfTeethVitrual ^ 0.154 * Me.dblNormalPitch ^ -0.589 * 1.4 ^ (8 - Me.intAGMA_Class))) * Inch
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property dblToothAlignmentTolerance() As Double
        Get   'Used in Longitudinal Tolerance
            ' Unlike the other tolerances, this one starts at class 8, so classes 3 to 7 give 0
            ' here.
            If Me.intAGMA_Class < 8 Then
                Return 0
            End If
            If Me.intNumberOfTeethVitrual < 6 Then
                Return 0
            End If
            If Me.dblNormalPitch < (1 / 2) Then
                Return 0
            End If
            If Me.intAGMA_Class > 15 Then
                Return 0
            End If
            If Me.dblNormalPitch > 20 Then
                Return 0
            End If

            Dim dblMaxPitchDiameter As Double
            dblMaxPitchDiameter = 1200
            If 400 * Me.dblNormalPitch < dblMaxPitchDiameter Then
                dblMaxPitchDiameter = 400 * Me.dblNormalPitch
            End If
            If Me.intNumberOfTeethVitrual > dblMaxPitchDiameter Then
                Return 0
            End If

            ' Face widths over ten inches are outside the formula and give 0.
            If Me.dblFaceWidth > 10F * Inch Then
                Return 0
            End If

            Dim dblTTA As Double

            If Me.dblFaceWidth <= 1 * Inch Then
                ' The cubic in class is the base value. For class 10 it gives −2.44 + 13.638 −
                ' 26.918 + 18.956 ≈ 3.236, which is used as is for faces of one inch or less.
                dblTTA = -0.00244 * Me.intAGMA_Class ^ 3 + 0.13638 * Me.intAGMA_Class ^ 2 - 2.69177 * Me.intAGMA_Class + 18.956
            Else
                ' Dividing by Inch expresses the face width in inches before the 0.72 power. A
                ' 2-inch face multiplies the class-10 base by about 1.647, giving about 5.33.
                dblTTA = (-0.00244 * Me.intAGMA_Class ^ 3 + 0.13638 * Me.intAGMA_Class ^ 2 - 2.69177 * Me.intAGMA_Class + 18.956) * (Me.dblFaceWidth / Inch) ^ 0.72
            End If
            ' The value is rounded before scaling, like the other tolerances, and then multiplied
            ' by Inch.
            dblTTA = CDbl(gtRound(dblTTA))

            Return dblTTA * Inch
        End Get
    End Property

#End Region

#End Region

End Class
