''' <summary>
''' Holds the tooth counts, planet count and arrangement figure for a planetary gear set, and
''' derives from them a ratio string and a list of planet angles. Ratio and RepeatAngles are
''' recomputed on every read from the current field values, so they always reflect whatever the
''' setters last stored. The gear ValueChanged handlers and RingPlus_ValueChanged keep the counts
''' meshing by recomputing the gear whose radio button is checked, then refresh the angles through
''' SetRepeatAngles. SetUpPlanetary reads the module-level instance, copies its figure and planet
''' count into the assembly, and for figure 5 builds the gear and assembly-position collections that
''' the tabs and the form are then refreshed from.
''' </summary>
Public Class PlanetarySetup
    ''' <summary>
    ''' Figure number that picks the formula branch in SetRatio, RepeatAngles, SetRepeatAngles and
    ''' the ValueChanged handlers; the default 5 is the only figure SetUpPlanetary builds gears for.
    ''' </summary>
    Private m_intFigure As Short = 5
    ''' <summary>
    ''' Default counts already satisfy the mesh rule the handlers enforce for figures up to 8: sun
    ''' 26 + planet1 31 + planet2 17 = ring 74 + ring plus 0.
    ''' </summary>
    Private m_sngSun As Single = 26
    Private m_sngPlanet1 As Single = 31
    Private m_sngPlanet2 As Single = 17
    Private m_sngRing As Single = 74
    ''' <summary>
    ''' Added to the ring side of every mesh equation in the handlers, so 0 means the other gears
    ''' must sum exactly to the ring count.
    ''' </summary>
    Private m_sngRingPlus As Single = 0
    ''' <summary>
    ''' With the default of 3 planets, the evenly spaced branch of RepeatAngles yields 0, 120 and
    ''' 240 degrees.
    ''' </summary>
    Private m_intNumberPlanets As Short = 3
    Private m_blnSun As Boolean
    Private m_blnPlanet1 As Boolean
    Private m_blnPlanet2 As Boolean
    Private m_blnRing As Boolean = True

    'Calculated Values
    '"Ratio" is calculated upon entry of modal set-up values
    '"Repeat Angles" is calculated upon entry of modal set-up/revision values

    Public ReadOnly Property Ratio As String                    'Calculated value
        Get
            ' Not cached: each read runs SetRatio against the current intFigure and gear counts.
            Return SetRatio(intFigure)
        End Get
    End Property
    ''' <summary>
    ''' Chooses a formula by figure and formats it as "1:x", except figure 30, which is formatted
    ''' "x:1". A zero-divisor guard that fails, or a figure with no branch, leaves sngRatio at 0 and
    ''' so returns "1:0.000".
    ''' </summary>
    Private Function SetRatio(intFig As Short) As String
        'Compute Planetary Ratio
        'Note: the planetary ratios are written in reduction form (1:1)...
        'Exception: for Figure 30, the ratio is written in higher gear to reduction gear form (1:1)

        Dim sngDenominator As Single
        Dim sngRatio As Single

        ' GetHashCode of these enum members yields their underlying integer, so the figure number
        ' is compared numerically.
        If intFig = Options.PlanetMode.Figure_1.GetHashCode Then
            '+RING, SINGLE REDUCTION
            If sngSun <> 0 And sngPlanet1 <> 0 Then
                ' Figure 1 with defaults: 1 + 26/31 = 1.839, returned as "1:1.839".
                sngDenominator = 1 + (sngSun / sngPlanet1)
                sngRatio = sngDenominator / 1
            End If
        ElseIf intFig = Options.PlanetMode.Figure_2.GetHashCode Then
            '-RING SINGLE REDUCTION
            If sngRing <> 0 And sngPlanet1 <> 0 Then
                ' Figure 2 can go negative: with defaults 1 - 74/31 = -1.387, returned as
                ' "1:-1.387".
                sngDenominator = 1 - (sngRing / sngPlanet1)
                sngRatio = sngDenominator / 1
            End If
        ElseIf intFig = Options.PlanetMode.Figure_5.GetHashCode Then
            '5A, DOUBLE REDUCTION (A TO R)
            If sngPlanet2 * sngSun <> 0 Then
                ' Figure 5 with defaults: 1 + (74*31)/(17*26) = 1 + 2294/442 = 6.190, returned as
                ' "1:6.190".
                sngDenominator = 1 + ((sngRing * sngPlanet1) / (sngPlanet2 * sngSun))
                sngRatio = sngDenominator / 1
            End If
        ElseIf intFig = Options.PlanetMode.Figure_6.GetHashCode Then
            '6
            If sngPlanet1 * sngRing <> 0 Then
                ' Figure 6 with defaults: 1 + (17*26)/(31*74) = 1 + 442/2294 = 1.193.
                sngDenominator = 1 + (sngPlanet2 * sngSun) / (sngPlanet1 * sngRing)
                sngRatio = sngDenominator / 1
            End If
        ElseIf intFig = Options.PlanetMode.Figure_7.GetHashCode Then
            '7
            If sngPlanet2 * sngSun <> 0 Then
                ' Same expression as figure 5, so the defaults also give "1:6.190".
                sngDenominator = 1 + ((sngPlanet1 * sngRing) / (sngPlanet2 * sngSun))
                sngRatio = sngDenominator / 1
            End If
        ElseIf intFig = Options.PlanetMode.Figure_8.GetHashCode Then
            '8
            If sngPlanet1 * sngRing <> 0 Then
                ' Same expression as figure 6, so the defaults also give "1:1.193".
                sngDenominator = 1 + (sngPlanet2 * sngSun) / (sngPlanet1 * sngRing)
                sngRatio = sngDenominator / 1
            End If
        ElseIf intFig = Options.PlanetMode.Figure_9.GetHashCode Then
            '9
            If sngRing <> 0 Then
                ' Figure 9 with defaults: 1 + 26/74 = 1.351.
                sngDenominator = 1 + (sngSun / sngRing)
                sngRatio = sngDenominator / 1
            End If
        ElseIf intFig = Options.PlanetMode.Figure_10.GetHashCode Then
            '10
            If sngSun <> 0 Then
                ' Figure 10 with defaults: 1 + 74/26 = 3.846.
                sngDenominator = 1 + (sngRing / sngSun)
                sngRatio = sngDenominator / 1
            End If
        ElseIf intFig = Options.PlanetMode.Figure_11.GetHashCode Then
            '11
            If sngRing <> 0 Then
                ' Same expression as figure 9.
                sngDenominator = 1 + (sngSun / sngRing)
                sngRatio = sngDenominator / 1
            End If
        ElseIf intFig = Options.PlanetMode.Figure_12.GetHashCode Then
            '12
            If sngSun <> 0 Then
                ' Same expression as figure 10.
                sngDenominator = 1 + (sngRing / sngSun)
                sngRatio = sngDenominator / 1
            End If
        ElseIf intFig = Options.PlanetMode.Figure_30.GetHashCode Then
            ' Both counts must be nonzero; otherwise sngRatio stays 0 and the result is "0.000:1".
            If sngRing <> 0 And sngPlanet1 <> 0 Then
                If sngRing - sngPlanet1 <> 0 Then
                    ' With defaults: 31/(74-31) = 31/43 = 0.721, returned as "0.721:1".
                    sngRatio = sngPlanet1 / (sngRing - sngPlanet1)
                Else
                    ' Equal ring and planet1 counts would divide by zero, so the ratio is reported
                    ' as 0 instead.
                    sngRatio = 0
                End If
            End If
        End If

        ' Only figure 30 is written higher-gear first; all other figures use the reduction form.
        If intFig = Options.PlanetMode.Figure_30.GetHashCode Then
            Return Format(sngRatio, "0.000") & ":1"
        Else
            Return "1:" & Format(sngRatio, "0.000")
        End If
    End Function


    Public Property intFigure As Short
        Get
            Return m_intFigure
        End Get
        Set(value As Short)
            m_intFigure = value
        End Set
    End Property
    Public Property sngSun As Single
        Get
            Return m_sngSun
        End Get
        Set(value As Single)
            m_sngSun = value
        End Set
    End Property
    Public Property sngPlanet1 As Single
        Get
            Return m_sngPlanet1
        End Get
        Set(value As Single)
            m_sngPlanet1 = value
        End Set
    End Property
    Public Property sngPlanet2 As Single
        Get
            Return m_sngPlanet2
        End Get
        Set(value As Single)
            m_sngPlanet2 = value
        End Set
    End Property
    Public Property sngRing As Single
        Get
            Return m_sngRing
        End Get
        Set(value As Single)
            m_sngRing = value
        End Set
    End Property
    Public Property sngRingPlus As Single
        Get
            Return m_sngRingPlus
        End Get
        Set(value As Single)
            m_sngRingPlus = value
        End Set
    End Property
    ''' <summary>
    ''' Exposed as Single over a Short field, so values are converted on set and fractional planet
    ''' counts are rounded to a whole number.
    ''' </summary>
    Public Property intNumberPlanets As Single
        Get
            Return m_intNumberPlanets
        End Get
        Set(value As Single)
            m_intNumberPlanets = value
        End Set
    End Property

    Public Property blnSun As Boolean
        Get
            Return m_blnSun
        End Get
        Set(value As Boolean)
            m_blnSun = value
        End Set
    End Property
    Public Property blnPlanet1 As Boolean
        Get
            Return m_blnPlanet1
        End Get
        Set(value As Boolean)
            m_blnPlanet1 = value
        End Set
    End Property
    Public Property blnPlanet2 As Boolean
        Get
            Return m_blnPlanet2
        End Get
        Set(value As Boolean)
            m_blnPlanet2 = value
        End Set
    End Property
    Public Property blnRing As Boolean
        Get
            Return m_blnRing
        End Get
        Set(value As Boolean)
            m_blnRing = value
        End Set
    End Property

    ''' <summary>
    ''' Returns one angle per planet, separated by line breaks and formatted to five decimals.
    ''' Figures from Figure_5 up to 29 get positions from GetPlanetAnglePosByDeg using a
    ''' figure-specific repeat angle; every other figure gets evenly spaced angles.
    ''' </summary>
    Public ReadOnly Property RepeatAngles As String
        Get
            'This function and many of the aforementioned
            ' private properties stem from the original GearTrax versions 1 to 9.
            ' The original overhead planetary engine ("Set Planetary") didn't store the incoming data into any class, but kept
            ' it in many private global variables. Since December 2018 these data are stored temporarily into object
            ' "objPlanetarySetup", an object of class PlanetarySetup.
            ' This a half way attempt to package this data in a class (encapsulation).
            ' For the time being, Repeatangles and Ratio are calculated within class properties based upon the existing
            ' data in this class. A fully compliant and encapsulating class would ask for the data ratio and repeat angles
            ' rather than calculate them.

            Dim sngRepeatAngle As Double
            Dim sngAngle As Double
            Dim sngPlanetAngleIncrement As Double
            Dim sngPlanetPosition As Double
            Dim arrPlanetAngle(nudNumberofPlanets.intValue.ToString) As String
            Dim intFig As Short
            Dim intPlanet As Short
            ' These locals shadow the properties of the same names, which is why the formulas
            ' below qualify every count with Me.
            Dim sngSun As Double, sngPlanet1 As Double, sngPlanet2 As Double, sngRing As Double


            'Compute Repeat Angles ---------------------------------------
            'Sun & Ring are On Center ---------------------------------------
            intFig = intFigure
            ' Inside a property Get, assigning to the property name sets the return value; here it
            ' also serves as the string accumulator.
            RepeatAngles = ""
            Select Case intFig
                Case 5, 6, 7
                    ' With defaults: 74 + (17/31)*26 = 74 + 14.258 = 88.258.
                    sngRepeatAngle = Me.sngRing + (Me.sngPlanet2 / Me.sngPlanet1) * Me.sngSun
                Case 8
                    ' Same as figures 5 to 7 but with the planet ratio inverted; with defaults: 74
                    ' + (31/17)*26 = 121.412.
                    sngRepeatAngle = Me.sngRing + (Me.sngPlanet1 / Me.sngPlanet2) * Me.sngSun
                Case 9, 10, 11, 12
                    ' With defaults: 26 + 74 = 100.
                    sngRepeatAngle = Me.sngSun + Me.sngRing
                Case 30
                    sngRepeatAngle = Me.intNumberPlanets
            End Select
            ' Figure 30 fails the "< 30" test, so, like figures below 5, its planets are spaced
            ' evenly.
            If intFig >= Options.PlanetMode.Figure_5.GetHashCode And intFig < 30 Then
                For intPlanet = 0 To Me.intNumberPlanets - 1
                    ' The planet index (0 to n-1) and the planet count are passed along with the
                    ' repeat angle, giving one position per planet.
                    sngPlanetPosition = GetPlanetAnglePosByDeg(sngRepeatAngle, intPlanet, intNumberPlanets)
                    ' Every angle, the first included, is prefixed with a line break; the leading
                    ' one is trimmed at the end.
                    RepeatAngles = RepeatAngles & vbNewLine & Format(sngPlanetPosition, "0.00000")
                Next intPlanet
            Else
                'Regular planetaries-------------------------------------
                If intNumberPlanets = 0 Then intNumberPlanets = 1
                ' The zero check just above writes 1 back through the property, so reading
                ' RepeatAngles with zero planets permanently changes the count to 1, which yields
                ' a single "0.00000".
                sngAngle = 360 / intNumberPlanets
                ' The 0.00001 tolerance keeps the last angle despite Double rounding: for 7
                ' planets the step is 51.42857 and the loop must still reach 308.57143.
                For sngPlanetAngleIncrement = 0 To 360 - sngAngle + 0.00001 Step sngAngle
                    RepeatAngles = RepeatAngles & vbNewLine & Format(sngPlanetAngleIncrement, "0.00000")
                    intPlanet = intPlanet + 1
                Next sngPlanetAngleIncrement
            End If
            ' vbNewLine is two characters, so dropping the leftmost two removes the leading break;
            ' for 3 evenly spaced planets the result is "0.00000", "120.00000" and "240.00000" on
            ' three lines.
            RepeatAngles = Right(RepeatAngles, RepeatAngles.Length - 2)
        End Get

    End Property

    ''' <summary>
    ''' Takes its values from Module1.objPlanetarySetup rather than from Me, so it acts on the
    ''' module-level instance whichever instance it is called on.
    ''' </summary>
    Public Sub SetUpPlanetary()

        'Set user preference values for planetary figure, numbers of planets,
        ' and centers; build collection of planetary gears


        Dim objPlanetarySetup As PlanetarySetup
        objPlanetarySetup = Module1.objPlanetarySetup
        ' The figure and planet count go into the assembly first, because the Select below
        ' switches on the assembly's Mode_Planet.
        objAssemblyGearTeq.Mode_Planet = objPlanetarySetup.intFigure
        objAssemblyGearTeq.intPlanets = objPlanetarySetup.intNumberPlanets


        Form1.SetUpPlanetaryAlso(objPlanetarySetup.intFigure)
        ' Clears only the local reference; the With block below still reaches the module-level
        ' object.
        objPlanetarySetup = Nothing

        Form1.ShiftControlsLeft(colControlsSpur, False)

        With Module1.objPlanetarySetup
            Select Case objAssemblyGearTeq.Mode_Planet
                Case 5
                    'L678910IRTUVY
                    objSpurGear1.intNumberOfTeeth = .sngSun
                    objSpurGear2.intNumberOfTeeth = .sngPlanet1
                    objSpurGear3.intNumberOfTeeth = .sngPlanet2
                    objSpurGear4.intNumberOfTeeth = .sngRing

                    ' Each gear type is set on both the spur gear and its assembly position so
                    ' that the two agree.
                    objSpurGear1.Gear_Type = Spur.GearType.Sun_Follower
                    objAPSpurGear1.GearType = Spur.GearType.Sun_Follower
                    objSpurGear2.Gear_Type = Spur.GearType.Planet_Revolving_Follower
                    objAPSpurGear2.GearType = Spur.GearType.Planet_Revolving_Follower
                    objSpurGear3.Gear_Type = Spur.GearType.Revolving_Follower
                    objAPSpurGear3.GearType = Spur.GearType.Revolving_Follower
                    objSpurGear4.Gear_Type = Spur.GearType.Ring_Gear_Fixed
                    objAPSpurGear4.GearType = Spur.GearType.Ring_Gear_Fixed


                    objSpurGear1.External_Internal_Rack = Spur.ExternalInternalRack.External
                    objSpurGear2.External_Internal_Rack = Spur.ExternalInternalRack.External
                    objSpurGear3.External_Internal_Rack = Spur.ExternalInternalRack.External
                    ' Only the ring is internal; sun and both planets mesh externally.
                    objSpurGear4.External_Internal_Rack = Spur.ExternalInternalRack.Internal


                    objAPSpurGear1.strComponentName = objSpurGear1.Name_Component
                    objAPSpurGear2.strComponentName = objSpurGear2.Name_Component
                    objAPSpurGear3.strComponentName = objSpurGear3.Name_Component
                    objAPSpurGear4.strComponentName = objSpurGear4.Name_Component

                    objAPSpurGear1.blnBelongsToPlanetSet = True
                    objAPSpurGear2.blnBelongsToPlanetSet = True
                    objAPSpurGear3.blnBelongsToPlanetSet = True
                    objAPSpurGear4.blnBelongsToPlanetSet = True
                    objAPPlanetCarrier.blnBelongsToPlanetSet = True

                    ' Rebuilt from empty in the order sun, planet1, planet2, ring, carrier; the
                    ' same order is used for the assembly positions below.
                    colGears.Clear()
                    colGears.Add(objSpurGear1)
                    colGears.Add(objSpurGear2)
                    colGears.Add(objSpurGear3)
                    colGears.Add(objSpurGear4)
                    colGears.Add(objPlanetCarrier)

                    ' The carrier has no mate; only planet2 and the ring are given mates.
                    objAPPlanetCarrier.intMateType = MateType.None
                    objAPPlanetCarrier.strComponentName = objPlanetCarrier.strName
                    objAPPlanetCarrier.GearType = Spur.GearType.Planet_Carrier_Driver

                    ' Planet2 shares a shaft with planet1's position, and its dblZ is set to 1.
                    objAPSpurGear3.Mating_Assembly_Position = objAPSpurGear2.Name_Position
                    objAPSpurGear3.Mate_Type = MateType.Shaft
                    objAPSpurGear3.dblZ = 1

                    ' The ring mates as a gear with planet2's position at a 180 degree mate angle.
                    objAPSpurGear4.Mating_Assembly_Position = objAPSpurGear3.Name_Position
                    objAPSpurGear4.Mate_Type = MateType.Gear
                    objAPSpurGear4.sngMateAngle = 180
                    objAssemblyGearTeq.colAssyPositions.Clear()
                    objAssemblyGearTeq.colAssyPositions.Add(objAPSpurGear1)
                    objAssemblyGearTeq.colAssyPositions.Add(objAPSpurGear2)
                    objAssemblyGearTeq.colAssyPositions.Add(objAPSpurGear3)
                    objAssemblyGearTeq.colAssyPositions.Add(objAPSpurGear4)
                    objAssemblyGearTeq.colAssyPositions.Add(objAPPlanetCarrier)

                ' Figures other than 5 assign nothing, so colGears and colAssyPositions keep
                ' whatever an earlier call left in them.
                Case 1
                    'JA--------------------------
                Case 2
                    'JL--------------------------

                Case 3


                Case 4

                Case 6


                Case 7


                Case 8


                Case 9


                Case 10


                Case 11


                Case 12

                Case 30

            End Select
        End With

        cboSpurGearMode.Components.Clear()                                              'Clear components so the Form[n].SetTabShowAfterEdit method will not display dialog
        ' The assembly becomes the only component before the tabs are refreshed.
        cboSpurGearMode.Components.Add(objAssemblyGearTeq)
        ' Tabs and form values are refreshed only after the collections are rebuilt, so they read
        ' the new planetary set.
        UpdateTABs()
        Form1.ResetValuesAll()
    End Sub

    ''' <summary>
    ''' Rebalances the counts after ring plus changes. The checked radio button picks which gear is
    ''' recomputed, then the angles are refreshed; the Sun, Planet1 and Ring handlers repeat this
    ''' same logic.
    ''' </summary>
    Public Sub RingPlus_ValueChanged()
        ' Figures 1 and 2 skip rebalancing and only refresh the angles, as do figures above
        ' Figure_12.
        If m_intFigure <> Options.PlanetMode.Figure_1.GetHashCode Then
            If m_intFigure <> Options.PlanetMode.Figure_2.GetHashCode Then
                ' For figures up to 8 the rule is sun + planet1 + planet2 = ring + ring plus; with
                ' defaults and sun checked: 74 + 0 - 31 - 17 = 26.
                If m_intFigure <= Options.PlanetMode.Figure_8.GetHashCode Then
                    ' Select Case True takes the first checked button; if none is checked, no
                    ' count changes.
                    Select Case True
                        Case radSun.Checked
                            Me.sngSun = Me.sngRing + Me.sngRingPlus - Me.sngPlanet1 - Me.sngPlanet2
                        Case radPlanet1.Checked
                            Me.sngPlanet1 = Me.sngRing + Me.sngRingPlus - Me.sngSun - Me.sngPlanet2
                        Case radPlanet2.Checked
                            Me.sngPlanet2 = Me.sngRing + Me.sngRingPlus - Me.sngSun - Me.sngPlanet1
                        Case radRing.Checked
                            ' With defaults and ring checked: 0 + 26 + 31 + 17 = 74, so the ring
                            ' is kept equal to the others plus ring plus.
                            Me.sngRing = Me.sngRingPlus + Me.sngSun + Me.sngPlanet1 + Me.sngPlanet2
                    End Select
                ElseIf m_intFigure <= Options.PlanetMode.Figure_12.GetHashCode Then
                    ' Figures 9 to 12 use a single planet size, so a planet2 selection is moved to
                    ' planet1 before rebalancing.
                    If radPlanet2.Checked = True Then radPlanet1.Checked = True
                    Select Case True
                        Case radSun.Checked
                            ' For figures 9 to 12 the rule is sun + 2 * planet1 = ring + ring
                            ' plus; with ring 74 and planet1 24 the sun becomes 74 - 48 = 26.
                            Me.sngSun = Me.sngRing + Me.sngRingPlus - Me.sngPlanet1 * 2
                        Case radPlanet1.Checked
                            ' Halving can give a fraction: ring 74 and sun 25 give planet1 = 49/2
                            ' = 24.5.
                            Me.sngPlanet1 = (Me.sngRing + Me.sngRingPlus - Me.sngSun) / 2
                        Case radPlanet2.Checked
                            Me.sngPlanet2 = Me.sngRing + Me.sngRingPlus - Me.sngSun
                        Case radRing.Checked
                            Me.sngRing = Me.sngRingPlus + Me.sngSun + Me.sngPlanet1 * 2
                    End Select
                End If
            End If
        End If
        ' Angles are refreshed after every change, even when no count was rebalanced.
        SetRepeatAngles()
    End Sub

    ''' <summary>
    ''' Same rebalancing as RingPlus_ValueChanged, except that figures 9 to 12 have no planet2 case.
    ''' </summary>
    Public Sub Sun_ValueChanged()
        If m_intFigure <> Options.PlanetMode.Figure_1.GetHashCode Then
            If m_intFigure <> Options.PlanetMode.Figure_2.GetHashCode Then
                If m_intFigure <= Options.PlanetMode.Figure_8.GetHashCode Then
                    Select Case True
                        Case radSun.Checked
                            Me.sngSun = Me.sngRing + Me.sngRingPlus - Me.sngPlanet1 - Me.sngPlanet2
                        Case radPlanet1.Checked
                            Me.sngPlanet1 = Me.sngRing + Me.sngRingPlus - Me.sngSun - Me.sngPlanet2
                        Case radPlanet2.Checked
                            Me.sngPlanet2 = Me.sngRing + Me.sngRingPlus - Me.sngSun - Me.sngPlanet1
                        Case radRing.Checked
                            Me.sngRing = Me.sngRingPlus + Me.sngSun + Me.sngPlanet1 + Me.sngPlanet2
                    End Select
                ElseIf m_intFigure <= Options.PlanetMode.Figure_12.GetHashCode Then
                    If radPlanet2.Checked = True Then radPlanet1.Checked = True
                    Select Case True
                        Case radSun.Checked
                            Me.sngSun = Me.sngRing + Me.sngRingPlus - Me.sngPlanet1 * 2
                        Case radPlanet1.Checked
                            Me.sngPlanet1 = (Me.sngRing + Me.sngRingPlus - Me.sngSun) / 2
                        Case radRing.Checked
                            Me.sngRing = Me.sngRingPlus + Me.sngSun + Me.sngPlanet1 * 2
                    End Select
                End If
            End If
        End If
        SetRepeatAngles()
    End Sub

    ''' <summary>
    ''' Same rebalancing as Sun_ValueChanged.
    ''' </summary>
    Public Sub Planet1_ValueChanged()
        If m_intFigure <> Options.PlanetMode.Figure_1.GetHashCode Then
            If m_intFigure <> Options.PlanetMode.Figure_2.GetHashCode Then
                If m_intFigure <= Options.PlanetMode.Figure_8.GetHashCode Then
                    Select Case True
                        Case radSun.Checked
                            Me.sngSun = Me.sngRing + Me.sngRingPlus - Me.sngPlanet1 - Me.sngPlanet2
                        Case radPlanet1.Checked
                            Me.sngPlanet1 = Me.sngRing + Me.sngRingPlus - Me.sngSun - Me.sngPlanet2
                        Case radPlanet2.Checked
                            Me.sngPlanet2 = Me.sngRing + Me.sngRingPlus - Me.sngSun - Me.sngPlanet1
                        Case radRing.Checked
                            Me.sngRing = Me.sngRingPlus + Me.sngSun + Me.sngPlanet1 + Me.sngPlanet2
                    End Select
                ElseIf m_intFigure <= Options.PlanetMode.Figure_12.GetHashCode Then
                    If radPlanet2.Checked = True Then radPlanet1.Checked = True
                    Select Case True
                        Case radSun.Checked
                            Me.sngSun = Me.sngRing + Me.sngRingPlus - Me.sngPlanet1 * 2
                        Case radPlanet1.Checked
                            Me.sngPlanet1 = (Me.sngRing + Me.sngRingPlus - Me.sngSun) / 2
                        Case radRing.Checked
                            Me.sngRing = Me.sngRingPlus + Me.sngSun + Me.sngPlanet1 * 2
                    End Select
                End If
            End If
        End If
        SetRepeatAngles()

    End Sub
    ''' <summary>
    ''' Rebalances only for figures up to 8; above Figure_8 no count is recomputed and only the
    ''' angles are refreshed.
    ''' </summary>
    Public Sub Planet2_ValueChanged()
        If m_intFigure <> Options.PlanetMode.Figure_1.GetHashCode Then
            If m_intFigure <> Options.PlanetMode.Figure_2.GetHashCode Then
                If m_intFigure <= Options.PlanetMode.Figure_8.GetHashCode Then
                    Select Case True
                        Case radSun.Checked
                            Me.sngSun = Me.sngRing + Me.sngRingPlus - Me.sngPlanet1 - Me.sngPlanet2
                        Case radPlanet1.Checked
                            Me.sngPlanet1 = Me.sngRing + Me.sngRingPlus - Me.sngSun - Me.sngPlanet2
                        Case radPlanet2.Checked
                            Me.sngPlanet2 = Me.sngRing + Me.sngRingPlus - Me.sngSun - Me.sngPlanet1
                        Case radRing.Checked
                            Me.sngRing = Me.sngRingPlus + Me.sngSun + Me.sngPlanet1 + Me.sngPlanet2
                    End Select
                ElseIf m_intFigure <> Options.PlanetMode.Figure_9.GetHashCode Then
                    If m_intFigure <> Options.PlanetMode.Figure_10.GetHashCode Then
                        If m_intFigure <> Options.PlanetMode.Figure_11.GetHashCode Then
                            If m_intFigure <> Options.PlanetMode.Figure_12.GetHashCode Then

                            End If
                        End If
                    End If

                End If
            End If
        End If
        SetRepeatAngles()

    End Sub

    ''' <summary>
    ''' Same rebalancing as Sun_ValueChanged, triggered by a ring count change.
    ''' </summary>
    Public Sub Ring_ValueChanged()
        If m_intFigure <> Options.PlanetMode.Figure_1.GetHashCode Then
            If m_intFigure <> Options.PlanetMode.Figure_2.GetHashCode Then
                If m_intFigure <= Options.PlanetMode.Figure_8.GetHashCode Then
                    Select Case True
                        Case radSun.Checked
                            Me.sngSun = Me.sngRing + Me.sngRingPlus - Me.sngPlanet1 - Me.sngPlanet2
                        Case radPlanet1.Checked
                            Me.sngPlanet1 = Me.sngRing + Me.sngRingPlus - Me.sngSun - Me.sngPlanet2
                        Case radPlanet2.Checked
                            Me.sngPlanet2 = Me.sngRing + Me.sngRingPlus - Me.sngSun - Me.sngPlanet1
                        Case radRing.Checked
                            Me.sngRing = Me.sngRingPlus + Me.sngSun + Me.sngPlanet1 + Me.sngPlanet2
                    End Select
                ElseIf m_intFigure <= Options.PlanetMode.Figure_12.GetHashCode Then
                    If radPlanet2.Checked = True Then radPlanet1.Checked = True
                    Select Case True
                        Case radSun.Checked
                            Me.sngSun = Me.sngRing + Me.sngRingPlus - Me.sngPlanet1 * 2
                        Case radPlanet1.Checked
                            Me.sngPlanet1 = (Me.sngRing + Me.sngRingPlus - Me.sngSun) / 2
                        Case radRing.Checked
                            Me.sngRing = Me.sngRingPlus + Me.sngSun + Me.sngPlanet1 * 2
                    End Select
                End If
            End If
        End If
        SetRepeatAngles()

    End Sub

    ''' <summary>
    ''' Runs the same per-figure repeat-angle and spacing computation as RepeatAngles, but fills a
    ''' per-planet array instead of building a string.
    ''' </summary>
    Private Sub SetRepeatAngles()
        Dim sngRepeatAngle As Double
        Dim sngAngle As Double
        Dim sngPlanetAngleIncrement As Double
        Dim sngPlanetPosition As Double
        ' A VB array bound is its upper index, so n planets give n+1 slots, indices 0 to n.
        Dim arrPlanetAngle(CInt(Me.intNumberPlanets)) As String
        Dim intFig As Short
        Dim intPlanet As Short
        ' Short locals round the Single counts to whole numbers before the repeat angle is
        ' computed.
        Dim sngSun As Short, sngPlanet1 As Short, sngPlanet2 As Short, sngRing As Short

        'Compute Repeat Angles
        'Sun & Ring are Center
        intFig = intFigure
        Select Case intFig
            Case 5, 6, 7
                sngSun = Me.sngSun
                sngPlanet1 = Me.sngPlanet1
                sngPlanet2 = Me.sngPlanet2
                sngRing = Me.sngRing
                ' With the default whole-number counts: 74 + (17/31)*26 = 88.258. A zero planet1
                ' makes the division give an infinite or NaN value rather than raising an
                ' exception.
                sngRepeatAngle = sngRing + (sngPlanet2 / sngPlanet1) * sngSun
            Case 8
                sngSun = Me.sngSun
                ' Planet1 and planet2 are swapped here, so the shared formula yields ring +
                ' (planet1/planet2) * sun for figure 8.
                sngPlanet1 = Me.sngPlanet2
                sngPlanet2 = Me.sngPlanet1
                sngRing = Me.sngRing
                sngRepeatAngle = sngRing + (sngPlanet2 / sngPlanet1) * sngSun
            Case 9, 10, 11, 12
                sngRepeatAngle = Me.sngSun + Me.sngRing
            Case 30
                sngRepeatAngle = Me.intNumberPlanets
        End Select
        If intFig >= Options.PlanetMode.Figure_5.GetHashCode And intFig < 30 Then
            For intPlanet = 0 To Me.intNumberPlanets - 1
                sngPlanetPosition = GetPlanetAnglePosByDeg(sngRepeatAngle, intPlanet, intNumberPlanets)
                arrPlanetAngle(intPlanet) = Format(sngPlanetPosition, "0.00000deg")
            Next intPlanet
        Else
            'Regular planetaries
            If intNumberPlanets = 0 Then intNumberPlanets = 1
            ' As in RepeatAngles, a zero count has just been written back as 1, so the spacing is
            ' 360 and a single angle results.
            sngAngle = 360 / intNumberPlanets
            ' The same 0.00001 tolerance ensures the last evenly spaced angle is included;
            ' intPlanet starts at 0 here because figures outside 5 to 29 never enter the first
            ' loop.
            For sngPlanetAngleIncrement = 0 To 360 - sngAngle + 0.00001 Step sngAngle
                arrPlanetAngle(intPlanet) = Format(sngPlanetAngleIncrement, "0.00000deg")
                intPlanet = intPlanet + 1
            Next sngPlanetAngleIncrement
        End If
    End Sub

End Class
