' Represents one position in a gear assembly: the name of the component placed there, the name of
' the position it meshes with, its offsets from that mate, its RPM, and per-gear settings. Several
' of these settings share fixed ten-slot arrays, each property owning one slot. Components, mates
' and parents are looked up by name in the global assembly's colAssyPositions on every read, so
' nothing is cached, and a rename has to rewrite the names that refer to it. The grid-facing
' string properties format stored numbers with the component's units and decimals, parse input
' through ExtractLinearValue or ExtractSimpleValue, and store a value only when parsing succeeds.
Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.ComponentModel.Design

<Serializable(), System.ComponentModel.TypeConverter(GetType(GearTrax.OrderedPropertyGrid.PropertySorter))>
Partial Public Class AssyPosition

#Region "Class Variables"

    ''' <summary>
    ''' Names the component placed here. objComponent resolves it again on every read, so changing
    ''' this name changes the object that all component-based properties see.
    ''' </summary>
    Private m_strComponentName As String
    Private m_strComponentPath As String
    ''' <summary>
    ''' Backs strName. The constructor picks a name not already used in colAssyPositions, and
    ''' Name_Position refuses to rename to a name that is already taken.
    ''' </summary>
    Private m_strPositionName As String
    Private m_intMateType As MateType = MateType.None
    Private m_CBColor As Color = Color.Black
    Private m_dblRPM As Double = 60
    Private m_blnBackLashNormalDirection As Boolean = True
    Private m_blnFlipLineOfAction As Boolean = False
    Private m_blnCenterDistanceLocked As Boolean = False

    ''' <summary>
    ''' This is set to True when the Active Component is a planetary set and this is one of the 
    ''' spur gears that belongs to the planet set.
    ''' </summary>
    Private m_blnBelongsToPlanetSet As Boolean = False
    Private m_dblCenterDistanceSpur As Double
    Private m_dblCenterDistanceChain As Double
    Private m_dblCenterDistanceGearBelt As Double
    Private m_dblCenterDistanceVeeBelt As Double
    Private m_dblCenterDistanceLocked As Double
    Private m_dblCenterDistanceExtension As Double

    Private m_dblCoefficientOfFriction As Double '3/9/2018
    Private m_dblSpurContactRatio As Double '3/9/2018
    Private m_dblApproachLength As Double '3/9/2018
    Private m_dblRecessLength As Double '3/9/2018
    Private m_dblContactRatioFace As Double '3/9/2018

    Private m_blnXYLocked As Boolean = False
    Private m_dblX, m_dblY, m_dblZ As Double

    Private m_dblSumofPitchAngles As Double = 90
    ''' <summary>
    ''' An empty string means no mate. The Mating_Assembly_Position getter shows it as "None".
    ''' </summary>
    Private m_strMate As String = ""
    Private m_sngMateAngle As Single
    Private m_sngMateCompensateAngle As Single

    Private m_intGearType As Spur.GearType

    'Streams
    Private m_intStream() As Integer = New Integer(9) {}
    ''' <summary>
    ''' Each array is declared with upper bound 9, which gives ten slots (0 to 9). Properties claim
    ''' slots by index: m_intStream 0 holds the rack offset, 1 the sizing method, 2 the hob-tip
    ''' flag, 3 SpurBalance and 4 dblRPMBevel01, while m_dblStream 1 holds dblRPMpinion.
    ''' </summary>
    Private m_dblStream() As Double = New Double(9) {}
    Private m_blnStream() As Boolean = New Boolean(9) {}
    Private m_strStream0 As String
    Private m_strStream1 As String
    Private m_strStream2 As String
    Private m_strStream3 As String
    Private m_strStream4 As String
    Private m_strStream5 As String
    Private m_strStream6 As String
    Private m_strStream7 As String
    Private m_strStream8 As String
    Private m_strStream9 As String


#End Region

#Region "Runtime Variables - Not Serializable"

    ''' <summary>
    ''' When the object is restored through formatter serialization, constructors and field
    ''' initializers don't run. The NonSerialized fields in this region then come back as False or
    ''' Nothing instead of the initial values written here.
    ''' </summary>
    <NonSerialized()>
    Protected m_IsDirty As Boolean = True

    ''' <summary>
    ''' Backing flag for blnUpdatingCenterDistance. Because it is not serialized, it never survives
    ''' a save and reload.
    ''' </summary>
    <NonSerialized()>
    Private m_blnUpdatingCenterDistance As Boolean

    ''' <summary>
    ''' Each factor array starts with the single element 1.
    ''' </summary>
    <NonSerialized()>
    Private intFactorsp() As Short = {1}

    <NonSerialized()>
    Private intFactorsg() As Short = {1}

    <NonSerialized()>
    Private intCommons() As Short = {1}

    <NonSerialized()>
    Private intCommonsBevel() As Short = {1}


#End Region

#Region "Constructor"

    ''' <summary>
    ''' Builds a unique position name from the given prefix. With an empty collection the result is
    ''' the prefix plus "1". Otherwise numbering starts at Count+1 and keeps counting up until no
    ''' existing position has that name. For example, with prefix "Gear" and three positions named
    ''' Gear1, Gear2 and Gear4, the first candidate is "Gear4", which is taken, so the name becomes
    ''' "Gear5".
    ''' </summary>
    Public Sub New(ByVal Name As String)
        Dim blnUnique As Boolean
        Dim strName As String

        strName = Name & "1"
        ' Because n starts at Count, numbers below Count+1 that were freed by deletions are never
        ' reused. n is a Short, so the count must fit in that range.
        Dim n As Short = objAssemblyGearTeq.colAssyPositions.Count
        If objAssemblyGearTeq.colAssyPositions.Count > 0 Then

            While blnUnique = False
                n += 1
                strName = Name & n.ToString
                blnUnique = True
                ' The inner loop stops at the first clash, sets blnUnique back to False, and the
                ' outer loop then tries the next number.
                For Each AP As AssyPosition In objAssemblyGearTeq.colAssyPositions
                    If (strName = AP.strName) Then
                        blnUnique = False
                        Exit For
                    End If
                Next
            End While

        End If
        ' Only the name is set here. The component, the mate and every numeric field keep their
        ' defaults.
        Me.strName = strName

    End Sub

#End Region

#Region "Property Declarations"

    ''' <summary>
    ''' The Balance value is stored as an integer in m_intStream(3) and converted back to Balance
    ''' when read.
    ''' </summary>
    Public Property SpurBalance As Balance
        Get
            Return m_intStream(3)
        End Get
        Set(value As Balance)
            m_intStream(3) = value
        End Set
    End Property

    ''' <summary>
    ''' Setters in this class set this to True when they store a changed component, mate or RPM. It
    ''' starts True for a newly constructed object.
    ''' </summary>
    <Browsable(False)>
    Public Property IsDirty As Boolean
        Get
            Return m_IsDirty
        End Get
        Set(value As Boolean)
            m_IsDirty = value
        End Set
    End Property


    ''' <summary>
    ''' Runs Euclid's algorithm on the two tooth counts and returns True only when their greatest
    ''' common divisor is 1. For 12 and 35: 35 divided by 12 leaves 11, then 12 divided by 11 leaves
    ''' 1, so the result is True. For 12 and 36 the first remainder is 0, so the result is False.
    ''' Equal counts, or a count of 1, also give False. A zero count makes the Double division
    ''' infinite, and the conversion to Short then overflows.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property IsSpurHunting As Boolean
        Get
            Dim sn, nz, bg, sa, z1, z2, z3 As Short

            ' The tooth counts come from objSpurGear1 and objSpurGear2, not from this position's
            ' component.
            Dim n1 As Short = objSpurGear1.intNumberOfTeeth
            Dim n2 As Short = objSpurGear2.intNumberOfTeeth

            ' Puts the smaller count in sn so that the first division yields a true quotient and
            ' remainder.
            If n1 <= n2 Then
                sn = n1 : nz = n2
            Else
                sn = n2 : nz = n1
            End If

            For n = 1 To 100
                z1 = Fix(nz / sn)
                ' The remainder is recovered from floating-point division and rounded by CShort.
                ' This absorbs tiny errors, such as 0.9999 times 12 becoming 11.
                z2 = CShort(((nz / sn) - z1) * sn)
                ' Short tooth counts finish Euclid's algorithm far within 100 steps, so the final
                ' Return False is reached only after a zero remainder.
                If z2 = 0 Then Return False
                If z2 = 1 Then Return True
                nz = sn : sn = z2
            Next

            Return False

        End Get
    End Property


    ''' <summary>
    ''' Runs the same coprime test as IsSpurHunting, on the tooth counts of objBevel01 and
    ''' objBevel02.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property IsBevelHunting As Boolean
        Get
            Dim sn, nz, bg, sa, z1, z2, z3 As Short

            Dim n1 As Short = objBevel01.intNumberOfTeeth
            Dim n2 As Short = objBevel02.intNumberOfTeeth

            If n1 <= n2 Then
                sn = n1 : nz = n2
            Else
                sn = n2 : nz = n1
            End If

            For n = 1 To 100
                z1 = Fix(nz / sn)
                z2 = CShort(((nz / sn) - z1) * sn)
                If z2 = 0 Then Return False
                If z2 = 1 Then Return True
                nz = sn : sn = z2
            Next

            Return False

        End Get
    End Property

    <Browsable(False)>
    Public Property intSpurSizingMethod As Short
        Get
            Return m_intStream(1)
        End Get
        Set(value As Short)
            m_intStream(1) = value
        End Set
    End Property

    ''' <summary>
    ''' Only a stored value of 1 reads as True. Setting False writes 0, so any other stored value is
    ''' replaced on the first write.
    ''' </summary>
    <Browsable(False)>
    Public Property AlternativeSpurSizingMethod As Boolean
        Get
            If intSpurSizingMethod = 1 Then Return True
            Return False
        End Get
        Set(value As Boolean)
            If value = True Then intSpurSizingMethod = 1 Else intSpurSizingMethod = 0
        End Set
    End Property

    <Browsable(False)>
    Public Property intUseHobTipAsMinRadius As Short
        Get
            Return m_intStream(2)
        End Get
        Set(value As Short)
            m_intStream(2) = value
        End Set
    End Property

    ''' <summary>
    ''' Uses the same 1-or-0 mapping over m_intStream(2) as AlternativeSpurSizingMethod does over
    ''' slot 1.
    ''' </summary>
    <Browsable(False)>
    Public Property UseHobTipAsMinRadius As Boolean
        Get
            If intUseHobTipAsMinRadius = 1 Then Return True
            Return False
        End Get
        Set(value As Boolean)
            If value = True Then intUseHobTipAsMinRadius = 1 Else intUseHobTipAsMinRadius = 0
        End Set
    End Property

    <Browsable(False)>
    Public Property intRackTeethOffset As Short
        Get
            Return m_intStream(0)
        End Get
        Set(value As Short)
            m_intStream(0) = value
        End Set
    End Property

    ''' <summary>
    ''' The grid-visible wrapper over m_intStream(0). Unlike RPM, this setter does not set IsDirty.
    ''' </summary>
    <Category("Spur"),
    Description("Allows the repositioning of the rack."),
    OrderedPropertyGrid.PropertyOrder(210)>
    Public Property Rack_Teeth_Offset As Short
        Get
            Return intRackTeethOffset
        End Get
        Set(value As Short)
            intRackTeethOffset = value
        End Set
    End Property

    ''' <summary>
    ''' Takes an angle in radians and returns the matching angle for the mating elliptical gear,
    ''' built from an ArcCos result plus or minus an offset of 2π (one lobe) or π/intLobes (more
    ''' lobes). Any lobe count other than 1 uses the doubled-angle form with θ halved.
    ''' </summary>
    <Browsable(False)>
    Private Function GetMateEllipticalAngle_deg(sAngle_rad As Single) As Single

        Dim dbla As Double = objEllipticalGear.dblA
        Dim dblb As Double = objEllipticalGear.dblB

        ' When a equals b the shape is a circle, so the function returns the input minus π/2
        ' immediately, before any normalization.
        If (dbla - dblb) = 0 Then GetMateEllipticalAngle_deg = sAngle_rad - Math.PI / 2 : Return GetMateEllipticalAngle_deg

        ' These two loops bring the angle into the open range from −2π to 2π. Exactly 2π becomes
        ' 0, and exactly −2π becomes 0.
        While sAngle_rad >= 2 * Math.PI
            sAngle_rad = sAngle_rad - 2 * Math.PI
        End While

        While sAngle_rad <= -2 * Math.PI
            sAngle_rad = sAngle_rad + 2 * Math.PI
        End While
        Dim dblr As Double
        Dim dblTheta As Double
        Dim dblNumerator, dblDenominator As Double
        Dim dblArg As Double


        If objEllipticalGear.intLobes = 1 Then

            ' dblr is the radius of the curve at the input angle. dblArg is the negated cosine of
            ' the angle at which the same curve's radius equals a+b−r, so the two radii always sum
            ' to a+b. With a=2, b=1 and angle 0: r=2, denominator 1, arg=(4−3)/1=1. With angle π:
            ' r=1, denominator 2, arg=(2−3)/1=−1.
            dblr = (2 * dbla * dblb) / (dbla + dblb - (dbla - dblb) * Math.Cos(1 * sAngle_rad))
            dblDenominator = (dbla + dblb - dblr)

            dblArg = ((2 * dbla * dblb) / dblDenominator - dbla - dblb) / (dbla - dblb)

            ' Clamps only above 1, to keep rounding from pushing the argument outside the domain
            ' of ArcCos on that side.
            If dblArg > 1 Then dblArg = 1
            dblTheta = ArcCos(dblArg) / 1

            If sAngle_rad > 0 Then

                ' 3π/3 equals π. For positive one-lobe angles above π the result is 2π−θ, and at
                ' or below π it is θ+2π. The branches with the same expression are kept separate
                ' only by their range labels.
                If sAngle_rad > (7 * Math.PI / 4) Then              '315-360 degrees
                    GetMateEllipticalAngle_deg = -dblTheta + 2 * Math.PI
                ElseIf (sAngle_rad > (3 * Math.PI / 2)) Then         '270-315 degrees
                    GetMateEllipticalAngle_deg = -dblTheta + 2 * Math.PI
                ElseIf (sAngle_rad > (5 * Math.PI / 4)) Then         '225-270 degrees
                    GetMateEllipticalAngle_deg = -dblTheta + 2 * Math.PI
                ElseIf (sAngle_rad > (3 * Math.PI / 3)) Then         '180-225 degrees
                    GetMateEllipticalAngle_deg = -dblTheta + 2 * Math.PI
                ElseIf (sAngle_rad > (3 * Math.PI / 4)) Then       '135-180 degrees
                    GetMateEllipticalAngle_deg = dblTheta + 2 * Math.PI
                Else                                                '0-135 degrees
                    GetMateEllipticalAngle_deg = dblTheta + 2 * Math.PI
                End If

            Else

                ' An input of exactly 0 lands in this negative branch. For one lobe, with
                ' magnitude m: m above π gives θ−2π; m in (3π/4, π] gives −θ−2π; m in (π/4, 3π/4]
                ' gives −θ+2π; m at most π/4 gives −θ−2π. So an input of 0 returns −θ−2π.
                If -sAngle_rad > (7 * Math.PI / 4) Then              '315-360 degrees
                    GetMateEllipticalAngle_deg = dblTheta - 2 * Math.PI
                ElseIf (-sAngle_rad > (3 * Math.PI / 2)) Then         '270-315 degrees
                    GetMateEllipticalAngle_deg = dblTheta - 2 * Math.PI
                ElseIf (-sAngle_rad > (5 * Math.PI / 4)) Then         '225-270 degrees
                    GetMateEllipticalAngle_deg = dblTheta - 2 * Math.PI
                ElseIf (-sAngle_rad > (3 * Math.PI / 3)) Then         '180-225 degrees
                    GetMateEllipticalAngle_deg = dblTheta - 2 * Math.PI
                ElseIf (-sAngle_rad > (3 * Math.PI / 4)) Then       '135-180 degrees
                    GetMateEllipticalAngle_deg = -dblTheta - 2 * Math.PI
                ElseIf (-sAngle_rad > (Math.PI / 2)) Then           '90-135 degrees
                    GetMateEllipticalAngle_deg = -dblTheta + 2 * Math.PI
                ElseIf (-sAngle_rad > (Math.PI / 4)) Then           '45-90 degrees
                    GetMateEllipticalAngle_deg = -dblTheta + 2 * Math.PI
                Else                                              '0-45 degrees
                    GetMateEllipticalAngle_deg = -dblTheta - 2 * Math.PI
                End If
            End If

        Else

            ' The multi-lobe form uses cos(2θ) and halves the ArcCos result. This mirrors the
            ' one-lobe derivation, with the radius pattern repeating twice per turn.
            dblr = (2 * dbla * dblb) / (dbla + dblb - (dbla - dblb) * Math.Cos(2 * sAngle_rad))
            dblDenominator = (dbla + dblb - dblr)

            dblArg = ((2 * dbla * dblb) / dblDenominator - dbla - dblb) / (dbla - dblb)
            If dblArg > 1 Then dblArg = 1
            dblTheta = ArcCos(dblArg) / 2

            If sAngle_rad > 0 Then
                ' Positive multi-lobe angles, with L the lobe count: above 3π/2 gives −θ+π/L; (π,
                ' 3π/2] gives θ+π/L; (3π/4, π] gives −θ+π/L; (π/2, 3π/4] gives −θ−π/L; at most π/2
                ' gives θ+π/L.
                If sAngle_rad > (7 * Math.PI / 4) Then              '315-360 degrees
                    GetMateEllipticalAngle_deg = -dblTheta + Math.PI / objEllipticalGear.intLobes
                ElseIf (sAngle_rad > (3 * Math.PI / 2)) Then         '270-315 degrees
                    GetMateEllipticalAngle_deg = -dblTheta + Math.PI / objEllipticalGear.intLobes
                ElseIf (sAngle_rad > (5 * Math.PI / 4)) Then         '225-270 degrees
                    GetMateEllipticalAngle_deg = dblTheta + Math.PI / objEllipticalGear.intLobes
                ElseIf (sAngle_rad > (3 * Math.PI / 3)) Then         '180-225 degrees
                    GetMateEllipticalAngle_deg = dblTheta + Math.PI / objEllipticalGear.intLobes
                ElseIf (sAngle_rad > (3 * Math.PI / 4)) Then       '135-180 degrees
                    GetMateEllipticalAngle_deg = -dblTheta + Math.PI / objEllipticalGear.intLobes
                ElseIf (sAngle_rad > (Math.PI / 2)) Then           '90-135 degrees
                    GetMateEllipticalAngle_deg = -dblTheta - Math.PI / objEllipticalGear.intLobes
                Else                                              '0-90 degrees
                    GetMateEllipticalAngle_deg = dblTheta + Math.PI / objEllipticalGear.intLobes
                End If

            Else

                ' Negative multi-lobe angles, with magnitude m: above 3π/2 gives θ+π/L; (π, 3π/2]
                ' gives −θ+π/L; (3π/4, π] gives θ+π/L; (π/2, 3π/4] gives θ−π/L; (π/4, π/2] gives
                ' −θ−π/L; at most π/4 gives −θ+π/L.
                If -sAngle_rad > (7 * Math.PI / 4) Then              '315-360 degrees
                    GetMateEllipticalAngle_deg = dblTheta + Math.PI / objEllipticalGear.intLobes
                ElseIf (-sAngle_rad > (3 * Math.PI / 2)) Then         '270-315 degrees
                    GetMateEllipticalAngle_deg = dblTheta + Math.PI / objEllipticalGear.intLobes
                ElseIf (-sAngle_rad > (5 * Math.PI / 4)) Then         '225-270 degrees
                    GetMateEllipticalAngle_deg = -dblTheta + Math.PI / objEllipticalGear.intLobes
                ElseIf (-sAngle_rad > (3 * Math.PI / 3)) Then         '180-225 degrees
                    GetMateEllipticalAngle_deg = -dblTheta + Math.PI / objEllipticalGear.intLobes
                ElseIf (-sAngle_rad > (3 * Math.PI / 4)) Then       '135-180 degrees
                    GetMateEllipticalAngle_deg = dblTheta + Math.PI / objEllipticalGear.intLobes
                ElseIf (-sAngle_rad > (Math.PI / 2)) Then           '90-135 degrees
                    GetMateEllipticalAngle_deg = dblTheta - Math.PI / objEllipticalGear.intLobes
                ElseIf (-sAngle_rad > (Math.PI / 4)) Then           '45-90 degrees
                    GetMateEllipticalAngle_deg = -dblTheta - Math.PI / objEllipticalGear.intLobes
                Else                                              '0-45 degrees
                    GetMateEllipticalAngle_deg = -dblTheta + Math.PI / objEllipticalGear.intLobes
                End If
            End If
        End If
    End Function

    <TypeConverter(GetType(GearTrax.PositionList)),
    Category("a Mating Component"),
    Description("Sets the mate assembly position for this component."),
    OrderedPropertyGrid.PropertyOrder(100)>
    Public Property Mating_Assembly_Position As String
        Get
            If m_strMate = "" Then Return "None" Else Return m_strMate
        End Get
        Set(ByVal value As String)
            ' Blocks circular meshing. The walk starts at the chosen position and climbs its
            ' parents. Within the first eight positions of that chain, finding one whose mate is
            ' already this position, or a chain longer than eight, leaves blnAllowed False, and
            ' the change is dropped.
            Dim str As String = strName
            Dim blnAllowed As Boolean = False

            ' If no position is found under the chosen name, the walk is skipped and the change is
            ' allowed.
            Dim ap As AssyPosition = Formulas.GetAPbyName(value)

            If ap IsNot Nothing Then
                If ap.strMate <> strName Then
                    ap = ap.objParentAssyPosition
                    If ap IsNot Nothing Then
                        If ap.strMate <> strName Then
                            ap = ap.objParentAssyPosition
                            If ap IsNot Nothing Then
                                If ap.strMate <> strName Then
                                    ap = ap.objParentAssyPosition
                                    If ap IsNot Nothing Then
                                        If ap.strMate <> strName Then
                                            ap = ap.objParentAssyPosition
                                            If ap IsNot Nothing Then
                                                If ap.strMate <> strName Then
                                                    ap = ap.objParentAssyPosition
                                                    If ap IsNot Nothing Then
                                                        If ap.strMate <> strName Then
                                                            ap = ap.objParentAssyPosition
                                                            If ap IsNot Nothing Then
                                                                If ap.strMate <> strName Then
                                                                    ap = ap.objParentAssyPosition
                                                                    If ap IsNot Nothing Then
                                                                        If ap.strMate <> strName Then
                                                                            ap = ap.objParentAssyPosition
                                                                            If ap IsNot Nothing Then
                                                                                blnAllowed = False
                                                                            Else
                                                                                blnAllowed = True
                                                                            End If
                                                                        End If
                                                                    Else
                                                                        blnAllowed = True
                                                                    End If
                                                                End If
                                                            Else
                                                                blnAllowed = True
                                                            End If
                                                        End If
                                                    Else
                                                        blnAllowed = True
                                                    End If
                                                End If
                                            Else
                                                blnAllowed = True
                                            End If
                                        End If
                                    Else
                                        blnAllowed = True
                                    End If
                                End If
                            Else
                                blnAllowed = True
                            End If
                        End If
                    Else
                        blnAllowed = True
                    End If
                End If
            Else
                blnAllowed = True
            End If

            ' Choosing this position's own name is rejected only here, after the walk. A permitted
            ' value sets IsDirty even when it equals the current mate.
            If blnAllowed = True Then
                If value = strName Then Exit Property
                m_strMate = value
                Me.IsDirty = True
            End If

        End Set
    End Property

    ''' <summary>
    ''' Ignores the "&lt;add new component&gt;" list entry, compared case-insensitively, and ignores
    ''' unchanged values. IsDirty is therefore set only when a different real component name is
    ''' stored.
    ''' </summary>
    <TypeConverter(GetType(GearTrax.ComponentList)),
    Category("a General - ASSEMBLY POSITION"),
    Description("Specifies the component for this assembly position.")>
    Public Property Component_at_this_location As String
        Get
            Return strComponentName
        End Get
        Set(value As String)
            If UCase(value) = UCase("<add new component>") Then Exit Property
            If strComponentName = value Then Exit Property
            Me.strComponentName = value
            IsDirty = True
        End Set
    End Property

    ''' <summary>
    ''' A plain flag wrapper with no side effects. Its backing field is not serialized.
    ''' </summary>
    <Browsable(False)>
    Public Property blnUpdatingCenterDistance As Boolean
        Get
            If m_blnUpdatingCenterDistance Then
                Return True
            Else
                Return False
            End If
        End Get
        Set(value As Boolean)
            m_blnUpdatingCenterDistance = value
        End Set
    End Property

    ''' <summary>
    ''' Defines the length units for this component.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property LengthUnits As String
        Get
            ' With no component resolved, units fall back to " in".
            If Me.objComponent IsNot Nothing Then
                ' Units are taken from whichever component objComponent resolves at the time of
                ' the call. Changing the component name therefore changes how every length on this
                ' position is formatted.
                Return Me.objComponent.LengthUnits
            Else
                Return " in"
            End If
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property strDecimals As String
        Get
            ' Used as a format pattern by the length and ratio properties. The fallback "0.0000"
            ' gives four decimal places, for example 1.25 shows as "1.2500".
            If Me.objComponent IsNot Nothing Then
                Return Me.objComponent.strDecimals
            Else
                Return "0.0000"
            End If
        End Get
    End Property

    <Browsable(False)>
    Public Property strComponentName As String
        Get
            Return m_strComponentName
        End Get
        Set(ByVal Value As String)
            m_strComponentName = Value
        End Set
    End Property

    <Browsable(False)>
    Public ReadOnly Property objComponent As Object
        Get
            ' Resolves the component again on each read, so callers in this class check the result
            ' for Nothing before using it.
            Return GetComponentByName(strComponentName)
        End Get
    End Property

    ''' <summary>
    ''' Parent Assembly Position's Component, if any
    ''' </summary>
    ''' <value>Parent Assembly Position's Component, if any</value>
    <Browsable(False)>
    Public ReadOnly Property objComponentParent() As Object
        Get

            ' Finds the parent component through the mate name, not through objParentAssyPosition.
            ' It returns Nothing when there is no mate or when no position has that name.
            If Me.strMate <> "" Then
                Dim ap As AssyPosition = Formulas.GetAPbyName(Me.strMate)
                If ap IsNot Nothing Then
                    Return Formulas.GetComponentByName(ap.strComponentName)
                Else
                    Return Nothing
                End If
            End If
            Return Nothing

        End Get
    End Property

    <Browsable(False)>
    Public Property strComponentPath As String
        Get
            Return m_strComponentPath
        End Get
        Set(ByVal Value As String)
            m_strComponentPath = Value
        End Set
    End Property

    <Browsable(False)>
    Public ReadOnly Property strComponentShortName() As String
        Get
            Dim comp = objComponent
            ' The component is late-bound, so strName is looked up at run time. The result is ""
            ' when no component resolves.
            If comp IsNot Nothing Then Return comp.strName
            Return ""
        End Get
    End Property

    <Category("a General - ASSEMBLY POSITION"),
    Description("Sets the name of this assembly position.")>
    Public Property Name_Position As String
        Get
            Return strName
        End Get
        Set(ByVal Value As String)
            ' Rejects any name already in use. If this position is in colAssyPositions, setting
            ' its current name also exits here, with nothing changed.
            For Each AP As AssyPosition In objAssemblyGearTeq.colAssyPositions
                If AP.strName = Value Then Exit Property
            Next

            ' Mates must be rewritten before strName changes, because the comparison uses the old
            ' name still held in strName. Renaming does not set IsDirty.
            For Each AP As AssyPosition In objAssemblyGearTeq.colAssyPositions
                If AP.strMate = strName Then AP.strMate = Value
            Next
            strName = Value
        End Set
    End Property

    <Browsable(False)>
    Public Property strName() As String
        Get
            Return m_strPositionName
        End Get
        Set(ByVal Value As String)
            m_strPositionName = Value
        End Set
    End Property

#End Region

#Region "Properties - Functions"

    Function GetMySplineMateAP() As AssyPosition
        Dim ap As AssyPosition = Me.objParentAssyPosition
        ' A parent position, if present, always wins over the spline search below.
        If ap IsNot Nothing Then Return ap

        ' With no parent, this searches for a spline of the opposite kind whose parent holds this
        ' same component, matched by component name. Such a position with no parent is skipped by
        ' the lookup below.
        If TypeOf objComponent Is SplineExternal Then
            For Each ap In objAssemblyGearTeq.colAssyPositions
                If TypeOf ap.objComponent Is SplineInternal Then
                    If ap.objParentAssyPosition IsNot Nothing AndAlso ap.objParentAssyPosition.objComponent.strName = objComponent.strName Then Return ap
                End If
            Next
        ElseIf TypeOf objComponent Is SplineInternal Then
            For Each ap In objAssemblyGearTeq.colAssyPositions
                If TypeOf ap.objComponent Is SplineExternal Then
                    If ap.objParentAssyPosition IsNot Nothing AndAlso ap.objParentAssyPosition.objComponent.strName = objComponent.strName Then Return ap
                End If
            Next
        End If
        ' Returns Nothing when the component is neither spline kind or when no opposite spline
        ' matches.
        Return Nothing
    End Function

    <Category("a Mating Component"),
    Description(""),
    OrderedPropertyGrid.PropertyOrder(110)>
    Public ReadOnly Property Gear_Ratio As String
        Get
            ' The "1:" prefix is copied literally into the output. A ratio of 35/12 with decimals
            ' "0.0000" shows as "1:2.9167".
            Return Format(sngGearRatio, "1:" & strDecimals)
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property sngGearRatio As Single
        Get
            ' Any planet mode above None makes the ratio 0. So does a missing component. A missing
            ' parent position, or a parent with no component, gives 1.
            If objAssemblyGearTeq.PlanetMode > PLANETSTYLE.None Then Return 0

            Dim c = objComponent
            If c Is Nothing Then Return 0
            Dim pap = objParentAssyPosition
            If pap Is Nothing Then Return 1
            Dim p = pap.objComponent
            If p Is Nothing Then Return 1

            ' Two belt pulleys compare pitch diameters, and a pulley paired with any other kind
            ' gives 1. Every other pairing divides tooth counts, so 35 teeth on a 12-tooth parent
            ' gives about 2.9167. A parent with zero teeth gives an infinite or undefined result
            ' rather than an exception.
            If TypeOf c Is BeltPulley And TypeOf p Is BeltPulley Then
                Return c.dblPitchDiameter / p.dblPitchDiameter
            ElseIf TypeOf c Is BeltPulley Or TypeOf p Is BeltPulley Then
                Return 1
            Else
                Return c.intNumberOfTeeth / p.intNumberOfTeeth
            End If

        End Get
    End Property


    <Category("a Mating Component"),
    OrderedPropertyGrid.PropertyOrder(104),
    Description("X Distance is the distance between the current component and it’s parent component on the X axis.")>
    Public Property X_Delta As String
        Get
            ' The pattern is decimals plus units, for example "0.0000 in", so 1.25 shows as
            ' "1.2500 in".
            Return Format(dblXdelta, strDecimals & LengthUnits)
        End Get
        Set(value As String)
            Dim db1 As Double
            Dim blnSuccess As Boolean
            ' Parses the text, stripping the units, and leaves dblXdelta untouched if parsing
            ' fails.
            ExtractLinearValue(value, db1, 4, LengthUnits, blnSuccess)
            If (blnSuccess = True) Then dblXdelta = db1
        End Set
    End Property

    <Category("a Mating Component"),
    OrderedPropertyGrid.PropertyOrder(105),
    Description("Y Distance is the distance between the current component and it’s parent component on the Y axis.")>
    Public Property Y_Delta As String
        Get
            Return Format(dblYdelta, strDecimals & LengthUnits)
        End Get
        Set(value As String)
            Dim db1 As Double
            Dim blnSuccess As Boolean
            ExtractLinearValue(value, db1, 4, LengthUnits, blnSuccess)
            If (blnSuccess = True) Then dblYdelta = db1
        End Set
    End Property

    <Category("a Mating Component"),
    OrderedPropertyGrid.PropertyOrder(106),
    Description("Z Distance is the distance between the current component and it’s parent component on the Z axis.")>
    Public Property Z_Delta As String
        Get
            Return Format(dblZdelta, strDecimals & LengthUnits)
        End Get
        Set(value As String)
            Dim db1 As Double
            Dim blnSuccess As Boolean
            ExtractLinearValue(value, db1, 4, LengthUnits, blnSuccess)
            If (blnSuccess = True) Then dblZdelta = db1
        End Set
    End Property

    <Category("a Mating Component"),
    OrderedPropertyGrid.PropertyOrder(107),
    Description("X Absolute is the X distance from the assembly origin.")>
    Public ReadOnly Property X_Absolute As String
        Get
            Return Format(dblX, strDecimals & LengthUnits)
        End Get
    End Property

    <Category("a Mating Component"),
    OrderedPropertyGrid.PropertyOrder(108),
    Description("Y Absolute is the Y distance from the assembly origin.")>
    Public ReadOnly Property Y_Absolute As String
        Get
            Return Format(dblY, strDecimals & LengthUnits)
        End Get
    End Property

    <Category("a Mating Component"),
    OrderedPropertyGrid.PropertyOrder(109),
    Description("Z Absolute is the Z distance from the assembly origin.")>
    Public ReadOnly Property Z_Absolute As String
        Get
            Return Format(dblZ, strDecimals & LengthUnits)
        End Get
    End Property

    <Category("a Mating Component"),
    OrderedPropertyGrid.PropertyOrder(103),
    Description("RPM is the revolutions per minute of the current component.")>
    Public Property RPM As String
        Get
            ' Shows one decimal place. The setter marks the position dirty only when the parsed
            ' value differs from the current one, but it writes the value either way.
            Return Format(dblRPM, "0.0")
        End Get
        Set(value As String)
            Dim db1 As Double
            Dim blnSuccess As Boolean
            ExtractSimpleValue(value, db1, 5, blnSuccess)
            If (blnSuccess = True) Then
                If Me.dblRPM <> db1 Then Me.IsDirty = True
                dblRPM = db1
            End If
        End Set
    End Property

    Public Property RPM_Pinion As String
        Get
            ' Reads and writes m_dblStream(1) through dblRPMpinion, with the same
            ' parse-then-compare rule as RPM.
            Return Format(dblRPMpinion, "0.0")
        End Get
        Set(value As String)
            Dim db1 As Double
            Dim blnSuccess As Boolean
            ExtractSimpleValue(value, db1, 5, blnSuccess)
            If (blnSuccess = True) Then
                If dblRPMpinion <> db1 Then Me.IsDirty = True
                dblRPMpinion = db1
            End If
        End Set
    End Property

    Public Property RPM_Bevel01 As String
        Get
            Return Format(dblRPMBevel01, "0.0")
        End Get
        Set(value As String)
            Dim db1 As Double
            Dim blnSuccess As Boolean
            ExtractSimpleValue(value, db1, 5, blnSuccess)
            If (blnSuccess = True) Then
                If dblRPMBevel01 <> db1 Then Me.IsDirty = True
                dblRPMBevel01 = db1
            End If
        End Set
    End Property

    ''' <summary>
    ''' Holds a full Double in m_dblStream(1), so no precision is lost.
    ''' </summary>
    <Browsable(False)>
    Public Property dblRPMpinion As Double
        Get
            Return m_dblStream(1)
        End Get
        Set(value As Double)
            m_dblStream(1) = value
        End Set
    End Property

    ''' <summary>
    ''' Stored in the Integer slot m_intStream(4), so an assigned Double is rounded to the nearest
    ''' whole number, with halves going to the even neighbour. For example, 1750.6 becomes 1751 and
    ''' 2.5 becomes 2, and RPM_Bevel01 then always shows ".0".
    ''' </summary>
    <Browsable(False)>
    Public Property dblRPMBevel01 As Double
        Get
            Return m_intStream(4)
        End Get
        Set(value As Double)
            m_intStream(4) = value
        End Set
    End Property


#End Region


End Class
