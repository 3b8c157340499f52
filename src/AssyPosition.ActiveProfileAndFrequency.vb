' Computes and formats the gear-mesh readouts an AssyPosition shows in the property grid:
' start-of-active-profile and operating pitch diameters, common tooth factors and tooth frequency
' for spur and bevel pairs, hunting checks, contact lengths and ratios, and the highest and lowest
' points of single tooth contact. String properties wrap Double properties; they return "n/a" when
' the component is not a Spur, or "PRO Version only" when the PRO flag is off. Most figures come
' from the shared DefaultGTX gear pair and its positions, not from this instance's own component.
' dblContactRatio stores approach, recess and face ratio in fields that the length and percentage
' properties read later, so it has to run before them.
Imports System.ComponentModel
Imports GearTrax.Formulas
Imports GearTrax.OrderedPropertyGrid

Partial Public Class AssyPosition

    ''' <summary>
    ''' Shows both SAP diameters on one line. Index 0 is this gear's side and Index 1 is the
    ''' parent's side. dblSAPDiameter returns 0 when there is no spur parent or gear mate, so the
    ''' 0.01 threshold turns that case into "No Parent".
    ''' </summary>
    <Category("Spur"), PropertyOrder(213),
     Description("Start of Active Profile Diameter.")>
    Public ReadOnly Property Diameter_Start_of_Active_Profile As String
        Get
            Dim dblp_SAPd As Double = dblSAPDiameter(0)
            Dim dblg_SAPd As Double = dblSAPDiameter(1)
            ' And evaluates both operands. This is harmless here because both are plain Double
            ' comparisons.
            If dblp_SAPd > 0.01 And dblg_SAPd > 0.01 Then
                Return "Me: " & Format((dblp_SAPd), "0.000") & "; My parent: " & Format((dblg_SAPd), "0.000")
            Else
                Return "No Parent"
            End If
        End Get
    End Property

    ''' <summary>
    ''' The pinion text takes Index 1 (the parent side) with SpurGear1's decimals and units. The
    ''' gear text below takes Index 0 (this side) with SpurGear2's. The format string is the
    ''' decimals pattern followed by the units text.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property Start_of_Active_Profile_Pinion() As String
        Get
            Return Format((dblSAPDiameter(1)), DefaultGTX.objSpurGear1.strDecimals & DefaultGTX.objSpurGear1.LengthUnits)
        End Get
    End Property
    <Browsable(False)>
    Public ReadOnly Property Start_of_Active_Profile_Gear() As String
        Get
            Return Format((dblSAPDiameter(0)), DefaultGTX.objSpurGear2.strDecimals & DefaultGTX.objSpurGear2.LengthUnits)
        End Get
    End Property

    ''' <summary>
    ''' Same layout as the SAP readout. True asks dblPitchDiameterOperating for this gear's value
    ''' and False for the parent's; either value at or below 0.01 means no mating pair.
    ''' </summary>
    <Category("Spur"), PropertyOrder(212),
     Description("Pitch Diameter, Operating is a theoretical diameter at which a set of gears meshes. It normally equals the pitch diameter except when either of the gears is modified or the center distance has been modified.")>
    Public ReadOnly Property Diameter_Pitch_Operating() As String
        Get
            Dim dblp_Diameter_Pitch_operating As Double = Me.dblPitchDiameterOperating(True)
            Dim dblg_Diameter_Pitch_operating As Double = Me.dblPitchDiameterOperating(False)
            If dblp_Diameter_Pitch_operating > 0.01 And dblg_Diameter_Pitch_operating > 0.01 Then
                Return "Me: " & Format((dblp_Diameter_Pitch_operating), "0.000") & "; My parent: " & Format((dblg_Diameter_Pitch_operating), "0.000")
            Else
                Return "No Parent"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Mirrors GetCommons but reads the two bevel tooth counts and fills intCommonsBevel. It writes
    ''' the same intFactorsp and intFactorsg arrays as GetCommons, so those arrays hold whichever
    ''' pair ran last.
    ''' </summary>
    Public Sub GetCommonsBevel()
        ' Each list is reseeded with 1, so repeated calls do not accumulate old results.
        ReDim intCommonsBevel(0)
        intCommonsBevel(0) = 1
        ReDim intFactorsp(0), intFactorsg(0)
        intFactorsp(0) = 1
        intFactorsg(0) = 1

        Dim intpinion As Short = DefaultGTX.objBevel01.intNumberOfTeeth
        Dim intgear As Short = DefaultGTX.objBevel02.intNumberOfTeeth

        ' Trial division from 2 up to the count itself. i divides the count exactly when the
        ' floating quotient equals its integer part. A count of 0 or 1 skips the loop and leaves
        ' only the seed 1.
        For i As Integer = 2 To intpinion
            If intpinion / i = Int(intpinion / i) Then
                ReDim Preserve intFactorsp(intFactorsp.Length)
                intFactorsp(intFactorsp.Length - 1) = i

            End If
        Next
        For i As Integer = 2 To intgear
            If intgear / i = Int(intgear / i) Then
                ReDim Preserve intFactorsg(intFactorsg.Length)
                intFactorsg(intFactorsg.Length - 1) = i

            End If
        Next
        ' Keeps each pinion factor that also appears among the gear factors. The inner k scan
        ' skips values already stored, which keeps 1 from being added twice.
        For i As Short = 1 To intFactorsp.Length
            For j As Short = 1 To intFactorsg.Length
                If intFactorsp(i - 1) = intFactorsg(j - 1) Then
                    Dim blnFound As Boolean = False
                    For k As Short = 0 To intCommonsBevel.Length - 1
                        If intFactorsp(i - 1) = intCommonsBevel(k) Then
                            blnFound = True
                            Exit For
                        End If
                    Next
                    If blnFound = False Then
                        ReDim Preserve intCommonsBevel(intCommonsBevel.Length)
                        intCommonsBevel(intCommonsBevel.Length - 1) = intFactorsp(i - 1)

                    End If
                End If
            Next
        Next

        Array.Sort(intCommonsBevel)
    End Sub


    ''' <summary>
    ''' Builds intCommons, the sorted list of common divisors of the two spur tooth counts. For 12
    ''' and 18 teeth, the factors are 1,2,3,4,6,12 and 1,2,3,6,9,18, and the result is {1,2,3,6}.
    ''' The last entry, 6, is the greatest common divisor that GetFrequency uses.
    ''' </summary>
    Public Sub GetCommons()
        ReDim intCommons(0)
        intCommons(0) = 1
        ReDim intFactorsp(0), intFactorsg(0)
        intFactorsp(0) = 1
        intFactorsg(0) = 1

        Dim intpinion As Short = DefaultGTX.objSpurGear1.intNumberOfTeeth
        Dim intgear As Short = DefaultGTX.objSpurGear2.intNumberOfTeeth

        For i As Integer = 2 To intpinion
            If intpinion / i = Int(intpinion / i) Then
                ReDim Preserve intFactorsp(intFactorsp.Length)
                intFactorsp(intFactorsp.Length - 1) = i

            End If
        Next
        For i As Integer = 2 To intgear
            If intgear / i = Int(intgear / i) Then
                ReDim Preserve intFactorsg(intFactorsg.Length)
                intFactorsg(intFactorsg.Length - 1) = i

            End If
        Next
        For i As Short = 1 To intFactorsp.Length
            For j As Short = 1 To intFactorsg.Length
                If intFactorsp(i - 1) = intFactorsg(j - 1) Then
                    Dim blnFound As Boolean = False
                    For k As Short = 0 To intCommons.Length - 1
                        If intFactorsp(i - 1) = intCommons(k) Then
                            blnFound = True
                            Exit For
                        End If
                    Next
                    If blnFound = False Then
                        ReDim Preserve intCommons(intCommons.Length)
                        intCommons(intCommons.Length - 1) = intFactorsp(i - 1)

                    End If
                End If
            Next
        Next

        ' Sorting places the seed 1 at index 0 and the largest common factor last. Commons and
        ' GetFrequency both depend on that order.
        Array.Sort(intCommons)

    End Sub

    ''' <summary>
    ''' Index 0 is always the seed 1, because every added value is at least 2. The text therefore
    ''' starts with "1" and the loop begins at index 1. Example: 12 and 18 teeth give "1, 2, 3, 6".
    ''' </summary>
    Public ReadOnly Property Commons() As String
        Get
            If DefaultGTX.PROMode = False Then Return "PRO Version only"
            ' Recomputes the list on every read, so the text follows the current tooth counts.
            GetCommons()
            Dim strCommons As String = "1"
            For i As Short = 1 To intCommons.Length - 1
                strCommons &= ", " & intCommons(i).ToString

            Next
            Return strCommons
        End Get
    End Property

    ''' <summary>
    ''' Bevel counterpart of Commons. It rebuilds intCommonsBevel from the two bevel tooth counts
    ''' before joining them.
    ''' </summary>
    Public ReadOnly Property CommonsBevel() As String
        Get
            If DefaultGTX.PROMode = False Then Return "PRO Version only"
            GetCommonsBevel()
            Dim strCommons As String = "1"
            For i As Short = 1 To intCommonsBevel.Length - 1
                strCommons &= ", " & intCommonsBevel(i).ToString

            Next
            Return strCommons
        End Get
    End Property

    ''' <summary>
    ''' Formats GetFrequency to one decimal, with the text "cpm" after the number.
    ''' </summary>
    Public ReadOnly Property ToothFrequency() As String
        Get
            If DefaultGTX.PROMode = False Then Return "PRO Version only"
            Return Format(GetFrequency(), "0.0cpm")
        End Get
    End Property

    Public ReadOnly Property ToothFrequencyBevel() As String
        Get
            If DefaultGTX.PROMode = False Then Return "PRO Version only"
            Return Format(GetFrequencyBevel(), "0.0cpm")
        End Get
    End Property

    ''' <summary>
    ''' Computes rpm × pinion teeth × common factor ÷ (pinion teeth × gear teeth), which reduces to
    ''' rpm × common factor ÷ gear teeth. Example: 100 rpm, 12 and 18 teeth, common factor 6 gives
    ''' 100×12×6/(12×18) ≈ 33.3.
    ''' </summary>
    Public Function GetFrequency() As Double

        ' Must run first so that intCommons holds the current largest common factor at its last
        ' index.
        GetCommons()

        Dim intpinion As Short = DefaultGTX.objSpurGear1.intNumberOfTeeth
        Dim intgear As Short = DefaultGTX.objSpurGear2.intNumberOfTeeth
        ' CInt widens one factor so the tooth product is computed as Integer, not Short. Two large
        ' Short counts would otherwise overflow. A zero count gives NaN or Infinity from the
        ' Double division rather than an exception.
        Return Me.dblRPMpinion * intpinion * intCommons(intCommons.Length - 1) / (CInt(intpinion) * intgear)

    End Function

    ''' <summary>
    ''' Same formula as GetFrequency, applied to the bevel rpm, the bevel tooth counts and
    ''' intCommonsBevel.
    ''' </summary>
    Public Function GetFrequencyBevel() As Double

        GetCommonsBevel()

        Dim intpinion As Short = DefaultGTX.objBevel01.intNumberOfTeeth
        Dim intgear As Short = DefaultGTX.objBevel02.intNumberOfTeeth
        Return Me.dblRPMBevel01 * intpinion * intCommonsBevel(intCommonsBevel.Length - 1) / (CInt(intpinion) * intgear)

    End Function

    ''' <summary>
    ''' Pinion rpm times pinion tooth count, which is the number of tooth meshes per minute. The
    ''' value is read from the global spur pinion position and gear, whichever instance is asked.
    ''' </summary>
    Public ReadOnly Property HuntingMeshCycle() As String
        Get
            If DefaultGTX.PROMode = False Then Return "PRO Version only"
            Return Format((DefaultGTX.objAPSpurGear1.dblRPMpinion * DefaultGTX.objSpurGear1.intNumberOfTeeth), "0.0")
        End Get
    End Property

    ''' <summary>
    ''' Bevel version: the first bevel position's rpm times the first bevel gear's tooth count.
    ''' </summary>
    Public ReadOnly Property HuntingMeshCycleBevel() As String
        Get
            If DefaultGTX.PROMode = False Then Return "PRO Version only"
            Return Format((DefaultGTX.objAPBevel01.RPM_Bevel01 * DefaultGTX.objBevel01.intNumberOfTeeth), "0.0")
        End Get
    End Property

    ''' <summary>
    ''' The verdict comes from the global second spur position's IsSpurHunting, not from this
    ''' instance.
    ''' </summary>
    Public ReadOnly Property Determination_Spur() As String
        Get
            If DefaultGTX.PROMode = False Then Return "PRO Version only"
            If DefaultGTX.objAPSpurGear2.IsSpurHunting Then
                Return "Hunting"
            Else
                Return "Not Hunting"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Takes its answer from the second bevel position's IsBevelHunting.
    ''' </summary>
    Public ReadOnly Property Determination_Bevel() As String
        Get
            If DefaultGTX.PROMode = False Then Return "PRO Version only"
            If DefaultGTX.objAPBevel02.IsBevelHunting Then
                Return "Hunting"
            Else
                Return "Not Hunting"
            End If
        End Get
    End Property
    ''' <summary>
    ''' Returns the False (parent-side) operating pitch diameter, formatted with SpurGear1's units.
    ''' If either side is at or below 0.01, it falls back to the literal "0.0000".
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property Diameter_Pitch_Operating_Pinion() As String
        Get
            Dim dblp_Diameter_Pitch_operating As Double = Me.dblPitchDiameterOperating(True)
            Dim dblg_Diameter_Pitch_operating As Double = Me.dblPitchDiameterOperating(False)
            If dblp_Diameter_Pitch_operating > 0.01 And dblg_Diameter_Pitch_operating > 0.01 Then
                Return Format((dblg_Diameter_Pitch_operating), DefaultGTX.objSpurGear1.strDecimals & DefaultGTX.objSpurGear1.LengthUnits)
            Else
                Return "0.0000"
            End If
        End Get
    End Property
    ''' <summary>
    ''' Returns the True (this-side) operating pitch diameter, formatted with SpurGear2's units. It
    ''' falls back to "0.0000" under the same threshold as the pinion version.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property Diameter_Pitch_Operating_Gear() As String
        Get
            Dim dblp_Diameter_Pitch_operating As Double = Me.dblPitchDiameterOperating(True)
            Dim dblg_Diameter_Pitch_operating As Double = Me.dblPitchDiameterOperating(False)
            If dblp_Diameter_Pitch_operating > 0.01 And dblg_Diameter_Pitch_operating > 0.01 Then
                Return Format((dblp_Diameter_Pitch_operating), DefaultGTX.objSpurGear2.strDecimals & DefaultGTX.objSpurGear2.LengthUnits)
            Else
                Return "0.0000"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Start-of-active-profile diameter as sqrt((x − b)² + Db²). x = 2·C·sin(working pressure
    ''' angle) spans the line of action between the two base-circle tangent points. b = sqrt(Dtip² −
    ''' Db²) is the mating gear's tip run along that line. Db is the base diameter of the gear being
    ''' measured. The result is nonzero only for a Spur-on-Spur gear mate with a parent.
    ''' </summary>
    Public ReadOnly Property dblSAPDiameter(ByVal Index As Short) As Double
        Get
            Dim objParentAssyPosition As AssyPosition = Me.objParentAssyPosition
            ' And and AndAlso share precedence and group left to right. A missing parent therefore
            ' stops evaluation before the parent's component is read.
            If Not objParentAssyPosition Is Nothing And TypeOf objComponent Is Spur AndAlso TypeOf objParentAssyPosition.objComponent Is Spur Then
                Dim objSpurMe As Spur = objComponent
                Dim objSpurParent As Spur = objParentAssyPosition.objComponent
                If intMateType = MateType.Gear Then
                    If Index = 0 Then
                        Dim dblx As Double = 2 * dblCenterDistanceActual * Math.Sin(dblWorkingPressureAngle(Me, objParentAssyPosition) * (Math.PI / 180))
                        ' The parent's tip and base diameters are divided by the parent's Inch and
                        ' multiplied by this gear's Inch. This brings them into this gear's length
                        ' units before they are mixed with this gear's values.
                        Dim dblb As Double = System.Math.Sqrt((objSpurParent.dblMajorDiameter / objSpurParent.Inch * objSpurMe.Inch) ^ 2 - (objSpurParent.dblBaseDiameter / objSpurParent.Inch * objSpurMe.Inch) ^ 2)
                        Dim dblcsqr As Double = objSpurMe.dblBaseDiameter ^ 2
                        Return System.Math.Sqrt((dblx - dblb) ^ 2 + dblcsqr)
                    Else
                        ' For Index 1 the roles swap: b comes from this gear's tip, and the base
                        ' term is the parent's base diameter converted into this gear's units.
                        Dim dblx As Double = 2 * dblCenterDistanceActual * Math.Sin(dblWorkingPressureAngle(Me, objParentAssyPosition) * (Math.PI / 180))
                        Dim dblb As Double = System.Math.Sqrt(objSpurMe.dblMajorDiameter ^ 2 - objSpurMe.dblBaseDiameter ^ 2)
                        Dim dblcsqr As Double = (objSpurParent.dblBaseDiameter / objSpurParent.Inch * objSpurMe.Inch) ^ 2
                        Return System.Math.Sqrt((dblx - dblb) ^ 2 + dblcsqr)
                    End If
                End If
            End If
            ' Reached for a missing parent, non-spur components, or a mate type other than Gear.
            ' Callers read any value at or below 0.01 as no result.
            Return 0
        End Get
    End Property

    ''' <summary>
    ''' Holds the recess length stored by the last dblContactRatio read. It is 0 until that getter
    ''' has run.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property dblRecessLength() As Double
        Get
            Return m_dblRecessLength
        End Get
    End Property

    ''' <summary>
    ''' Transverse contact ratio computed from the global spur pair and the second spur position's
    ''' dblLPSTC outputs. Besides returning the ratio, this getter writes m_dblApproachLength,
    ''' m_dblRecessLength, m_dblSpurContactRatio and m_dblContactRatioFace on this instance. Those
    ''' fields are what the length, percentage and face-ratio properties report.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property dblContactRatio() As Double
        Get
            Dim dblALPHA_WindowsPart5 = dblWorkingPressureAngle(Me, DefaultGTX.objAPSpurGear1)

            Dim dblR01 As Double = DefaultGTX.objSpurGear1.dblMajorDiameter / DefaultGTX.objSpurGear1.Inch
            Dim dblR02 As Double = DefaultGTX.objSpurGear2.Inch

            'internal gears
            If DefaultGTX.objSpurGear2.External_Internal_Rack = Spur.ExternalInternalRack.Internal _
            Or DefaultGTX.objSpurGear1.External_Internal_Rack = Spur.ExternalInternalRack.Internal Then
                '  Note: whichever one is internal does not matter, the formula works the same
                m_dblApproachLength = 0
                ' Internal pairs get no approach or recess split from P3. The ratio is taken
                ' directly as the H2 output over the E2 − P1 span.
                m_dblRecessLength = 0
                Dim dblP1 As Double, dblP2 As Double, dblP3 As Double, dblE2 As Double, dblF3 As Double, dblG1 As Double, dblH2 As Double

                DefaultGTX.objAPSpurGear2.dblLPSTC(False, dblP1, dblP2, dblP3, dblE2, dblF3, dblG1, dblH2)
                m_dblSpurContactRatio = dblH2 / (dblE2 - dblP1)
                ' tan(working pressure angle) × base radius locates the pitch point along the line
                ' of action. Approach is then measured from P1 up to that point, and recess from
                ' it out to F3.
                Dim dblF1Diameter As Double = Math.Tan(DefaultGTX.objAPSpurGear2.dblWorkingPressureAngle(DefaultGTX.objAPSpurGear2, DefaultGTX.objAPSpurGear1) * (Math.PI / 180)) * DefaultGTX.objSpurGear1.dblBaseDiameter / 2
                m_dblApproachLength = dblF1Diameter - dblP1
                m_dblRecessLength = dblF3 - dblF1Diameter
            Else
                ' All NORMAL gears come here
                Dim dblP1 As Double, dblP2 As Double, dblP3 As Double, dblE2 As Double, dblF3 As Double, dblG1 As Double, dblH2 As Double
                ' A failing dblLPSTC leaves both lengths at 0. The contact ratio computed below
                ' then becomes 0.
                Try
                    DefaultGTX.objAPSpurGear2.dblLPSTC(False, dblP1, dblP2, dblP3, dblE2, dblF3, dblG1, dblH2)

                    m_dblApproachLength = dblP3 - dblP1
                    m_dblRecessLength = dblF3 - dblP3

                Catch ex As Exception
                    m_dblApproachLength = 0
                    m_dblRecessLength = 0
                End Try

                If DefaultGTX.objSpurGear2.External_Internal_Rack = Spur.ExternalInternalRack.Internal _
    Or DefaultGTX.objSpurGear1.External_Internal_Rack = Spur.ExternalInternalRack.Internal Then
                    m_dblRecessLength = 0
                End If

                ' The effective face width is the narrower of the two gears. The pinion's width is
                ' converted into the gear's length units first.
                Dim dblB1 As Double = DefaultGTX.objSpurGear2.dblFaceWidth
                If dblB1 > DefaultGTX.objSpurGear1.dblFaceWidth / DefaultGTX.objSpurGear1.Inch * DefaultGTX.objSpurGear2.Inch Then
                    dblB1 = DefaultGTX.objSpurGear1.dblFaceWidth / DefaultGTX.objSpurGear1.Inch * DefaultGTX.objSpurGear2.Inch
                End If

                ' Face contact ratio = effective width × tan(helix angle) ÷ circular pitch. It is
                ' 0 for a straight spur, where the helix angle is 0.
                m_dblContactRatioFace = dblB1 * Math.Tan(DefaultGTX.objSpurGear2.dblHelicalAngle * (Math.PI / 180)) / DefaultGTX.objSpurGear2.dblCirclePitch
                Dim dblTEMP3 As Double = dblApproachLength + dblRecessLength

                ' Divides the contact length by the base pitch, i.e. circular pitch times
                ' cos(pressure angle). Example: 0.5 contact length, 0.3927 circular pitch, 20°
                ' gives 0.5 / (0.3927×0.9397) ≈ 1.355.
                m_dblSpurContactRatio = dblTEMP3 / (DefaultGTX.objSpurGear1.dblCirclePitch / DefaultGTX.objSpurGear1.Inch * DefaultGTX.objSpurGear2.Inch * Math.Cos(DefaultGTX.objSpurGear2.dblPressureAngle * (Math.PI / 180)))

            End If
            Return m_dblSpurContactRatio
        End Get
    End Property

    ''' <summary>
    ''' Shows the stored approach length, so it depends on dblContactRatio having been read
    ''' beforehand.
    ''' </summary>
    <Category("Spur"), PropertyOrder(215),
     Description("The sum of the approach length and the recess length equal the total contact length for a pair of gear teeth.")>
    Public ReadOnly Property Contact_Length_Approach() As String
        Get
            If TypeOf objComponent Is Spur Then
                Return Format((dblApproachLength), strDecimals & LengthUnits)
            Else
                Return "n/a"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Despite the repeated description, this shows dblLengthLineofAction, the last output of
    ''' dblLPSTC, in this position's length units.
    ''' </summary>
    <Category("Spur"), PropertyOrder(215),
     Description("The sum of the approach length and the recess length equal the total contact length for a pair of gear teeth.")>
    Public ReadOnly Property Length_Line_of_Action() As String
        Get
            If TypeOf objComponent Is Spur Then
                Return Format((dblLengthLineofAction), strDecimals & LengthUnits)
            Else
                Return "n/a"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Always asks the global second spur position, so every instance returns the same value.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property dblLengthLineofAction() As Double
        Get
            Dim dblP1 As Double, dblP2 As Double, dblP3 As Double, dblE2 As Double, dblF3 As Double, dblG1 As Double, dblLineOfAction As Double
            DefaultGTX.objAPSpurGear2.dblLPSTC(False, dblP1, dblP2, dblP3, dblE2, dblF3, dblG1, dblLineOfAction)
            Return dblLineOfAction
        End Get
    End Property

    <Category("Spur"), PropertyOrder(209),
     Description("Gear Efficiency for a simple pair of spur or helical gears.")>
    Public ReadOnly Property Efficiency() As String
        Get
            If TypeOf objComponent Is Spur Then
                Return Format((dblEfficiency), "0.00") & "%"
            Else
                Return "n/a"
            End If
        End Get

    End Property
    ''' <summary>
    ''' Stored by dblContactRatio. It stays 0 until that getter has run or after a failed dblLPSTC
    ''' call.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property dblApproachLength() As Double
        Get
            Return m_dblApproachLength
        End Get
    End Property

    ''' <summary>
    ''' Share of the total contact length taken by approach; it returns 0 instead of dividing by
    ''' zero. Example: approach 0.2 and recess 0.3 give 0.4.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property dblApproachPercentage() As Double
        Get
            If m_dblApproachLength + m_dblRecessLength = 0 Then Return 0
            Return m_dblApproachLength / (m_dblApproachLength + m_dblRecessLength)
        End Get
    End Property

    ''' <summary>
    ''' Reads the second spur position's stored fields, not this instance's. The "%" format
    ''' multiplies by 100, so 0.4 becomes "40.00%".
    ''' </summary>
    Public ReadOnly Property Approach_Length_Percentage() As String
        Get
            Return Format((DefaultGTX.objAPSpurGear2.dblApproachPercentage), "0.00%")
        End Get
    End Property
    Public ReadOnly Property Recess_Length_Percentage() As String
        Get
            Return Format((DefaultGTX.objAPSpurGear2.dblRecessPercentage), "0.00%")
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property dblRecessPercentage() As Double
        Get
            ' When both lengths are still 0, this triggers a full recalculation through Default1
            ' and returns 0 for this read. Later reads can then see the refreshed lengths.
            If m_dblApproachLength + m_dblRecessLength = 0 Then
                Default1.RecalculateALL()
                Return 0
            End If
            Return m_dblRecessLength / (m_dblApproachLength + m_dblRecessLength)
        End Get
    End Property

    <Category("Spur"), PropertyOrder(216),
    Description("The sum of the recess length and the approach length equal the total contact length for a pair of gear teeth.")>
    Public ReadOnly Property Contact_Length_Recess() As String
        Get
            If TypeOf objComponent Is Spur Then
                Return Format((dblRecessLength), strDecimals & LengthUnits)
            Else
                Return "n/a"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Reading dblContactRatio also refreshes the stored lengths and face ratio used by the
    ''' neighbouring properties.
    ''' </summary>
    <Category("Spur"), PropertyOrder(214),
     Description("Contact Ratio is the ratio of the arc of action to the circular pitch..  This value should be well over 1.0 to assure a smooth transfer of load from one pair of teeth to the next pair of teeth.")>
    Public ReadOnly Property Contact_Ratio() As String
        Get
            If TypeOf objComponent Is Spur Then
                Return Format((dblContactRatio), "0.0000")
            Else
                Return "n/a"
            End If
        End Get
    End Property

    <Category("Spur"), PropertyOrder(218),
     Description("Contact Ratio Face is the face contact ratio for a helical gear set.")>
    Public ReadOnly Property Contact_Ratio_Face As String
        Get
            If TypeOf objComponent Is Spur Then
                Return Format((dblContactRatioFace), "0.0000")
            Else
                Return "n/a"
            End If
        End Get
    End Property

    ''' <summary>
    ''' For a Spur-on-Spur gear mate with a parent, it computes width × tan(helix) ÷ circular pitch
    ''' from this gear. Here the width is the smaller of the two face widths, compared without unit
    ''' conversion. Otherwise it falls back to the value dblContactRatio last stored. Example: width
    ''' 1.0, helix 15°, pitch 0.3927 gives 1.0×0.2679/0.3927 ≈ 0.682.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property dblContactRatioFace() As Double
        Get
            Dim objParentAssyPosition As AssyPosition = Me.objParentAssyPosition
            If Not objParentAssyPosition Is Nothing And TypeOf objComponent Is Spur AndAlso TypeOf objParentAssyPosition.objComponent Is Spur Then
                Dim objSpurMe As Spur = objComponent
                Dim objSpurParent As Spur = objParentAssyPosition.objComponent
                If intMateType = MateType.Gear Then
                    Dim dblB1 As Double = objSpurMe.dblFaceWidth
                    If dblB1 > objSpurParent.dblFaceWidth Then
                        dblB1 = objSpurParent.dblFaceWidth
                    End If

                    Return dblB1 * Math.Tan(objSpurMe.dblHelicalAngle * (Math.PI / 180)) / objSpurMe.dblCirclePitch
                End If
            End If
            Return m_dblContactRatioFace
        End Get
    End Property

    ''' <summary>
    ''' The left operand runs first, so dblContactRatio refreshes m_dblContactRatioFace before
    ''' dblContactRatioFace can fall back to it.
    ''' </summary>
    <Category("Spur"), PropertyOrder(217),
     Description("Contact Ratio Total is the total contact ratio for a helical gear set.")>
    Public ReadOnly Property Contact_Ratio_Total As String
        Get
            If TypeOf objComponent Is Spur Then
                Return Format((dblContactRatio + dblContactRatioFace), "0.0000")
            Else
                Return "n/a"
            End If
        End Get
    End Property
    <Category("Spur"), PropertyOrder(219),
     Description("Highest point of single tooth contact")>
    Public ReadOnly Property HPSTC As String
        Get
            If TypeOf objComponent Is Spur Then
                Return "Pinion: " & Format((dblHPSTC(True)), "0.0000") & "  Gear: " & Format((dblHPSTC(False)), "0.0000")
            Else
                Return "n/a"
            End If
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property HPSTCp As String
        Get
            If TypeOf objComponent Is Spur Then
                Return Format((dblHPSTC(True)), DefaultGTX.objSpurGear1.strDecimals & DefaultGTX.objSpurGear1.LengthUnits)
            Else
                Return "n/a"
            End If
        End Get
    End Property
    <Browsable(False)>
    Public ReadOnly Property HPSTCg As String
        Get
            If TypeOf objComponent Is Spur Then
                Return Format((dblHPSTC(False)), DefaultGTX.objSpurGear2.strDecimals & DefaultGTX.objSpurGear2.LengthUnits)
            Else
                Return "n/a"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Index 0 uses objMe and Index 1 uses objP; any other Index gives 0. N·cos(pressure angle) ÷
    ''' (tip diameter in inches × diametral pitch) is base ÷ tip diameter, the cosine of the tip
    ''' pressure angle. The result is the arctangent of tan(tip angle) minus the angular pitch 2π/N,
    ''' in radians.
    ''' </summary>
    Public ReadOnly Property dblTanC(ByVal objMe As Spur, ByVal objP As Spur, ByVal Index As Integer) As Double
        Get
            If Index = 0 Then
                Return Math.Atan(Math.Tan(ArcCos(objMe.intNumberOfTeeth * Math.Cos(objMe.dblPressureAngle * (Math.PI / 180)) / (objMe.dblMajorDiameter / objMe.Inch * objMe.dblDiametralPitch))) - 2 * Math.PI / objMe.intNumberOfTeeth)
            ElseIf Index = 1 Then
                Return Math.Atan(Math.Tan(ArcCos(objP.intNumberOfTeeth * Math.Cos(objP.dblPressureAngle * (Math.PI / 180)) / (objP.dblMajorDiameter / objP.Inch * objP.dblDiametralPitch))) - 2 * Math.PI / objP.intNumberOfTeeth)
            Else : Return 0
            End If

        End Get
    End Property

    ''' <summary>
    ''' The result depends only on the DefaultGTX spur pair and blnPinion. The gear's tip pressure
    ''' angle feeds tan φ − (N2/N1)(tan αtip − tan φ). Since Tan(Atan(v)) returns v, the pinion gets
    ''' v + 2π/N1 and the gear gets −v + 2π/N2.
    ''' </summary>
    Public ReadOnly Property dblTanD(ByVal objPinion As Spur, ByVal objGear As Spur, ByVal blnPinion As Boolean) As Double
        Get

            Dim dblAlphaGear1 As Double = DefaultGTX.objSpurGear2.intNumberOfTeeth * Math.Cos(DefaultGTX.objSpurGear2.dblPressureAngle * (Math.PI / 180)) / (DefaultGTX.objSpurGear2.dblMajorDiameter / DefaultGTX.objSpurGear2.Inch * DefaultGTX.objSpurGear2.dblDiametralPitch)
            dblAlphaGear1 = ArcCos(dblAlphaGear1)
            Dim dblInvolva1 As Double = Math.Tan(DefaultGTX.objSpurGear2.dblPressureAngle * (Math.PI / 180)) - CDbl(DefaultGTX.objSpurGear2.intNumberOfTeeth) / CDbl(DefaultGTX.objSpurGear1.intNumberOfTeeth) * (Math.Tan(dblAlphaGear1) - Math.Tan(DefaultGTX.objSpurGear2.dblPressureAngle * (Math.PI / 180)))
            dblInvolva1 = Math.Atan(dblInvolva1)


            If blnPinion Then
                Return Math.Tan(dblInvolva1) + 2 * Math.PI / DefaultGTX.objSpurGear1.intNumberOfTeeth
            Else
                Return Math.Tan(-dblInvolva1) + 2 * Math.PI / DefaultGTX.objSpurGear2.intNumberOfTeeth
            End If
        End Get
    End Property

    ' A property to calculate the highest point of single tooth contact.
    Public ReadOnly Property dblHPSTC(ByVal blnPinion As Boolean) As Double
        Get
            ' Built entirely from the global spur pair and the second spur position's center
            ' distance. The pinion radius comes from roll lengths along the line of action: a
            ' point at distance s from a base tangent point lies at radius sqrt(rb² + s²).
            Dim dblALPHA_WindowsPart4 = DefaultGTX.objAPSpurGear2.dblWorkingPressureAngle(DefaultGTX.objAPSpurGear2, DefaultGTX.objAPSpurGear1)


            Dim intPinion As Short = DefaultGTX.objSpurGear1.intNumberOfTeeth
            Dim intGear As Short = DefaultGTX.objSpurGear2.intNumberOfTeeth

            ' dblmu is the tooth ratio. It scales the pinion base radius dblRE into the gear base
            ' radius dblCRE, assuming both share one pitch and pressure angle.
            Dim dblmu As Double = intGear / intPinion

            Dim dblr2 As Double = DefaultGTX.objSpurGear1.dblPitchDiameter / 2

            Dim dblAlpha2 As Double = DefaultGTX.objSpurGear2.dblPressureAngle * (Math.PI / 180)

            Dim dblbeta2 As Double = Math.Atan(Math.Tan(dblAlpha2) / 1)

            Dim dblRE As Double = dblr2 * Math.Cos(dblbeta2)
            Dim dblCRE As Double = dblRE * dblmu
            Dim dblA1E As Double = DefaultGTX.objAPSpurGear2.dblCenterDistanceActual

            ' alpha X
            Dim dblalphaX As Double
            If DefaultGTX.objSpurGear2.External_Internal_Rack = Spur.ExternalInternalRack.External Then
                ' For external gears, cos of the working angle is the sum of the base radii over
                ' the center distance. Internal gears use the difference. An argument above 1 has
                ' no real arccosine.
                dblalphaX = ArcCos((dblCRE + dblRE) / dblA1E)
            Else
                dblalphaX = ArcCos((dblCRE - dblRE) / dblA1E)
            End If

            ' basic angle
            Dim dblAngle2 As Double = 2 * Math.PI * dblRE / intPinion

            Dim dblphiE2 As Double = ArcCos(Math.PI * Math.Cos(dblAlpha2) / DefaultGTX.objSpurGear2.dblDiametralPitch / dblAngle2)

            Dim dblR2E As Object

            If DefaultGTX.objSpurGear2.External_Internal_Rack = Spur.ExternalInternalRack.External Then
                dblR2E = DefaultGTX.objSpurGear2.dblMajorDiameter / 2

            Else
                dblR2E = DefaultGTX.objSpurGear2.dblMinorDiameter / 2
            End If

            ' Pinion tip roll length minus one base pitch. The gear branch measures its contact
            ' point from the far tangent point as OZ − BR2E.
            Dim dblBR2E As Double = ((DefaultGTX.objSpurGear1.dblMajorDiameter / 2) ^ 2 - dblRE ^ 2) ^ 0.5 - dblAngle2

            ' OZ is the full length of the line of action between the two base-circle tangent
            ' points.
            Dim dblOZ As Double = dblA1E * Math.Sin(dblalphaX)

            Dim dblc2e As Double

            If DefaultGTX.objSpurGear2.External_Internal_Rack = Spur.ExternalInternalRack.External Then
                ' Distance from the pinion's tangent point to where the gear tip (or, for an
                ' internal gear, its minor circle) meets the line of action. The internal case
                ' flips the sign.
                dblc2e = +(dblOZ - ((dblR2E ^ 2 - dblCRE ^ 2) ^ 0.5))
            Else
                dblc2e = -(dblOZ - ((dblR2E ^ 2 - dblCRE ^ 2) ^ 0.5))
            End If

            ' One base pitch further along the line gives the point where the next tooth pair
            ' leaves and single contact is highest on the pinion.
            Dim dblc1e As Double = dblc2e + dblAngle2

            Dim dblAE2 As Double = 0
            If blnPinion Then
                dblAE2 = Math.Sqrt(dblRE ^ 2 + dblc1e ^ 2)
            Else
                dblAE2 = Math.Sqrt(dblCRE ^ 2 + (dblOZ - dblBR2E) ^ 2)
            End If

            ' Assigning to the property name sets the Get's return value. The radius is doubled to
            ' report a diameter.
            dblHPSTC = dblAE2 * 2


        End Get
    End Property

    ''' <summary>
    ''' Calls dblLPSTC twice, for pinion and gear. The seven Double locals are the extra arguments
    ''' the method requires; only its return value is shown.
    ''' </summary>
    <Category("Spur"), PropertyOrder(220),
     Description("Lowest point of single tooth contact")>
    Public ReadOnly Property LPSTC As String
        Get
            Dim dblP1 As Double, dblP2 As Double, dblP3 As Double, dblE2 As Double, dblF3 As Double, dblG1 As Double, dblH2 As Double
            If TypeOf objComponent Is Spur Then
                Return "Pinion: " & Format((dblLPSTC(True, dblP1, dblP2, dblP3, dblE2, dblF3, dblG1, dblH2)), "0.0000") & "  Gear: " & Format((dblLPSTC(False, dblP1, dblP2, dblP3, dblE2, dblF3, dblG1, dblH2)), "0.0000")
            Else
                Return "n/a"
            End If
        End Get
    End Property
    ''' <summary>
    ''' Pinion lowest point of single contact, formatted with SpurGear1's decimals and units.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property LPSTCp As String
        Get
            Dim dblP1 As Double, dblP2 As Double, dblP3 As Double, dblE2 As Double, dblF3 As Double, dblG1 As Double, dblH2 As Double
            If TypeOf objComponent Is Spur Then
                Return Format((dblLPSTC(True, dblP1, dblP2, dblP3, dblE2, dblF3, dblG1, dblH2)), DefaultGTX.objSpurGear1.strDecimals & DefaultGTX.objSpurGear1.LengthUnits)
            Else
                Return "n/a"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Gear lowest point of single contact, formatted with SpurGear2's decimals and units.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property LPSTCg As String
        Get
            Dim dblP1 As Double, dblP2 As Double, dblP3 As Double, dblE2 As Double, dblF3 As Double, dblG1 As Double, dblH2 As Double
            If TypeOf objComponent Is Spur Then
                Return Format((dblLPSTC(False, dblP1, dblP2, dblP3, dblE2, dblF3, dblG1, dblH2)), DefaultGTX.objSpurGear2.strDecimals & DefaultGTX.objSpurGear2.LengthUnits)
            Else
                Return "n/a"
            End If

        End Get

    End Property


End Class
