' Models a grooved belt pulley for classic V-belt, narrow V-belt and poly-V belt sections, on top
' of the HubBore base class. The chosen BeltType, the Deep_Groove flag and the stored pitch
' diameter drive a set of lookup properties: groove widths, depths, spacings, angles and DIN7867
' poly-V profile offsets. Derived sizes such as dblPulleyOD and dblMidPlane are recomputed from
' those lookups on every read. Shared drawing routines turn these values into a 3D wireframe, and
' PartCAD assembles the revolve profiles built by the colRevolve getters together with the hub,
' bore and keyway features. Set the belt section and deep-groove flag before entering an OD,
' because the OD setter solves for the pitch diameter through them.
Imports System.ComponentModel
<Serializable()> Partial Public Class BeltPulley
    Inherits HubBore
#Region "Variables"
    Private m_blnFlipBeltSide, m_blnDriving As Boolean
    Private m_blnUseBeltThickness, m_blnEngageBelt As Boolean
    ''' <summary>
    ''' The pitch diameter is the only stored size that the groove tables key on; OD, widths and
    ''' angles are all derived from it. It starts at five inches scaled by Inch.
    ''' </summary>
    Private m_dblBeltLength As Double, m_dblPitchDiameter As Double = 5 * Inch
    Private m_strBeltType As String
    Private m_blnDeepGroove As Boolean = False
    ''' <summary>
    ''' Starts at one groove. The Number_Of_Grooves getter can raise this field in place for poly-V
    ''' sections, so the stored value may change on a read.
    ''' </summary>
    Private m_intNumberOfGrooves As Short = 1
    Private m_dblPulleyThickness, m_dblCenterDistance As Double
    Public Bushing As New Bushing

    Private m_sngX() As Single = New Single(0) {}, m_sngY() As Single = New Single(0) {}, m_sngZ() As Single = New Single(0) {}
    ''' <summary>
    ''' Each colRevolve getter empties this collection before building a new profile; it is
    ''' NonSerialized, so it is not written out with the part.
    ''' </summary>
    <NonSerialized()> Private m_colRevolveEntities As Collection
    <NonSerialized()> Private Planet_Mode As Options.PlanetMode = Options.PlanetMode.None

    Public Annotation As New AnnotationBeltPulley
    ''' <summary>
    ''' Starts as -1 cast to KeywayPos and keeps that value until Keyway_Position is assigned while
    ''' the part is unlocked.
    ''' </summary>
    Private m_KeywayPosition As KeywayPos = CType(-1, KeywayPos)
    Private m_dblRPM() As Double = New Double(0) {}
    Dim dblK As Double() = New Double() {0.0700787, 0.0194959, 0.0608298, 0.0259721, 0.0700787, 0.0293385, 0.0184979, _
                                     0.1422781, 0, 0.1552304, 0, 0.1355454}

    ''' <summary>
    ''' Generic storage slots. Keyway keeps its value in m_intStream(0), strNotes uses m_strStream2,
    ''' and the Belt_Section setter writes m_strStream1.
    ''' </summary>
    Private m_intStream(9) As Integer, m_dblStream(9) As Double
    Private m_strStream0 As String, m_strStream1 As String, m_strStream2 As String, m_strStream3 As String
    Private m_strStream4 As String, m_strStream5 As String, m_strStream6 As String, m_strStream7 As String
    Private m_strStream8 As String, m_strStream9 As String

    ''' <summary>
    ''' The colAuxiliarySketch setter writes this field; the getter builds its collection fresh each
    ''' time instead of returning it.
    ''' </summary>
    Private m_colAuxiliarySketch As Collection
#End Region
#Region "Properties"
    <CategoryAttribute("a Standard"), DescriptionAttribute("Defines the belt section for the pulley.")> _
    Public Property Belt_Section() As BeltType
        Get
            ' The section is kept in a string field, so each read converts that string back into
            ' the enum; the setter stores the enum into the string.
            Belt_Section = CType(m_strBeltType, BeltType)
        End Get
        Set(ByVal Value As BeltType)
            If Not blnLocked Then
                m_strBeltType = Value
                ' Mid(…, 3, 4) takes characters three to six of the enum name. "H_PolyV_Pulley"
                ' gives "Poly" and "A_Pulley" gives "Pull", so only the five poly-V members match
                ' and have their deep-groove flag cleared.
                If UCase(Mid(Belt_Section.ToString, 3, 4)) = "POLY" Then Deep_Groove = False
            End If
            ' This assignment sits outside the lock test, so it runs on every set, locked or not.
            m_strStream1 = objRegistration.Serial_Number
        End Set
    End Property
    <CategoryAttribute("e Pulley Geometry Data"), DescriptionAttribute("Defines if the groove is deep or not.")> _
    Public Property Deep_Groove() As Boolean
        Get
            Deep_Groove = m_blnDeepGroove
        End Get
        Set(ByVal Value As Boolean)
            If Not blnLocked Then
                ' Poly-V sections never keep a deep groove, and every other section takes the
                ' value as given. The test reads the current Belt_Section, so assign the section
                ' first.
                If UCase(Mid(Belt_Section.ToString, 3, 4)) = "POLY" Then m_blnDeepGroove = False Else m_blnDeepGroove = Value
            End If
        End Set
    End Property
    <CategoryAttribute("e Pulley Geometry Data"), DescriptionAttribute("Defines the number of grooves.  Some checking is done to make certian that it is within the standard selected.")> _
    Public Property Number_Of_Grooves() As Short
        Get
            ' The getter enforces each poly-V section's minimum groove count by rewriting the
            ' stored field, so reading it can change it. For example, an L section stored with 2
            ' grooves reads back as 6 and stays at 6. V-belt sections are returned unchanged.
            Select Case Belt_Section
                Case BeltType.H_PolyV_Pulley
                    If m_intNumberOfGrooves < 4 Then m_intNumberOfGrooves = 4
                Case BeltType.J_PolyV_Pulley
                    If m_intNumberOfGrooves < 4 Then m_intNumberOfGrooves = 4
                Case BeltType.K_PolyV_Pulley
                    If m_intNumberOfGrooves < 4 Then m_intNumberOfGrooves = 4
                Case BeltType.L_PolyV_Pulley
                    If m_intNumberOfGrooves < 6 Then m_intNumberOfGrooves = 6
                Case BeltType.M_PolyV_Pulley
                    If m_intNumberOfGrooves < 6 Then m_intNumberOfGrooves = 6
            End Select
            Number_Of_Grooves = m_intNumberOfGrooves
        End Get
        Set(ByVal Value As Short)
            ' Values outside 1 to 20 are dropped without notice, as is any value while the part is
            ' locked, and the previous count stays.
            If Value >= 1 And Value <= 20 Then
                If Not blnLocked Then
                    m_intNumberOfGrooves = Value
                End If
            End If
        End Set
    End Property
    <CategoryAttribute("e Pulley Geometry Data"), DescriptionAttribute("Defines the pitch diameter.")> _
    Public Property Diameter_Pitch() As String
        Get
            ' The pitch diameter is formatted to four decimals, with the length-unit text appended
            ' to the format pattern.
            Diameter_Pitch = Format(dblPitchDiameter, "0.0000" & LengthUnits)
        End Get
        Set(ByVal Value As String)
            Dim sngTemp As Double, blnOK As Boolean

            ' ExtractLinearValue fills sngTemp and blnOK by reference. The pitch diameter changes
            ' only when blnOK comes back true and the part is unlocked.
            Call ExtractLinearValue(Value, sngTemp, 4, LengthUnits, blnOK)
            If blnOK Then
                If Not blnLocked Then dblPitchDiameter = CDbl(sngTemp)
            End If
        End Set
    End Property
    <CategoryAttribute("e Pulley Geometry Data"), DescriptionAttribute("Defines the pulley outside diameter.  Changing this value will also change the pitch diameter.")> _
    Public Property Pulley_OD() As String
        Get
            ' The OD is not stored. It is recomputed from the pitch diameter and the section
            ' tables on each read and shown with three decimals.
            Pulley_OD = Format(dblPulleyOD, "0.000" & LengthUnits)
        End Get
        Set(ByVal Value As String)
            Dim sngTemp As Double, blnOK As Boolean

            ' A locked part leaves before any parsing, so the entered text is not examined at all.
            If blnLocked Then Exit Property
            Call ExtractLinearValue(Value, sngTemp, 4, LengthUnits, blnOK)
            ' This is the inverse of dblPulleyOD for V-belt sections: pitch = OD − 2·Xpulley. For
            ' an A section without deep groove, Xpulley is 0.125 inch, so an OD of 5.25 inch gives
            ' a 5.0 inch pitch diameter. Xpulley depends on the section and the deep-groove flag,
            ' so set those before the OD.
            ' Poly-V sections invert dblPulleyOD by adding twice DIN7867_DepthStart.
            If blnOK Then
                ' The enum places every poly-V member at or after H_PolyV_Pulley, so this
                ' comparison separates V-belt sections from poly-V ones.
                If Belt_Section < BeltType.H_PolyV_Pulley Then
                    dblPitchDiameter = CDbl(sngTemp) - Xpulley * 2#
                Else
                    dblPitchDiameter = CDbl(sngTemp) + DIN7867_DepthStart * 2#
                End If
            End If
        End Set
    End Property
    <Browsable(False)> Public Property strNotes() As String
        Get
            ' In Visual Basic, comparing a string with Nothing through = also matches an empty
            ' string. Both an unset note and an empty note are therefore replaced by the hint
            ' text, which is then stored.
            If m_strStream2 = CType(Nothing, String) Then m_strStream2 = "Shift-Enter for next line"
            strNotes = m_strStream2
        End Get
        Set(ByVal Value As String)
            m_strStream2 = Value
        End Set
    End Property
    <Browsable(False)> Public ReadOnly Property dblFaceWidth() As Double
        Get
            ' The face width is twice the half-width measured from the centre plane, so it follows
            ' the section, the groove count and the spacing tables.
            dblFaceWidth = dblMidPlane * 2.0#
        End Get
    End Property
    <Browsable(False)> Public Property dblPitchDiameter() As Double
        Get
            dblPitchDiameter = m_dblPitchDiameter
        End Get
        Set(ByVal Value As Double)
            ' A locked part ignores new pitch diameters. Diameter_Pitch, Pulley_OD and SwitchUnits
            ' all write through this setter or the same lock, so they share this rule.
            If Not blnLocked Then
                m_dblPitchDiameter = Value
            End If
        End Set
    End Property
    <Browsable(False)> Public ReadOnly Property Wpulley() As Double
        Get
            ' Returns the groove top width in inches times Inch. V sections step up by
            ' pitch-diameter band: an A section at 5.0 in pitch gets 0.494 in and at 6.0 in gets
            ' 0.504 in. Every branch exits at once. A pairing with no entry falls through to the 0
            ' at the end, for example the AB combo or V3, V5 and V8 sections with Deep_Groove set.
            If Not Deep_Groove Then
                Select Case Belt_Section
                    Case BeltType.A_Pulley
                        If dblPitchDiameter <= 5.4 * Inch Then Wpulley = 0.494 * Inch : Exit Property
                        If dblPitchDiameter > 5.4 * Inch Then Wpulley = 0.504 * Inch : Exit Property
                    Case BeltType.B_Pulley
                        If dblPitchDiameter <= 7.0 * Inch Then Wpulley = 0.637 * Inch : Exit Property
                        If dblPitchDiameter > 7.0 * Inch Then Wpulley = 0.65 * Inch : Exit Property
                    Case BeltType.AB_Combo_Pulley
                        If dblPitchDiameter <= 6.8 * Inch Then Wpulley = 0.612 * Inch : Exit Property
                        If dblPitchDiameter > 6.8 * Inch Then Wpulley = 0.625 * Inch : Exit Property
                    Case BeltType.C_Pulley
                        If dblPitchDiameter <= 7.99 * Inch Then Wpulley = 0.879 * Inch : Exit Property
                        If dblPitchDiameter > 7.99 * Inch And dblPitchDiameter <= 12.0 * Inch Then Wpulley = 0.887 * Inch : Exit Property
                        If dblPitchDiameter > 12.0 * Inch Then Wpulley = 0.895 * Inch : Exit Property
                    Case BeltType.D_Pulley
                        If dblPitchDiameter <= 12.99 * Inch Then Wpulley = 1.259 * Inch : Exit Property
                        If dblPitchDiameter > 12.99 * Inch And dblPitchDiameter <= 17.0 * Inch Then Wpulley = 1.271 * Inch : Exit Property
                        If dblPitchDiameter > 17.0 * Inch Then Wpulley = 1.283 * Inch : Exit Property
                    Case BeltType.E_Pulley
                        If dblPitchDiameter <= 24.0 * Inch Then Wpulley = 1.527 * Inch : Exit Property
                        If dblPitchDiameter > 24.0 * Inch Then Wpulley = 1.542 * Inch : Exit Property
                    Case BeltType.V3_Pulley
                        Wpulley = 0.35 * Inch : Exit Property
                    Case BeltType.V5_Pulley
                        Wpulley = 0.6 * Inch : Exit Property
                    Case BeltType.V8_Pulley
                        Wpulley = 1.0 * Inch : Exit Property
                    Case BeltType.H_PolyV_Pulley
                        Wpulley = 0.051181102 * Inch : Exit Property
                    Case BeltType.J_PolyV_Pulley
                        Wpulley = 0.070866141 * Inch : Exit Property
                    Case BeltType.K_PolyV_Pulley
                        Wpulley = 0.098425196 * Inch : Exit Property
                    Case BeltType.L_PolyV_Pulley
                        Wpulley = 0.129921259 * Inch : Exit Property
                    Case BeltType.M_PolyV_Pulley
                        Wpulley = 0.251968503 * Inch : Exit Property
                End Select
            Else
                Select Case Belt_Section
                    Case BeltType.A_Pulley
                        If dblPitchDiameter <= 5.4 * Inch Then Wpulley = 0.589 * Inch : Exit Property
                        If dblPitchDiameter > 5.4 * Inch Then Wpulley = 0.611 * Inch : Exit Property
                    Case BeltType.B_Pulley
                        If dblPitchDiameter <= 7.0 * Inch Then Wpulley = 0.747 * Inch : Exit Property
                        If dblPitchDiameter > 7.0 * Inch Then Wpulley = 0.774 * Inch : Exit Property
                    Case BeltType.C_Pulley
                        If dblPitchDiameter <= 7.99 * Inch Then Wpulley = 1.066 * Inch : Exit Property
                        If dblPitchDiameter > 7.99 * Inch And dblPitchDiameter <= 12.0 * Inch Then Wpulley = 1.085 * Inch : Exit Property
                        If dblPitchDiameter > 12.0 * Inch Then Wpulley = 1.105 * Inch : Exit Property
                    Case BeltType.D_Pulley
                        If dblPitchDiameter <= 12.99 * Inch Then Wpulley = 1.513 * Inch : Exit Property
                        If dblPitchDiameter > 12.99 * Inch And dblPitchDiameter <= 17.0 * Inch Then Wpulley = 1.541 * Inch : Exit Property
                        If dblPitchDiameter > 17.0 * Inch Then Wpulley = 1.569 * Inch : Exit Property
                    Case BeltType.E_Pulley
                        If dblPitchDiameter <= 24.0 * Inch Then Wpulley = 1.816 * Inch : Exit Property
                        If dblPitchDiameter > 24.0 * Inch Then Wpulley = 1.849 * Inch : Exit Property
                End Select
            End If
            ' This is the fallback for any section and groove-type pairing that has no table
            ' entry.
            Wpulley = 0#
        End Get
    End Property
    <Browsable(False)> Public ReadOnly Property sGrooveAngle() As Double
        Get
            ' Returns the included groove angle in degrees, chosen by pitch-diameter band. The
            ' empty Case lines for poly-V sections end the Select without assigning a value, so
            ' those sections reach the 0 at the bottom. A C section at 10 in pitch is past 7.99
            ' but not past 12, so it gets 36. V3, V5 and V8 use inclusive lower bounds, so a V3 at
            ' exactly 3.5 in gets 38.
            If Not Deep_Groove Then
                Select Case Belt_Section
                    Case BeltType.H_PolyV_Pulley
                    Case BeltType.J_PolyV_Pulley
                    Case BeltType.K_PolyV_Pulley
                    Case BeltType.L_PolyV_Pulley
                    Case BeltType.M_PolyV_Pulley
                    Case BeltType.A_Pulley
                        If dblPitchDiameter <= 5.4 * Inch Then sGrooveAngle = 34.0 : Exit Property
                        If dblPitchDiameter > 5.4 * Inch Then sGrooveAngle = 38.0 : Exit Property
                    Case BeltType.B_Pulley
                        If dblPitchDiameter <= 7.0 * Inch Then sGrooveAngle = 34.0 : Exit Property
                        If dblPitchDiameter > 7.0 * Inch Then sGrooveAngle = 38.0 : Exit Property
                    Case BeltType.AB_Combo_Pulley
                        If dblPitchDiameter <= 6.8 * Inch Then sGrooveAngle = 34.0 : Exit Property
                        If dblPitchDiameter > 6.8 * Inch Then sGrooveAngle = 38.0 : Exit Property
                    Case BeltType.C_Pulley
                        If dblPitchDiameter <= 7.99 * Inch Then sGrooveAngle = 34.0 : Exit Property
                        If dblPitchDiameter > 7.99 * Inch And dblPitchDiameter <= 12.0 * Inch Then sGrooveAngle = 36.0 : Exit Property
                        If dblPitchDiameter > 12.0 * Inch Then sGrooveAngle = 38.0 : Exit Property
                    Case BeltType.D_Pulley
                        If dblPitchDiameter <= 12.99 * Inch Then sGrooveAngle = 34.0 : Exit Property
                        If dblPitchDiameter > 12.99 * Inch And dblPitchDiameter <= 17.0 * Inch Then sGrooveAngle = 36.0 : Exit Property
                        If dblPitchDiameter > 17.0 * Inch Then sGrooveAngle = 38.0 : Exit Property
                    Case BeltType.E_Pulley
                        If dblPitchDiameter <= 24.0 * Inch Then sGrooveAngle = 36.0 : Exit Property
                        If dblPitchDiameter > 24.0 * Inch Then sGrooveAngle = 38.0 : Exit Property
                    Case BeltType.V3_Pulley
                        If dblPitchDiameter < 3.5 * Inch Then sGrooveAngle = 36.0 : Exit Property
                        If dblPitchDiameter >= 3.5 * Inch And dblPitchDiameter <= 6.0 * Inch Then sGrooveAngle = 38.0 : Exit Property
                        If dblPitchDiameter > 6.0 * Inch And dblPitchDiameter <= 12.0 * Inch Then sGrooveAngle = 40.0 : Exit Property
                        If dblPitchDiameter > 12.0 * Inch Then sGrooveAngle = 42.0 : Exit Property
                    Case BeltType.V5_Pulley
                        If dblPitchDiameter < 10.0 * Inch Then sGrooveAngle = 38.0 : Exit Property
                        If dblPitchDiameter >= 10.0 * Inch And dblPitchDiameter <= 16.0 * Inch Then sGrooveAngle = 40.0 : Exit Property
                        If dblPitchDiameter > 16.0 * Inch Then sGrooveAngle = 42.0 : Exit Property
                    Case BeltType.V8_Pulley
                        If dblPitchDiameter < 16.0 * Inch Then sGrooveAngle = 38.0 : Exit Property
                        If dblPitchDiameter >= 16.0 * Inch And dblPitchDiameter <= 22.4 * Inch Then sGrooveAngle = 40.0 : Exit Property
                        If dblPitchDiameter > 22.4 * Inch Then sGrooveAngle = 42.0 : Exit Property
                End Select
                '   Polys not influenced by deep groove
            Else
                '   Deep Groove angles
                Select Case Belt_Section
                    Case BeltType.A_Pulley
                        If dblPitchDiameter <= 5.4 * Inch Then sGrooveAngle = 34.0 : Exit Property
                        If dblPitchDiameter > 5.4 * Inch Then sGrooveAngle = 38.0 : Exit Property
                    Case BeltType.B_Pulley
                        If dblPitchDiameter <= 7.0 * Inch Then sGrooveAngle = 34.0 : Exit Property
                        If dblPitchDiameter > 7.0 * Inch Then sGrooveAngle = 38.0 : Exit Property
                    Case BeltType.C_Pulley
                        If dblPitchDiameter <= 7.99 * Inch Then sGrooveAngle = 34.0 : Exit Property
                        If dblPitchDiameter > 7.99 * Inch And dblPitchDiameter <= 12.0 * Inch Then sGrooveAngle = 36.0 : Exit Property
                        If dblPitchDiameter > 12.0 * Inch Then sGrooveAngle = 38.0 : Exit Property
                    Case BeltType.D_Pulley
                        If dblPitchDiameter <= 12.99 * Inch Then sGrooveAngle = 34.0 : Exit Property
                        If dblPitchDiameter > 12.99 * Inch And dblPitchDiameter <= 17.0 * Inch Then sGrooveAngle = 36.0 : Exit Property
                        If dblPitchDiameter > 17.0 * Inch Then sGrooveAngle = 38.0 : Exit Property
                    Case BeltType.E_Pulley
                        If dblPitchDiameter <= 24.0 * Inch Then sGrooveAngle = 36.0 : Exit Property
                        If dblPitchDiameter > 24.0 * Inch Then sGrooveAngle = 38.0 : Exit Property
                End Select
            End If
            ' A zero angle makes tan of half the angle zero in the V-bottom formulas, so the
            ' groove bottom then comes out as wide as the top.
            sGrooveAngle = 0.0#
        End Get
    End Property
    <Browsable(False)> Public ReadOnly Property Dpulley() As Double
        Get
            ' Groove depth, measured radially inward from the outside diameter. The drawing and
            ' sketch code place the groove bottom at OD/2 minus this value. Poly-V sections take
            ' it from DIN7867_DepthFull divided by 25.4 rather than from a fixed table value.
            If Not Deep_Groove Then
                Select Case Belt_Section
                    Case BeltType.A_Pulley
                        Dpulley = 0.49 * Inch : Exit Property
                    Case BeltType.B_Pulley
                        Dpulley = 0.58 * Inch : Exit Property
                    Case BeltType.AB_Combo_Pulley
                        Dpulley = 0.625 * Inch : Exit Property
                    Case BeltType.C_Pulley
                        Dpulley = 0.78 * Inch : Exit Property
                    Case BeltType.D_Pulley
                        Dpulley = 1.05 * Inch : Exit Property
                    Case BeltType.E_Pulley
                        Dpulley = 1.3 * Inch : Exit Property
                    Case BeltType.V3_Pulley
                        Dpulley = 0.35 * Inch : Exit Property
                    Case BeltType.V5_Pulley
                        Dpulley = 0.6 * Inch : Exit Property
                    Case BeltType.V8_Pulley
                        Dpulley = 1.0 * Inch : Exit Property
                    Case BeltType.H_PolyV_Pulley
                        Dpulley = DIN7867_DepthFull / 25.4 * Inch : Exit Property
                    Case BeltType.J_PolyV_Pulley
                        Dpulley = DIN7867_DepthFull / 25.4 * Inch : Exit Property
                    Case BeltType.K_PolyV_Pulley
                        Dpulley = DIN7867_DepthFull / 25.4 * Inch : Exit Property
                    Case BeltType.L_PolyV_Pulley
                        Dpulley = DIN7867_DepthFull / 25.4 * Inch : Exit Property
                    Case BeltType.M_PolyV_Pulley
                        Dpulley = DIN7867_DepthFull / 25.4 * Inch : Exit Property
                End Select
            Else 'blnDeepGroove = True
                Select Case Belt_Section
                    Case BeltType.A_Pulley
                        Dpulley = 0.645 * Inch : Exit Property
                    Case BeltType.B_Pulley
                        Dpulley = 0.76 * Inch : Exit Property
                    Case BeltType.C_Pulley
                        Dpulley = 1.085 * Inch : Exit Property
                    Case BeltType.D_Pulley
                        Dpulley = 1.465 * Inch : Exit Property
                    Case BeltType.E_Pulley
                        Dpulley = 1.745 * Inch : Exit Property
                End Select
            End If
            Dpulley = 0.0#
        End Get
    End Property
    <Browsable(False)> Public ReadOnly Property Xpulley() As Double
        Get
            ' Radial step from the pitch circle out to the OD for V sections, applied on both
            ' sides. A B section at 7 in pitch without deep groove adds 2 × 0.175 for a 7.35 in
            ' OD; with deep groove it adds 2 × 0.355 for 7.71 in. Pulley_OD subtracts the same
            ' amount when solving for the pitch diameter.
            If Not Deep_Groove Then
                Select Case Belt_Section
                    Case BeltType.A_Pulley
                        Xpulley = 0.125 * Inch : Exit Property
                    Case BeltType.B_Pulley
                        Xpulley = 0.175 * Inch : Exit Property
                    Case BeltType.AB_Combo_Pulley
                        Xpulley = 0.175 * Inch : Exit Property
                    Case BeltType.C_Pulley
                        Xpulley = 0.2 * Inch : Exit Property
                    Case BeltType.D_Pulley
                        Xpulley = 0.3 * Inch : Exit Property
                    Case BeltType.E_Pulley
                        Xpulley = 0.4 * Inch : Exit Property
                    Case BeltType.V3_Pulley
                        Xpulley = 0.025 * Inch : Exit Property
                    Case BeltType.V5_Pulley
                        Xpulley = 0.05 * Inch : Exit Property
                    Case BeltType.V8_Pulley
                        Xpulley = 0.1 * Inch : Exit Property
                    Case BeltType.H_PolyV_Pulley
                        Xpulley = DIN7867_DepthStart / 25.4 * Inch : Exit Property
                    Case BeltType.J_PolyV_Pulley
                        Xpulley = DIN7867_DepthStart / 25.4 * Inch : Exit Property
                    Case BeltType.K_PolyV_Pulley
                        Xpulley = DIN7867_DepthStart / 25.4 * Inch : Exit Property
                    Case BeltType.L_PolyV_Pulley
                        Xpulley = DIN7867_DepthStart / 25.4 * Inch : Exit Property
                    Case BeltType.M_PolyV_Pulley
                        Xpulley = DIN7867_DepthStart / 25.4 * Inch : Exit Property
                End Select
            Else
                ' Deep Groove values
                Select Case Belt_Section
                    Case BeltType.A_Pulley
                        Xpulley = 0.28 * Inch : Exit Property
                    Case BeltType.B_Pulley
                        Xpulley = 0.355 * Inch : Exit Property
                    Case BeltType.C_Pulley
                        Xpulley = 0.505 * Inch : Exit Property
                    Case BeltType.D_Pulley
                        Xpulley = 0.715 * Inch : Exit Property
                    Case BeltType.E_Pulley
                        Xpulley = 0.845 * Inch : Exit Property
                End Select
            End If
            Xpulley = 0#
        End Get
    End Property
    <Browsable(False)> Public ReadOnly Property Spulley() As Double
        Get
            ' Groove centre-to-centre spacing for V sections. dblMidPlane uses it, and it is the
            ' per-groove offset in DrawPulleyVBelt and colRevolveVBelt. The poly-V cases are empty
            ' and return 0, because poly grooves are stepped by Epulley instead.
            If Not Deep_Groove Then
                Select Case Belt_Section
                    Case BeltType.H_PolyV_Pulley
                    Case BeltType.J_PolyV_Pulley
                    Case BeltType.K_PolyV_Pulley
                    Case BeltType.L_PolyV_Pulley
                    Case BeltType.M_PolyV_Pulley
                    Case BeltType.A_Pulley
                        Spulley = 0.625 * Inch : Exit Property
                    Case BeltType.B_Pulley
                        Spulley = 0.75 * Inch : Exit Property
                    Case BeltType.AB_Combo_Pulley
                        Spulley = 0.75 * Inch : Exit Property
                    Case BeltType.C_Pulley
                        Spulley = 1.0 * Inch : Exit Property
                    Case BeltType.D_Pulley
                        Spulley = 1.438 * Inch : Exit Property
                    Case BeltType.E_Pulley
                        Spulley = 1.75 * Inch : Exit Property
                    Case BeltType.V3_Pulley
                        Spulley = 0.407 * Inch : Exit Property
                    Case BeltType.V5_Pulley
                        Spulley = 0.688 * Inch : Exit Property
                    Case BeltType.V8_Pulley
                        Spulley = 1.125 * Inch : Exit Property
                End Select
            Else
                Select Case Belt_Section
                    Case BeltType.A_Pulley
                        Spulley = 0.75 * Inch : Exit Property
                    Case BeltType.B_Pulley
                        Spulley = 0.875 * Inch : Exit Property
                    Case BeltType.C_Pulley
                        Spulley = 1.25 * Inch : Exit Property
                    Case BeltType.D_Pulley
                        Spulley = 1.75 * Inch : Exit Property
                    Case BeltType.E_Pulley
                        Spulley = 2.0625 * Inch : Exit Property
                End Select
            End If
            Spulley = 0#
        End Get
    End Property
    <Browsable(False)> Public ReadOnly Property Epulley() As Double
        Get
            ' For V sections this is the distance from a pulley face to the first groove centre.
            ' For poly-V it equals DIN7867_Rillenabstand_e, which the poly routines also use as
            ' the groove-to-groove step.
            If Not Deep_Groove Then
                Select Case Belt_Section
                    Case BeltType.A_Pulley
                        Epulley = 0.41000000000000003 * Inch : Exit Property
                    Case BeltType.B_Pulley
                        Epulley = 0.575 * Inch : Exit Property
                    Case BeltType.AB_Combo_Pulley
                        Epulley = 0.575 * Inch : Exit Property
                    Case BeltType.C_Pulley
                        Epulley = 0.7629999999999999 * Inch : Exit Property
                    Case BeltType.D_Pulley
                        Epulley = 1.0 * Inch : Exit Property
                    Case BeltType.E_Pulley
                        Epulley = 1.248 * Inch : Exit Property
                    Case BeltType.V3_Pulley
                        Epulley = 0.344 * Inch : Exit Property
                    Case BeltType.V5_Pulley
                        Epulley = 0.5 * Inch : Exit Property
                    Case BeltType.V8_Pulley
                        Epulley = 0.75 * Inch : Exit Property
                    Case BeltType.H_PolyV_Pulley
                        Epulley = DIN7867_Rillenabstand_e : Exit Property
                    Case BeltType.J_PolyV_Pulley
                        Epulley = DIN7867_Rillenabstand_e : Exit Property
                    Case BeltType.K_PolyV_Pulley
                        Epulley = DIN7867_Rillenabstand_e : Exit Property
                    Case BeltType.L_PolyV_Pulley
                        Epulley = DIN7867_Rillenabstand_e : Exit Property
                    Case BeltType.M_PolyV_Pulley
                        Epulley = DIN7867_Rillenabstand_e : Exit Property
                End Select
            Else
                Select Case Belt_Section
                    Case BeltType.A_Pulley
                        Epulley = 0.47250000000000003 * Inch : Exit Property
                    Case BeltType.B_Pulley
                        Epulley = 0.6375 * Inch : Exit Property
                    Case BeltType.C_Pulley
                        Epulley = 0.8875 * Inch : Exit Property
                    Case BeltType.D_Pulley
                        Epulley = 1.1875 * Inch : Exit Property
                    Case BeltType.E_Pulley
                        Epulley = 1.4375 * Inch : Exit Property
                End Select
            End If
            Epulley = 0.0#
        End Get
    End Property
    <Browsable(False)> Public ReadOnly Property blnAllowDeepGroove() As Boolean
        Get
            ' Returns True for every V-belt section and False for poly-V or any unlisted value.
            ' The Deep_Groove setter runs its own name test and does not consult this property.
            Select Case Belt_Section
                Case BeltType.A_Pulley
                    Return True
                Case BeltType.B_Pulley
                    Return True
                Case BeltType.AB_Combo_Pulley
                    Return True
                Case BeltType.C_Pulley
                    Return True
                Case BeltType.D_Pulley
                    Return True
                Case BeltType.E_Pulley
                    Return True
                Case BeltType.V3_Pulley
                    Return True
                Case BeltType.V5_Pulley
                    Return True
                Case BeltType.V8_Pulley
                    Return True
                Case BeltType.H_PolyV_Pulley
                    Return False
                Case BeltType.J_PolyV_Pulley
                    Return False
                Case BeltType.K_PolyV_Pulley
                    Return False
                Case BeltType.L_PolyV_Pulley
                    Return False
                Case BeltType.M_PolyV_Pulley
                    Return False
            End Select
            Return False
        End Get
    End Property
    <Browsable(False)> Public ReadOnly Property r1Pulley() As Double
        Get
            ' Poly-V-only radius; every V section gets 0.
            Select Case Belt_Section
                Case BeltType.H_PolyV_Pulley
                    r1Pulley = 0.005905511811 * Inch
                Case BeltType.J_PolyV_Pulley
                    r1Pulley = 0.007874 * Inch
                Case BeltType.K_PolyV_Pulley
                    r1Pulley = 0.009842519685 * Inch
                Case BeltType.L_PolyV_Pulley
                    r1Pulley = 0.015748031 * Inch
                Case BeltType.M_PolyV_Pulley
                    r1Pulley = 0.029527559 * Inch
                Case Else
                    r1Pulley = 0.0#
            End Select
        End Get
    End Property
    <Browsable(False)> Public ReadOnly Property r2Pulley() As Double
        Get
            ' Companion poly-V radius; V sections again get 0.
            Select Case Belt_Section
                Case BeltType.H_PolyV_Pulley
                    r2Pulley = 0.011811023 * Inch
                Case BeltType.J_PolyV_Pulley
                    r2Pulley = 0.015748031 * Inch
                Case BeltType.K_PolyV_Pulley
                    r2Pulley = 0.019685039 * Inch
                Case BeltType.L_PolyV_Pulley
                    r2Pulley = 0.015748031 * Inch
                Case BeltType.M_PolyV_Pulley
                    r2Pulley = 0.029527559 * Inch
                Case Else
                    r2Pulley = 0.0#
            End Select
        End Get
    End Property
    <Browsable(False)> Public ReadOnly Property dblPulleyOD() As Double
        Get
            ' The poly-V OD lies below the pitch diameter by twice DIN7867_DepthStart, while a
            ' V-section OD lies above it by twice Xpulley. The Pulley_OD setter applies the exact
            ' reverse of each branch.
            Select Case Belt_Section
                Case BeltType.H_PolyV_Pulley, BeltType.J_PolyV_Pulley, BeltType.K_PolyV_Pulley, _
                        BeltType.L_PolyV_Pulley, BeltType.M_PolyV_Pulley
                    dblPulleyOD = dblPitchDiameter - DIN7867_DepthStart * 2.0#
                Case Else
                    dblPulleyOD = dblPitchDiameter + Xpulley * 2.0#
            End Select
        End Get
    End Property
    <Browsable(False)> Public Property intNumberOfGrooves() As Integer
        Get
            ' Integer view of the raw groove field, used by every loop in this file. Unlike
            ' Number_Of_Grooves it skips the lock, the 1 to 20 range and the poly minimums. A
            ' minimum therefore shows here only after Number_Of_Grooves has been read and has
            ' rewritten the field.
            Return CInt(m_intNumberOfGrooves)
        End Get
        Set(ByVal Value As Integer)
            ' CShort throws an OverflowException for values outside the Short range.
            m_intNumberOfGrooves = CShort(Value)
        End Set
    End Property
    <Browsable(False)> Public Property dblPulleyThickness() As Double
        Get
            ' Plain storage. Both poly drawing routines overwrite it each time they draw.
            Return m_dblPulleyThickness
        End Get
        Set(ByVal Value As Double)
            m_dblPulleyThickness = Value
        End Set
    End Property
    <Browsable(False)> Public ReadOnly Property dblMidPlane() As Double
        Get
            ' Half the face width, measured from the centre plane. For V sections it is half the
            ' spread between the outer groove centres plus Epulley; an A section with 3 grooves
            ' gives 0.625/2 × 2 + 0.41 = 1.035 in. For poly-V it is half of (n−1) groove pitches
            ' plus two Wpulley margins. All drawing and sketch code places the two faces at
            ' ±dblMidPlane.
            Select Case Belt_Section
                Case BeltType.H_PolyV_Pulley, BeltType.J_PolyV_Pulley, BeltType.K_PolyV_Pulley, _
                        BeltType.L_PolyV_Pulley, BeltType.M_PolyV_Pulley
                    dblMidPlane = (DIN7867_Rillenabstand_e * (intNumberOfGrooves - 1) + Wpulley * 2.0#) / 2.0#
                Case Else
                    dblMidPlane = Spulley / 2.0# * (intNumberOfGrooves - 1) + Epulley
            End Select
        End Get
    End Property
    <Browsable(False)> Public Property dblCenterDistance() As Double
        Get
            Return m_dblCenterDistance
        End Get
        Set(ByVal Value As Double)
            m_dblCenterDistance = Value
        End Set
    End Property
    <Browsable(False)> Public ReadOnly Property intNumberOfTeeth() As Double
        Get
            ' Four per inch of pitch diameter, so a 5 in pitch gives 20. Dividing by Inch first
            ' keeps the count independent of the unit scale.
            Return CDbl(dblPitchDiameter / Inch * 4.0)
        End Get
    End Property
    <Browsable(False)> Public Property colAuxiliarySketch() As Collection
        Get
            ' Each read builds a new one-entity collection: a construction circle at the origin
            ' with the current pitch diameter. Its first dimension is a diameter named
            ' PitchDiameter, and its second marks it concentric with partner 0.
            Dim tmpColl As New Collection, tmpCircle As New CircleCI

            tmpColl.Add(New CircleCI)
            ' Collection indices start at 1, so Item(Count) is the entry just added, and the
            ' circle is filled in through this reference.
            tmpCircle = CType(tmpColl.Item(tmpColl.Count), CircleCI)
            tmpCircle.Xc = 0.0# : tmpCircle.Yc = 0.0# : tmpCircle.Zc = 0.0#
            tmpCircle.Diameter = dblPitchDiameter
            tmpCircle.DimensionName(0) = "PitchDiameter"
            tmpCircle.Orientation(0) = EntitiesCI.DimensionOrient.Diameter
            tmpCircle.DimX(0) = dblPitchDiameter : tmpCircle.DimY(0) = dblPitchDiameter
            tmpCircle.Construction = True
            tmpCircle.Orientation(1) = EntitiesCI.DimensionOrient.Concentric
            tmpCircle.DimensionPartner(1) = 0

            colAuxiliarySketch = tmpColl
        End Get
        Set(ByVal colValue As Collection)
            m_colAuxiliarySketch = colValue
        End Set
    End Property
    <Browsable(False)> Public Property Keyway_Position() As KeywayPos
        Get
            Keyway_Position = m_KeywayPosition
        End Get
        Set(ByVal Value As KeywayPos)
            If Not blnLocked Then
                m_KeywayPosition = Value
            End If
        End Set
    End Property
    <CategoryAttribute("z Hub Data"), DescriptionAttribute("Specifies the type of keyway, if any.")> _
    Overrides Property Keyway() As BoreKeyway
        Get
            ' An unset Integer slot reads as 0, which compares equal to Nothing, so it is replaced
            ' by 1 as the default keyway type.
            If m_intStream(0) = Nothing Then m_intStream(0) = 1
            Keyway = m_intStream(0)
        End Get
        Set(ByVal Value As BoreKeyway)
            If Not blnLocked Then
                m_intStream(0) = Value
                ' A standard keyway makes the keyseat depth and width inputs read-only; only
                ' Non_Standard lets the user edit them.
                If Value <> BoreKeyway.Non_Standard Then
                    txtBeltPulleyKeyseatDepth.IsReadOnly = True
                    txtBeltPulleyKeyseatWidth.IsReadOnly = True
                Else
                    txtBeltPulleyKeyseatDepth.IsReadOnly = False
                    txtBeltPulleyKeyseatWidth.IsReadOnly = False
                End If
            End If
        End Set
    End Property
    <Browsable(False)> Public ReadOnly Property DIN7867_Rillenabstand_e() As Double
        Get
            ' Poly-V groove pitch. This table and every other DIN7867 table below return 0 for V
            ' sections, so geometry built from them collapses to zero for those sections.
            Select Case Belt_Section
                Case BeltType.H_PolyV_Pulley
                    DIN7867_Rillenabstand_e = 0.06299212598425198 * Inch
                Case BeltType.J_PolyV_Pulley
                    DIN7867_Rillenabstand_e = 0.09212598425196851 * Inch
                Case BeltType.K_PolyV_Pulley
                    DIN7867_Rillenabstand_e = 0.14015748031496064 * Inch
                Case BeltType.L_PolyV_Pulley
                    DIN7867_Rillenabstand_e = 0.18503937007874016 * Inch
                Case BeltType.M_PolyV_Pulley
                    DIN7867_Rillenabstand_e = 0.3700787401574803 * Inch
                Case Else
                    DIN7867_Rillenabstand_e = 0.0#
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Full groove depth below the pitch circle. The poly drawing and sketch take the root diameter
    ''' as the pitch diameter minus twice this value.
    ''' </summary>
    <Browsable(False)> Public ReadOnly Property DIN7867_DepthFull() As Double
        Get
            Select Case Belt_Section
                Case BeltType.H_PolyV_Pulley
                    DIN7867_DepthFull = 0.05451814566929134 * Inch
                Case BeltType.J_PolyV_Pulley
                    DIN7867_DepthFull = 0.08556358267716536 * Inch
                Case BeltType.K_PolyV_Pulley
                    DIN7867_DepthFull = 0.15523044488188978 * Inch
                Case BeltType.L_PolyV_Pulley
                    DIN7867_DepthFull = 0.24004472047244094 * Inch
                Case BeltType.M_PolyV_Pulley
                    DIN7867_DepthFull = 0.48387646062992123 * Inch
                Case Else
                    DIN7867_DepthFull = 0.0#
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Radial offset from the pitch circle down to the OD for poly-V. dblPulleyOD subtracts twice
    ''' this value, and Pulley_OD adds it back.
    ''' </summary>
    <Browsable(False)> Public ReadOnly Property DIN7867_DepthStart() As Double
        Get

            Select Case Belt_Section
                Case BeltType.H_PolyV_Pulley
                    DIN7867_DepthStart = 0.0020665708661417323 * Inch
                Case BeltType.J_PolyV_Pulley
                    DIN7867_DepthStart = 0.00445140157480315 * Inch
                Case BeltType.K_PolyV_Pulley
                    DIN7867_DepthStart = 0.019495937007874015 * Inch
                Case BeltType.L_PolyV_Pulley
                    DIN7867_DepthStart = 0.046441240157480315 * Inch
                Case BeltType.M_PolyV_Pulley
                    DIN7867_DepthStart = 0.08909546456692914 * Inch
                Case Else
                    DIN7867_DepthStart = 0.0#
            End Select
        End Get
    End Property
    ''' <summary>
    ''' D1X and D1Y locate the upper flank point of a poly groove: D1X axially from the groove
    ''' centre, D1Y radially below the pitch radius. The arc profile and the arc wireframe place
    ''' this point at ±D1X around each groove centre.
    ''' </summary>
    <Browsable(False)> Public ReadOnly Property DIN7867_D1X() As Double
        Get
            Select Case Belt_Section
                Case BeltType.H_PolyV_Pulley
                    DIN7867_D1X = 0.0259466968503937 * Inch
                Case BeltType.J_PolyV_Pulley
                    DIN7867_D1X = 0.03866383858267717 * Inch
                Case BeltType.K_PolyV_Pulley
                    DIN7867_D1X = 0.06082979527559055 * Inch
                Case BeltType.L_PolyV_Pulley
                    DIN7867_D1X = 0.07772137795275591 * Inch
                Case BeltType.M_PolyV_Pulley
                    DIN7867_D1X = 0.15729253937007875 * Inch
                Case Else
                    DIN7867_D1X = 0.0#
            End Select
        End Get
    End Property
    <Browsable(False)> Public ReadOnly Property DIN7867_D1Y() As Double
        Get
            Select Case Belt_Section
                Case BeltType.H_PolyV_Pulley
                    DIN7867_D1Y = 0.005952279527559055 * Inch
                Case BeltType.J_PolyV_Pulley
                    DIN7867_D1Y = 0.009632346456692914 * Inch
                Case BeltType.K_PolyV_Pulley
                    DIN7867_D1Y = 0.025972118110236225 * Inch
                Case BeltType.L_PolyV_Pulley
                    DIN7867_D1Y = 0.05680312992125985 * Inch
                Case BeltType.M_PolyV_Pulley
                    DIN7867_D1Y = 0.10852400393700788 * Inch
                Case Else
                    DIN7867_D1Y = 0.0#
            End Select
        End Get
    End Property
    ''' <summary>
    ''' D2X and D2Y locate the lower flank point, where each flank line meets the root arc; the root
    ''' arc runs from +D2X to −D2X.
    ''' </summary>
    <Browsable(False)> Public ReadOnly Property DIN7867_D2X() As Double
        Get
            Select Case Belt_Section
                Case BeltType.H_PolyV_Pulley
                    DIN7867_D2X = 0.011098732283464568 * Inch
                Case BeltType.J_PolyV_Pulley
                    DIN7867_D2X = 0.014798311023622049 * Inch
                Case BeltType.K_PolyV_Pulley
                    DIN7867_D2X = 0.018497885826771653 * Inch
                Case BeltType.L_PolyV_Pulley
                    DIN7867_D2X = 0.014798311023622049 * Inch
                Case BeltType.M_PolyV_Pulley
                    DIN7867_D2X = 0.02774683070866142 * Inch
                Case Else
                    DIN7867_D2X = 0.0#
            End Select
        End Get
    End Property
    <Browsable(False)> Public ReadOnly Property DIN7867_D2Y() As Double
        Get
            Select Case Belt_Section
                Case BeltType.H_PolyV_Pulley
                    DIN7867_D2Y = 0.0467467283464567 * Inch
                Case BeltType.J_PolyV_Pulley
                    DIN7867_D2Y = 0.07520234645669291 * Inch
                Case BeltType.K_PolyV_Pulley
                    DIN7867_D2Y = 0.14227808661417324 * Inch
                Case BeltType.L_PolyV_Pulley
                    DIN7867_D2Y = 0.2296828346456693 * Inch
                Case BeltType.M_PolyV_Pulley
                    DIN7867_D2Y = 0.4644479212598426 * Inch
                Case Else
                    DIN7867_D2Y = 0.0#
            End Select
        End Get
    End Property
    <Browsable(False)> Public ReadOnly Property DIN7867_PN() As Double
        Get
            Select Case Belt_Section
                Case BeltType.H_PolyV_Pulley
                    DIN7867_PN = 0.03937007874015748 * Inch
                Case BeltType.J_PolyV_Pulley
                    DIN7867_PN = 0.05905511811023623 * Inch
                Case BeltType.K_PolyV_Pulley
                    DIN7867_PN = 0.0984251968503937 * Inch
                Case BeltType.L_PolyV_Pulley
                    DIN7867_PN = 0.1377952755905512 * Inch
                Case BeltType.M_PolyV_Pulley
                    DIN7867_PN = 0.2755905511811024 * Inch
                Case Else
                    DIN7867_PN = 0.0#
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Tip radius. Each tip fillet in the arc profile has its centre this far below the OD radius.
    ''' </summary>
    <Browsable(False)> Public ReadOnly Property DIN7867_ra() As Double
        Get
            Select Case Belt_Section
                Case BeltType.H_PolyV_Pulley
                    DIN7867_ra = 0.005905511811023622 * Inch
                Case BeltType.J_PolyV_Pulley
                    DIN7867_ra = 0.007874015748031498 * Inch
                Case BeltType.K_PolyV_Pulley
                    DIN7867_ra = 0.00984251968503937 * Inch
                Case BeltType.L_PolyV_Pulley
                    DIN7867_ra = 0.015748031496062995 * Inch
                Case BeltType.M_PolyV_Pulley
                    DIN7867_ra = 0.029527559055118113 * Inch
                Case Else
                    DIN7867_ra = 0.0#
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Root radius. The root arc's centre sits this far above the root radius.
    ''' </summary>
    <Browsable(False)> Public ReadOnly Property DIN7867_ri() As Double
        Get
            Select Case Belt_Section
                Case BeltType.H_PolyV_Pulley
                    DIN7867_ri = 0.011811023622047244 * Inch
                Case BeltType.J_PolyV_Pulley
                    DIN7867_ri = 0.015748031496062995 * Inch
                Case BeltType.K_PolyV_Pulley
                    DIN7867_ri = 0.01968503937007874 * Inch
                Case BeltType.L_PolyV_Pulley
                    DIN7867_ri = 0.015748031496062995 * Inch
                Case BeltType.M_PolyV_Pulley
                    DIN7867_ri = 0.029527559055118113 * Inch
                Case Else
                    DIN7867_ri = 0.0#
            End Select
        End Get
    End Property
#End Region
#Region "Subs and Functions"
    ''' <summary>
    ''' The member order matters. Belt_Section &lt; H_PolyV_Pulley is used to separate V sections
    ''' from poly-V ones, so new V sections must go before H_PolyV_Pulley and new poly sections
    ''' after it. The "POLY" name test elsewhere also depends on characters three to six of each
    ''' name.
    ''' </summary>
    Enum BeltType
        A_Pulley = 0
        B_Pulley
        AB_Combo_Pulley
        C_Pulley
        D_Pulley
        E_Pulley
        V3_Pulley
        V5_Pulley
        V8_Pulley
        H_PolyV_Pulley
        J_PolyV_Pulley
        K_PolyV_Pulley
        L_PolyV_Pulley
        M_PolyV_Pulley
    End Enum
    ''' <summary>
    ''' Only the name is set here; all geometry starts from the field initialisers.
    ''' </summary>
    Public Sub New(ByVal Name As String)
        strName = Name
    End Sub

    <Category("b Part Modeling"), Description("Sets the units for the component, select inches or mm.")> _
       Overrides Property Units() As ciUnits
        Get
            Units = m_intUnits
        End Get
        Set(ByVal Value As ciUnits)
            ' SwitchUnits must run before the field changes, because it compares the requested
            ' units with the current ones to decide whether to scale and in which direction.
            SwitchUnits(Value)
            m_intUnits = Value
        End Set
    End Property
    Public Sub SwitchUnits(ByVal Value As ciUnits)
        Dim sngConv As Single
        ' Asking for the units already in use leaves every value untouched.
        If Value <> Me.Units Then
            '~~~~ find out the conversion factor from the current units to the new units...
            If Me.Units = ciUnits.inches Then sngConv = 25.4F Else sngConv = 0.03937008F
            '~~~~ now convert the units for the active part...
            dblPitchDiameter = dblPitchDiameter * sngConv

            ' Going from inches multiplies by 25.4; otherwise the factor is 0.03937008, so a 5 in
            ' pitch becomes 127 mm. The factors are Singles whose product is slightly above 1, so
            ' a round trip does not return exactly the starting value. The pitch diameter is
            ' converted through its lock-checked setter, while these fields are scaled directly.
            dblCenterDistance *= sngConv
            dblBore(Me) *= sngConv
            dblBoreChamfer *= sngConv
            dblHubDiameterSide(1) *= sngConv
            dblHubFilletSide(1) *= sngConv
            dblHubWidthSide(1) *= sngConv
            dblHubDiameterSide(2) *= sngConv
            dblHubFilletSide(2) *= sngConv
            dblHubWidthSide(2) *= sngConv
        End If

    End Sub
#End Region
#Region "Drawing Code"
    ''' <summary>
    ''' Dispatches on the same name test that Belt_Section's setter uses: poly-V sections get the
    ''' wireframe with DIN7867 arcs, and every other section gets the V-groove wireframe.
    ''' </summary>
    Public Shared Sub DrawPulley(ByVal V As BeltPulley, ByVal myAP As AssyPosition, ByVal G As Graphics, ByVal myPen As Pen, ByVal sngEW As Single, ByVal sngNS As Single, ByVal Rotation As Single, ByVal Scale As Single)
        If UCase(Mid(V.Belt_Section.ToString, 3, 4)) = "POLY" Then
            DrawPulleyPolyBeltWithArcs(V, myAP, G, myPen, sngEW, sngNS, Rotation, Scale)
        Else
            DrawPulleyVBelt(V, myAP, G, myPen, sngEW, sngNS, Rotation, Scale)
        End If
    End Sub
    ''' <summary>
    ''' Draws a poly-V pulley as circles in planes along the axis, one per profile station, joined
    ''' by edge lines. It follows the same groove outline that colRevolvePolyBeltWithArcs sketches.
    ''' Zpoly and Zpoly2 leapfrog: each step moves one of them to the next station and connects it
    ''' to the other, which still holds the previous station, so keep the assignment order.
    ''' </summary>
    Public Shared Sub DrawPulleyPolyBeltWithArcs(ByVal V As BeltPulley, ByVal myAP As AssyPosition, ByVal G As Graphics, ByVal myPen As Pen, ByVal sngEW As Single, ByVal sngNS As Single, ByVal Rotation As Single, ByVal Scale As Single)
        Dim a, Zpoly, Zpoly2 As Double, i As Integer, Inch As Single = V.Inch, Ypoly As Double
        Dim PenArc As New Pen(Color.FromArgb(120, V.Part_Color), 1 / G.DpiX)
        Dim dblOD As Double = V.dblPulleyOD
        ' Root diameter: the pitch diameter minus twice the full groove depth.
        Dim dbl As Double = V.dblPitchDiameter - V.DIN7867_DepthFull * 2.0#
        Dim dblMidPlane As Double = V.dblMidPlane

        ' Circles and edge lines use the negated assembly Y.
        Ypoly = -myAP.dblY

        For i = 0 To V.intNumberOfGrooves - 1
            ' Poly grooves are stepped by Epulley, which for poly sections is the DIN7867 groove
            ' pitch.
            a = V.Epulley * i
            ' 2d draw segment
            ' draw edge from the hub
            If i = 0 Then
                ' The near face is drawn once, at dblMidPlane before the assembly Z, ahead of the
                ' first groove.
                Zpoly2 = myAP.dblZ - dblMidPlane
                DrawRoutines.DrawRingFace3dRev2(G, myPen, V.dblShadingID2ndSide(V), dblOD, 0, 0, _
                    Zpoly2, Zpoly2, True, 0, 0, myAP.dblX, myAP.dblY, myAP.dblZ, _
                    sngEW, sngNS, 60, Scale / Inch, 0.25, False, objOptions.Shaded_Display_Near_Side.GetHashCode())
            End If

            ' This groove's outline starts half a pitch before the groove centre, which lies at
            ' −dblMidPlane + Wpulley + a from the assembly Z.
            Zpoly = myAP.dblZ - dblMidPlane + V.Wpulley - V.DIN7867_Rillenabstand_e / 2.0# + a
            DrawRoutines.DrawCircle3d(G, myPen, dblOD, myAP.dblX, Ypoly, Zpoly, 0, sngEW, sngNS, 60, Scale / Inch, 0.25, False, 0)
            ' line first arc
            If i = 0 Then
                ' The first groove joins the near face's OD circle to this one. Later grooves
                ' instead connect back to the previous groove's last flank station, which Zpoly2
                ' still holds.
                DrawRoutines.DrawEdgesBetween2Circles(G, myPen, "Z", dblOD, myAP.dblX, Ypoly, Zpoly, dblOD, myAP.dblX, Ypoly, Zpoly2, 0, sngEW, sngNS, Scale / Inch)
            Else
                DrawRoutines.DrawEdgesBetween2Circles(G, myPen, "Z", V.dblPitchDiameter - V.DIN7867_D1Y * 2.0#, myAP.dblX, Ypoly, Zpoly, dblOD, myAP.dblX, Ypoly, Zpoly2, 0, sngEW, sngNS, Scale / Inch)
            End If
            ' first arc
            Zpoly2 = myAP.dblZ - dblMidPlane + V.Wpulley - V.DIN7867_D1X + a
            ' Upper flank station at −D1X from the groove centre, on the circle of diameter pitch
            ' − 2·D1Y.
            DrawRoutines.DrawCircle3d(G, myPen, V.dblPitchDiameter - V.DIN7867_D1Y * 2.0#, myAP.dblX, Ypoly, Zpoly2, 0, sngEW, sngNS, 60, Scale / Inch, 0.25, False, 0)
            ' line 2
            DrawRoutines.DrawEdgesBetween2Circles(G, myPen, "Z", dblOD, myAP.dblX, Ypoly, Zpoly2, V.dblPitchDiameter - V.DIN7867_D1Y * 2.0#, myAP.dblX, Ypoly, Zpoly, 0, sngEW, sngNS, Scale / Inch)
            ' second arc
            Zpoly = myAP.dblZ - dblMidPlane + V.Wpulley - V.DIN7867_D2X + a
            ' Lower flank station at −D2X, on the circle of diameter pitch − 2·D2Y.
            DrawRoutines.DrawCircle3d(G, myPen, V.dblPitchDiameter - V.DIN7867_D2Y * 2.0#, myAP.dblX, Ypoly, Zpoly, 0, sngEW, sngNS, 60, Scale / Inch, 0.25, False, 0)

            ' line 3
            DrawRoutines.DrawEdgesBetween2Circles(G, myPen, "Z", V.dblPitchDiameter - V.DIN7867_D1Y * 2.0#, myAP.dblX, Ypoly, Zpoly, V.dblPitchDiameter - V.DIN7867_D2Y * 2.0#, myAP.dblX, Ypoly, Zpoly2, 0, sngEW, sngNS, Scale / Inch)
            ' third arc
            Zpoly2 = myAP.dblZ - dblMidPlane + V.Wpulley + a
            ' Groove bottom, at the groove centre on the root diameter.
            DrawRoutines.DrawCircle3d(G, myPen, dbl, myAP.dblX, Ypoly, Zpoly2, 0, sngEW, sngNS, 60, Scale / Inch, 0.25, False, 0)
            ' line 4
            DrawRoutines.DrawEdgesBetween2Circles(G, myPen, "Z", V.dblPitchDiameter - V.DIN7867_D2Y * 2.0#, myAP.dblX, Ypoly, Zpoly2, dbl, myAP.dblX, Ypoly, Zpoly, 0, sngEW, sngNS, Scale / Inch)

            ' fourth arc
            Zpoly = myAP.dblZ - dblMidPlane + V.Wpulley + V.DIN7867_D2X + a
            ' Lower flank station on the far side, at +D2X.
            DrawRoutines.DrawCircle3d(G, myPen, V.dblPitchDiameter - V.DIN7867_D2Y * 2.0#, myAP.dblX, Ypoly, Zpoly, 0, sngEW, sngNS, 60, Scale / Inch, 0.25, False, 0)
            ' line 5
            DrawRoutines.DrawEdgesBetween2Circles(G, myPen, "Z", dbl, myAP.dblX, Ypoly, Zpoly, V.dblPitchDiameter - V.DIN7867_D2Y * 2.0#, myAP.dblX, Ypoly, Zpoly2, 0, sngEW, sngNS, Scale / Inch)

            ' fifth arc
            Zpoly2 = myAP.dblZ - dblMidPlane + V.Wpulley + V.DIN7867_D1X + a
            ' Upper flank station on the far side, at +D1X; the next groove, or the closing step,
            ' connects from here.
            DrawRoutines.DrawCircle3d(G, myPen, V.dblPitchDiameter - V.DIN7867_D1Y * 2.0#, myAP.dblX, Ypoly, Zpoly2, 0, sngEW, sngNS, 60, Scale / Inch, 0.25, False, 0)
            ' line 6
            DrawRoutines.DrawEdgesBetween2Circles(G, myPen, "Z", V.dblPitchDiameter - V.DIN7867_D2Y * 2.0#, myAP.dblX, Ypoly, Zpoly2, V.dblPitchDiameter - V.DIN7867_D1Y * 2.0#, myAP.dblX, Ypoly, Zpoly, 0, sngEW, sngNS, Scale / Inch)
            ' The last groove also closes the outline: an OD circle half a pitch past its centre,
            ' the far face at +dblMidPlane, and edges joining them.
            If i = V.intNumberOfGrooves - 1 Then
                ' sixth arc
                Zpoly = myAP.dblZ - dblMidPlane + V.Wpulley + V.DIN7867_Rillenabstand_e / 2.0# + a
                DrawRoutines.DrawCircle3d(G, myPen, dblOD, myAP.dblX, Ypoly, Zpoly, 0, sngEW, sngNS, 60, Scale / Inch, 0.25, False, 0)
                ' line 7
                DrawRoutines.DrawEdgesBetween2Circles(G, myPen, "Z", V.dblPitchDiameter - V.DIN7867_D1Y * 2.0#, myAP.dblX, Ypoly, Zpoly, dblOD, myAP.dblX, Ypoly, Zpoly2, 0, sngEW, sngNS, Scale / Inch)
                ' last draw segment
                Zpoly2 = myAP.dblZ + dblMidPlane
                DrawRoutines.DrawRingFace3dRev2(G, myPen, V.dblShadingID1stSide(V), dblOD, 0, 0, _
                    Zpoly2, Zpoly2, False, 0, 0, myAP.dblX, myAP.dblY, myAP.dblZ, _
                    sngEW, sngNS, 60, Scale / Inch, 0.25, False, objOptions.Shaded_Display_Near_Side.GetHashCode())
                ' lines curcumfrence 
                DrawRoutines.DrawEdgesBetween2Circles(G, myPen, "Z", dblOD, myAP.dblX, Ypoly, Zpoly2, dblOD, myAP.dblX, Ypoly, Zpoly, 0, sngEW, sngNS, Scale / Inch)
            End If
        Next i


        ' a still holds the last groove's offset, Epulley·(n−1), so a one-groove pulley stores
        ' 2·Epulley and a two-groove pulley stores Epulley.
        V.dblPulleyThickness = V.Epulley * 2.0# - a
        ' Releases the pen created at the start of the method.
        PenArc.Dispose()
    End Sub

    ''' <summary>
    ''' Straight-flank variant for poly-V. Each groove is drawn as an OD circle, a root circle half
    ''' a pitch along, and edge lines between them, without the DIN7867 fillet stations.
    ''' </summary>
    Public Shared Sub DrawPulleyPolyBelt(ByVal V As BeltPulley, ByVal myAP As AssyPosition, ByVal G As Graphics, ByVal myPen As Pen, ByVal sngEW As Single, ByVal sngNS As Single, ByVal Rotation As Single, ByVal Scale As Single)
        Dim a, Zpoly, Zpoly2 As Double, i As Integer, Inch As Single = V.Inch, Ypoly As Double
        Dim D7867_Ypoly_NearSide As Single, Zmid As Double
        Dim PenArc As New Pen(Color.FromArgb(120, V.Part_Color), 1 / G.DpiX)

        Ypoly = -myAP.dblY

        ' Root circle diameter for this variant: the OD less twice Dpulley.
        D7867_Ypoly_NearSide = V.dblPulleyOD - V.Dpulley * 2.0#

        For i = 0 To V.intNumberOfGrooves - 1
            a = V.Epulley * i
            ' 2d draw segment
            ' draw edge from the hub
            If i = 0 Then
                Zpoly = myAP.dblZ - V.dblMidPlane
                DrawRoutines.DrawRingFace3dRev2(G, myPen, V.dblShadingID2ndSide(V), V.dblPulleyOD, 0, 0, _
                    Zpoly, Zpoly, True, 0, 0, myAP.dblX, myAP.dblY, myAP.dblZ, _
                    sngEW, sngNS, 60, Scale, 0.25, False, objOptions.Shaded_Display_Near_Side.GetHashCode())
            End If

            ' Top of this groove's first flank: Wpulley past the near face, plus the groove
            ' offset.
            Zpoly2 = myAP.dblZ - V.dblMidPlane + V.Wpulley + a
            DrawRoutines.DrawCircle3d(G, myPen, V.dblPulleyOD, myAP.dblX, Ypoly, Zpoly2, 0, sngEW, _
                sngNS, 60, Scale / Inch, 0.25, False, 0)
            ' line first arc
            If i = 0 Then
                DrawRoutines.DrawEdgesBetween2Circles(G, myPen, "Z", V.dblPulleyOD, myAP.dblX, Ypoly, Zpoly, V.dblPulleyOD, myAP.dblX, Ypoly, Zpoly2, 0, sngEW, sngNS, Scale / Inch)
            Else
                ' Zmid is declared outside the loop and still holds the previous groove's root
                ' station, so this joins the previous root to this groove's first top circle. At i
                ' = 0 the other branch runs instead, so the unset Zmid is not used.
                DrawRoutines.DrawEdgesBetween2Circles(G, PenArc, "Z", V.dblPulleyOD, myAP.dblX, Ypoly, Zpoly2, D7867_Ypoly_NearSide, myAP.dblX, Ypoly, Zmid, 0, sngEW, sngNS, Scale / Inch)
            End If
            ' draw segment 2
            Zmid = myAP.dblZ - V.dblMidPlane + V.Wpulley + a + V.Epulley / 2.0#
            ' Root station half a pitch past the flank top, drawn with the translucent pen.
            DrawRoutines.DrawCircle3d(G, PenArc, D7867_Ypoly_NearSide, myAP.dblX, Ypoly, Zmid, 0, sngEW, sngNS, 60, Scale / Inch, 0.25, False, 0)
            DrawRoutines.DrawEdgesBetween2Circles(G, PenArc, "Z", V.dblPulleyOD, myAP.dblX, Ypoly, Zpoly2, D7867_Ypoly_NearSide, myAP.dblX, Ypoly, Zmid, 0, sngEW, sngNS, Scale / Inch)

            If i = V.intNumberOfGrooves - 1 Then
                ' Far top of the last groove, one full pitch past its first flank top.
                Zpoly2 = myAP.dblZ - V.dblMidPlane + V.Wpulley + a + V.Epulley
                DrawRoutines.DrawCircle3d(G, myPen, V.dblPulleyOD, myAP.dblX, Ypoly, Zpoly2, 0, sngEW, sngNS, 60, Scale / Inch, 0.25, False, 0)
                ' last draw segment

                Zpoly = myAP.dblZ - V.dblMidPlane + V.Wpulley + a + V.Epulley + V.Wpulley
                ' The far face sits one more Wpulley beyond the last groove top.
                DrawRoutines.DrawRingFace3dRev2(G, myPen, V.dblShadingID1stSide(V), V.dblPulleyOD, 0, 0, _
                    Zpoly, Zpoly, True, 0, 0, myAP.dblX, myAP.dblY, myAP.dblZ, _
                    sngEW, sngNS, 60, Scale, 0.25, False, objOptions.Shaded_Display_Near_Side.GetHashCode())
                ' lines curcumfrence 
                DrawRoutines.DrawEdgesBetween2Circles(G, PenArc, "Z", V.dblPulleyOD, myAP.dblX, Ypoly, Zpoly2, D7867_Ypoly_NearSide, myAP.dblX, Ypoly, Zmid, 0, sngEW, sngNS, Scale / Inch)
                DrawRoutines.DrawEdgesBetween2Circles(G, myPen, "Z", V.dblPulleyOD, myAP.dblX, Ypoly, Zpoly, V.dblPulleyOD, myAP.dblX, Ypoly, Zpoly2, 0, sngEW, sngNS, Scale / Inch)
            End If
        Next i
        ' Uses the same thickness rule as the arc variant.
        V.dblPulleyThickness = V.Epulley * 2.0# - a
        PenArc.Dispose()
    End Sub

    ''' <summary>
    ''' Draws a V-belt pulley as a wireframe. It draws the near face ring, then for each groove the
    ''' OD circles at the groove edges (±Wpulley/2 about the centre) and the bottom circles at
    ''' ±Dpoly/2 on diameter OD − 2·Dpulley, with edge lines between them. The far face ring follows
    ''' the last groove.
    ''' </summary>
    Public Shared Sub DrawPulleyVBelt(ByVal V As BeltPulley, ByVal myAP As AssyPosition, ByVal G As Graphics, ByVal myPen As Pen, ByVal sngEW As Single, ByVal sngNS As Single, ByVal Rotation As Single, ByVal Scale As Single)
        Dim PenLine As New Pen(Color.Black, CSng(1 / G.DpiX)), PenVee As New Pen(Color.Black, CSng(2 / G.DpiX))
        Dim Dpoly As Single, a As Double, i, k As Integer
        Dim Ypoly As Double
        Ypoly = -myAP.dblY
        ' Width of the V at its bottom: the top width less 2 × depth × tan(half angle). For an A
        ' section at 5 in pitch this is 0.494 − 2 × 0.49 × tan 17° ≈ 0.494 − 0.300 = 0.194 in. The
        ' result is converted to Single for the drawing calls.
        Dpoly = CSng(V.Wpulley - V.Dpulley * 2.0# * System.Math.Tan(V.sGrooveAngle / 2.0# * (Math.PI / 180.0#)))
        Dim PenArc As New Pen(Color.FromArgb(120, V.Part_Color), 1 / G.DpiX)
        For k = 1 To -1 Step -2
            For i = 0 To V.intNumberOfGrooves - 1
                ' Groove i's centre lies at Epulley + i·Spulley − dblMidPlane from the assembly Z.
                a = V.Spulley * i
                ' 2d draw segment
                ' draw edge from the hub
                If i = 0 Then
                    ' The near face ring at −dblMidPlane is drawn only with the first groove.
                    DrawRoutines.DrawRingFace3dRev2(G, myPen, V.dblShadingID1stSide(V), V.dblPulleyOD, 0, 0, _
                        -V.dblMidPlane, -V.dblMidPlane, True, 0, 0, myAP.dblX, -myAP.dblY, myAP.dblZ, _
                        sngEW, sngNS, 60, Scale / V.Inch, 0.25, False, objOptions.Shaded_Display_Near_Side.GetHashCode())
                End If
                DrawRoutines.DrawCircle3d(G, myPen, V.dblPulleyOD, myAP.dblX, Ypoly, myAP.dblZ + V.Epulley + a - V.Wpulley / 2.0# - V.dblMidPlane, 0, sngEW, sngNS, 60, Scale / V.Inch, 0.25, False, 0)
                ' line first arc
                If i = 0 Then
                    DrawRoutines.DrawEdgesBetween2Circles(G, myPen, "Z", V.dblPulleyOD, myAP.dblX, Ypoly, myAP.dblZ - V.dblMidPlane, V.dblPulleyOD, myAP.dblX, Ypoly, myAP.dblZ + V.Epulley + a - V.Wpulley / 2.0# - V.dblMidPlane, 0, sngEW, sngNS, Scale / V.Inch)
                Else
                    ' Land between grooves. It runs from the previous groove's far edge, at this
                    ' centre minus Spulley plus Wpulley/2, to this groove's near edge.
                    DrawRoutines.DrawEdgesBetween2Circles(G, myPen, "Z", V.dblPulleyOD, myAP.dblX, Ypoly, myAP.dblZ + V.Epulley + a + V.Wpulley / 2.0# - V.Spulley - V.dblMidPlane, V.dblPulleyOD, myAP.dblX, Ypoly, myAP.dblZ + V.Epulley + a - V.Wpulley / 2.0# - V.dblMidPlane, 0, sngEW, sngNS, Scale / V.Inch)
                End If
                ' draw segment 2
                DrawRoutines.DrawCircle3d(G, PenArc, V.dblPulleyOD - V.Dpulley * 2.0#, myAP.dblX, Ypoly, myAP.dblZ + V.Epulley + a - Dpoly / 2 - V.dblMidPlane, 0, sngEW, sngNS, 60, Scale / V.Inch, 0.25, False, 0)
                DrawRoutines.DrawEdgesBetween2Circles(G, PenArc, "Z", V.dblPulleyOD - V.Dpulley * 2.0#, myAP.dblX, Ypoly, myAP.dblZ + V.Epulley + a - V.Wpulley / 2.0# - V.dblMidPlane, V.dblPulleyOD, myAP.dblX, Ypoly, myAP.dblZ + V.Epulley + a - Dpoly / 2 - V.dblMidPlane, 0, sngEW, sngNS, Scale / V.Inch)
                ' arc 2 lines
                DrawRoutines.DrawCircle3d(G, PenArc, V.dblPulleyOD - V.Dpulley * 2.0#, myAP.dblX, Ypoly, myAP.dblZ + V.Epulley + a + Dpoly / 2 - V.dblMidPlane, 0, sngEW, sngNS, 60, Scale / V.Inch, 0.25, False, 0)
                DrawRoutines.DrawEdgesBetween2Circles(G, PenArc, "Z", V.dblPulleyOD - V.Dpulley * 2.0#, myAP.dblX, Ypoly, myAP.dblZ + V.Epulley + a + Dpoly / 2 - V.dblMidPlane, V.dblPulleyOD - V.Dpulley * 2.0#, myAP.dblX, Ypoly, myAP.dblZ + V.Epulley + a - Dpoly / 2 - V.dblMidPlane, 0, sngEW, sngNS, Scale / V.Inch)

                DrawRoutines.DrawCircle3d(G, myPen, V.dblPulleyOD, myAP.dblX, Ypoly, myAP.dblZ + V.Epulley + a + V.Wpulley / 2.0# - V.dblMidPlane, 0, sngEW, sngNS, 60, Scale / V.Inch, 0.25, False, 0)
                DrawRoutines.DrawEdgesBetween2Circles(G, PenArc, "Z", V.dblPulleyOD - V.Dpulley * 2.0#, myAP.dblX, Ypoly, myAP.dblZ + V.Epulley + a + V.Wpulley / 2.0# - V.dblMidPlane, V.dblPulleyOD, myAP.dblX, Ypoly, myAP.dblZ + V.Epulley + a + Dpoly / 2 - V.dblMidPlane, 0, sngEW, sngNS, Scale / V.Inch)

                If i = (V.intNumberOfGrooves - 1) Then
                    ' With a = Spulley·(n−1), 2·Epulley + a − dblMidPlane works out to
                    ' +dblMidPlane, so the far face mirrors the near one.
                    DrawRoutines.DrawRingFace3dRev2(G, myPen, V.dblShadingID2ndSide(V), V.dblPulleyOD, 0, 0, _
                        V.Epulley * 2.0# + a - V.dblMidPlane, V.Epulley * 2.0# + a - V.dblMidPlane, False, 0, 0, myAP.dblX, -myAP.dblY, myAP.dblZ, _
                        sngEW, sngNS, 60, Scale / V.Inch, 0.25, False, objOptions.Shaded_Display_Near_Side.GetHashCode())
                    ' line curcumfrence 
                    DrawRoutines.DrawEdgesBetween2Circles(G, myPen, "Z", V.dblPulleyOD, myAP.dblX, Ypoly, myAP.dblZ + V.Epulley + a + V.Wpulley / 2.0# - V.dblMidPlane, V.dblPulleyOD, myAP.dblX, Ypoly, myAP.dblZ + V.Epulley * 2.0# + a - V.dblMidPlane, 0, sngEW, sngNS, Scale / V.Inch)
                End If
            Next i
        Next
        ' Releases the pens this method created.
        PenArc.Dispose()
        PenLine.Dispose()
        PenVee.Dispose()
    End Sub
#End Region
#Region "Part Modeling"
    ''' <summary>
    ''' Assembles the full part definition: a 360° base revolve from the groove profile, an
    ''' auxiliary pitch-circle sketch, two hub revolves, a bore cut, a keyway cut and the bore
    ''' object. Each read rebuilds everything from the current properties.
    ''' </summary>
    <Browsable(False)> Default Public ReadOnly Property PartCAD(ByVal myAP As AssyPosition, ByVal blnForDXF As Boolean) As PartFeaturesALL
        Get
            Dim sngDegrees As Single = 360
            Dim tmpPart As New PartFeaturesALL
            tmpPart.Units = Inch
            tmpPart.PartName = strName
            ' The revolution axis is a fixed construction line along sketch X, from (0,0) to
            ' (1,0). It matches the profiles, whose X runs along the pulley axis and whose Y runs
            ' outward.
            Dim tmpAxis As New LineCI
            tmpAxis.Xs = 0.0#
            tmpAxis.Ys = 0.0#
            tmpAxis.Xe = 1.0#
            tmpAxis.Ye = 0.0#
            tmpAxis.Construction = True
            tmpAxis.Restraint(0) = EntitiesCI.Restraints.Fixed
            tmpPart.SketchRevolveBase.Axis = tmpAxis
            tmpPart.SketchRevolveBase.Name = strName
            tmpPart.SketchRevolveBase.Degrees = sngDegrees
            tmpPart.SketchRevolveBase.IsCut = False
            tmpPart.SketchRevolveBase.SketchCI.Plane = PartFeaturesALL.PlanesCI.Right
            ' V sections use the straight-flank profile and poly-V sections the DIN7867 profile
            ' with fillet arcs. The split relies on the BeltType member order.
            If Belt_Section < BeltType.H_PolyV_Pulley Then
                tmpPart.SketchRevolveBase.SketchCI.Entities = colRevolveVBelt
                tmpPart.SketchRevolveBase.SketchCI.SketchName = "SketchRevolve" & strName
            Else
                tmpPart.SketchRevolveBase.SketchCI.Entities = colRevolvePolyBeltWithArcs
                tmpPart.SketchRevolveBase.SketchCI.SketchName = "SketchRevolve" & strName
            End If
            tmpPart.AuxiliarySketch.SketchCI.Entities = colAuxiliarySketch
            tmpPart.AuxiliarySketch.SketchCI.SketchName = "AuxiliarySketch" & strName
            tmpPart.AuxiliarySketch.SketchCI.Plane = PartFeaturesALL.PlanesCI.Front
            tmpPart.AuxiliarySketch.Depth1 = 0.0#
            tmpPart.AuxiliarySketch.Depth2 = 0.0#
            tmpPart.HubRevolve1.SketchCI.Entities = colHubRevolveEntities(1, dblMidPlane)
            tmpPart.HubRevolve1.SketchCI.Plane = PartFeaturesALL.PlanesCI.Right
            tmpPart.HubRevolve1.SketchCI.SketchName = "HubSketchSide1"
            tmpPart.HubRevolve1.Name = "HubRevolve1"
            tmpPart.HubRevolve1.Degrees = sngDegrees
            ' A positive hub width on a side makes that hub revolve add material; zero or negative
            ' turns it into a cut.
            If dblHubWidthSide(1) > 0.0# Then
                tmpPart.HubRevolve1.IsCut = False
            Else
                tmpPart.HubRevolve1.IsCut = True
            End If
            tmpPart.HubRevolve2.SketchCI.Entities = colHubRevolveEntities(2, dblMidPlane)
            tmpPart.HubRevolve2.SketchCI.Plane = PartFeaturesALL.PlanesCI.Right
            tmpPart.HubRevolve2.SketchCI.SketchName = "HubSketchSide2"
            tmpPart.HubRevolve2.Name = "HubRevolve2"
            tmpPart.HubRevolve2.Degrees = sngDegrees
            If dblHubWidthSide(2) > 0.0# Then
                tmpPart.HubRevolve2.IsCut = False
            Else
                tmpPart.HubRevolve2.IsCut = True
            End If
            tmpPart.TaperBoreRevolve.SketchCI.Entities = colBoreCutRevolveEntities(Me, 0)
            tmpPart.TaperBoreRevolve.SketchCI.Plane = PartFeaturesALL.PlanesCI.Right
            tmpPart.TaperBoreRevolve.SketchCI.SketchName = "BoreRevolveSketch"
            tmpPart.TaperBoreRevolve.Axis = tmpAxis
            tmpPart.TaperBoreRevolve.Degrees = sngDegrees
            tmpPart.TaperBoreRevolve.IsCut = True
            tmpPart.TaperBoreRevolve.Name = "BoreRevolveCut"
            tmpPart.Keyway.SketchCI.Entities = colKeyway(Me, 0)
            tmpPart.Keyway.SketchCI.Plane = PartFeaturesALL.PlanesCI.Front
            tmpPart.Keyway.SketchCI.SketchName = "KeywaySketch"
            tmpPart.Keyway.Name = "Keyway"
            tmpPart.Keyway.IsCut = True
            ' The object returned by Formulas.GetChildBoreObject is cast to SplineInternal; a
            ' returned object of another type fails the cast at run time.
            tmpPart.objBore = CType(Formulas.GetChildBoreObject(Me), SplineInternal)
            tmpPart.Pattern.Plane = PartFeaturesALL.PlanesCI.Front
            Return tmpPart
        End Get
    End Property
    ''' <summary>
    ''' Builds the closed half-section that is revolved for a V-belt pulley. X runs along the axis
    ''' from +dblMidPlane to −dblMidPlane and Y is radial. The path goes up the near face, along the
    ''' OD, down and up each V, along the OD lands, down the far face and back along the axis. The
    ''' first groove carries the named dimensions; later grooves are tied to earlier entities by
    ''' Equal and Parallel constraints.
    ''' </summary>
    <Browsable(False)> Public Property colRevolveVBelt() As Collection
        Get
            Dim i As Short, tmpLine As New LineCI, tmpColl As New Collection
            Dim dblOffset As Double, sngVeeBottom As Single, intCount As Short

            ' Removing item 1 repeatedly empties the stored collection, because a Collection
            ' renumbers from 1 after each removal.
            If Not m_colRevolveEntities Is Nothing Then
                intCount = CShort(m_colRevolveEntities.Count)
                For i = 1 To intCount
                    m_colRevolveEntities.Remove(1)
                Next i
            End If
            ' Uses the same V-bottom width formula as DrawPulleyVBelt, so the sketch and the
            ' wireframe agree.
            sngVeeBottom = CSng(Wpulley - Dpulley * 2.0# * System.Math.Tan(sGrooveAngle / 2.0# * (Math.PI / 180.0#)))
            ' The first groove adds 5 entities (face, OD line, two flanks and the bottom), and
            ' each later groove adds 4 (land, two flanks and the bottom). That gives 4n + 1
            ' entities before the closing lines.
            For i = 0 To intNumberOfGrooves - 1
                dblOffset = Spulley * i
                If i = 0 Then
                    tmpColl.Add(New LineCI)
                    tmpLine = CType(tmpColl.Item(tmpColl.Count), LineCI)
                    tmpLine.Xs = dblMidPlane
                    tmpLine.Ys = 0.0#
                    tmpLine.Xe = dblMidPlane
                    tmpLine.Ye = dblPulleyOD / 2.0#
                    tmpLine.Restraint(0) = EntitiesCI.Restraints.Vertical
                    tmpLine.Orientation(0) = EntitiesCI.DimensionOrient.Horizontal
                    tmpLine.DimensionPartner(0) = 0
                    tmpLine.DimensionName(0) = "VeeSide1"
                    tmpColl.Add(New LineCI)
                    tmpLine = CType(tmpColl.Item(tmpColl.Count), LineCI)
                    tmpLine.Xs = dblMidPlane - dblOffset
                    tmpLine.Ys = dblPulleyOD / 2.0#
                    ' The first OD line runs from the face to the first groove's near edge; that
                    ' groove's centre is at dblMidPlane − Epulley.
                    tmpLine.Xe = dblMidPlane - dblOffset - Epulley + Wpulley / 2.0#
                    tmpLine.Ye = dblPulleyOD / 2.0#
                    tmpLine.Restraint(0) = EntitiesCI.Restraints.Horizontal
                    tmpLine.Orientation(0) = EntitiesCI.DimensionOrient.Vertical
                    tmpLine.DimensionPartner(0) = -1
                    tmpLine.DimensionName(0) = "VeeOutsideDiameter"
                    tmpLine.Orientation(1) = EntitiesCI.DimensionOrient.FreeLengthHorizontal
                    tmpLine.DimensionName(1) = "VeeODLineLength"
                    tmpLine.DimX(1) = tmpLine.Xs * 2.0#
                    tmpLine.DimY(1) = tmpLine.Ys * 1.5
                Else
                    tmpColl.Add(New LineCI)
                    tmpLine = CType(tmpColl.Item(tmpColl.Count), LineCI)
                    ' The land starts at the previous groove's far edge. With this centre at c =
                    ' dblMidPlane − dblOffset − Epulley, the previous centre is c + Spulley, so
                    ' its edge is c + Spulley − Wpulley/2. For an A section with 2 grooves,
                    ' dblMidPlane is 0.7225, the centres are 0.3125 and −0.3125, and the land runs
                    ' from 0.0655 to −0.0655.
                    tmpLine.Xs = dblMidPlane - dblOffset - Epulley + Spulley - Wpulley / 2.0#
                    tmpLine.Ys = dblPulleyOD / 2.0#
                    tmpLine.Xe = dblMidPlane - dblOffset - Epulley + Wpulley / 2.0#
                    tmpLine.Ye = dblPulleyOD / 2.0#
                    tmpLine.Restraint(0) = EntitiesCI.Restraints.Horizontal
                    If i = 1 Then
                        tmpLine.Orientation(1) = EntitiesCI.DimensionOrient.FreeLengthHorizontal
                        tmpLine.DimensionName(1) = "VeeODInnerLineLength"
                        tmpLine.DimX(1) = tmpLine.Xs * 2.0#
                        tmpLine.DimY(1) = tmpLine.Ys * 1.5
                    Else
                        tmpLine.Orientation(0) = EntitiesCI.DimensionOrient.Equal
                        tmpLine.DimensionPartner(0) = 4
                    End If
                End If
                tmpColl.Add(New LineCI)
                tmpLine = CType(tmpColl.Item(tmpColl.Count), LineCI)
                ' Near flank, from the OD at Wpulley/2 off centre down to the bottom at
                ' sngVeeBottom/2 off centre, Dpulley below the OD radius.
                tmpLine.Xs = dblMidPlane - dblOffset - Epulley + Wpulley / 2.0#
                tmpLine.Ys = dblPulleyOD / 2.0#
                tmpLine.Xe = dblMidPlane - dblOffset - Epulley + sngVeeBottom / 2
                tmpLine.Ye = dblPulleyOD / 2.0# - Dpulley
                If i = 0 Then
                    tmpLine.Orientation(0) = EntitiesCI.DimensionOrient.FreeLengthHorizontal
                    tmpLine.DimensionName(0) = "Vee1X"
                    tmpLine.DimX(0) = tmpLine.Ye * 2.0#
                    tmpLine.DimY(0) = (tmpLine.Xe + tmpLine.Xs) / 2.0#
                    tmpLine.Orientation(1) = EntitiesCI.DimensionOrient.FreeLengthVertical
                    tmpLine.DimensionName(1) = "Vee1Y"
                    tmpLine.DimX(1) = (tmpLine.Ys + tmpLine.Ye) / 2.0#
                    tmpLine.DimY(1) = tmpLine.Xs * 4.0#
                Else
                    tmpLine.Orientation(0) = EntitiesCI.DimensionOrient.Equal
                    tmpLine.DimensionPartner(0) = 4
                    tmpLine.Orientation(1) = EntitiesCI.DimensionOrient.Parallel
                    tmpLine.DimensionPartner(1) = 4
                End If
                tmpColl.Add(New LineCI)
                tmpLine = CType(tmpColl.Item(tmpColl.Count), LineCI)
                ' Groove bottom, spanning sngVeeBottom centred on the groove.
                tmpLine.Xs = dblMidPlane - dblOffset - Epulley + sngVeeBottom / 2
                tmpLine.Ys = dblPulleyOD / 2.0# - Dpulley
                tmpLine.Xe = dblMidPlane - dblOffset - Epulley - sngVeeBottom / 2
                tmpLine.Ye = dblPulleyOD / 2.0# - Dpulley
                tmpLine.Restraint(0) = EntitiesCI.Restraints.Horizontal
                If i = 0 Then
                    tmpLine.Orientation(0) = EntitiesCI.DimensionOrient.FreeLengthHorizontal
                    tmpLine.DimensionName(0) = "VeeBottomLength"
                    tmpLine.DimX(0) = tmpLine.Ye * 2.0#
                    tmpLine.DimY(0) = (tmpLine.Xe + tmpLine.Xs) / 2.0#
                Else
                    tmpLine.Orientation(0) = EntitiesCI.DimensionOrient.Equal
                    tmpLine.DimensionPartner(0) = 4
                End If
                tmpColl.Add(New LineCI)
                tmpLine = CType(tmpColl.Item(tmpColl.Count), LineCI)
                ' Far flank, back up to the OD at Wpulley/2 on the other side of the centre.
                tmpLine.Xs = dblMidPlane - dblOffset - Epulley - sngVeeBottom / 2
                tmpLine.Ys = dblPulleyOD / 2.0# - Dpulley
                tmpLine.Xe = dblMidPlane - dblOffset - Epulley - Wpulley / 2.0#
                tmpLine.Ye = dblPulleyOD / 2.0#
                If i = 0 Then
                    tmpLine.Orientation(0) = EntitiesCI.DimensionOrient.FreeLengthHorizontal
                    tmpLine.DimensionName(0) = "Vee2X"
                    tmpLine.DimX(0) = tmpLine.Ye * 2.0#
                    tmpLine.DimY(0) = (tmpLine.Xe + tmpLine.Xs) / 2.0#
                    tmpLine.Orientation(1) = EntitiesCI.DimensionOrient.FreeLengthVertical
                    tmpLine.DimensionName(1) = "Vee2Y"
                    tmpLine.DimX(1) = (tmpLine.Ys + tmpLine.Ye) / 2.0#
                    tmpLine.DimY(1) = tmpLine.Xs * 4.0#
                Else
                    tmpLine.Orientation(0) = EntitiesCI.DimensionOrient.Equal
                    tmpLine.DimensionPartner(0) = 4
                    tmpLine.Orientation(1) = EntitiesCI.DimensionOrient.Parallel
                    tmpLine.DimensionPartner(1) = 4
                End If
            Next i
            ' dblOffset keeps the last groove's value after the loop, so this line starts at the
            ' last groove's far edge and runs to the far face.
            tmpColl.Add(New LineCI)
            tmpLine = CType(tmpColl.Item(tmpColl.Count), LineCI)
            tmpLine.Xs = dblMidPlane - dblOffset - Epulley - Wpulley / 2.0#
            tmpLine.Ys = dblPulleyOD / 2.0#
            tmpLine.Xe = -dblMidPlane
            tmpLine.Ye = dblPulleyOD / 2.0#
            tmpLine.Restraint(0) = EntitiesCI.Restraints.Horizontal
            tmpLine.Orientation(0) = EntitiesCI.DimensionOrient.Equal
            ' The partner index grows with the groove count, four per groove, in step with the
            ' entity count above.
            tmpLine.DimensionPartner(0) = CShort(intNumberOfGrooves * 4)
            tmpColl.Add(New LineCI)
            tmpLine = CType(tmpColl.Item(tmpColl.Count), LineCI)
            tmpLine.Xs = -dblMidPlane
            tmpLine.Ys = dblPulleyOD / 2.0#
            tmpLine.Xe = -dblMidPlane
            tmpLine.Ye = 0.0#
            tmpLine.Restraint(0) = EntitiesCI.Restraints.Vertical
            tmpColl.Add(New LineCI)
            tmpLine = CType(tmpColl.Item(tmpColl.Count), LineCI)
            tmpLine.Xs = -dblMidPlane
            tmpLine.Ys = 0.0#
            tmpLine.Xe = dblMidPlane
            tmpLine.Ye = 0.0#
            tmpLine.Restraint(0) = EntitiesCI.Restraints.Horizontal
            ' The axis line is fixed, anchoring the whole profile for the revolve.
            tmpLine.Restraint(1) = EntitiesCI.Restraints.Fixed
            Return tmpColl
        End Get
        Set(ByVal colValue As Collection)
            m_colRevolveEntities = colValue
        End Set
    End Property
    ''' <summary>
    ''' Builds the revolve profile for poly-V grooves with DIN7867 fillets: tip arcs between
    ''' grooves, straight flanks down to the D2 points, and one root arc per groove. Every entity is
    ''' marked Fixed, so the computed coordinates fully determine the sketch. Groove i's centre is
    ''' at dblMidPlane − Wpulley − i·Epulley.
    ''' </summary>
    <Browsable(False)> Public Property colRevolvePolyBeltWithArcs() As Collection
        Get
            Dim i As Short, tmpLine As New LineCI, tmpArc As New ArcByCSECI, tmpColl As New Collection
            Dim dblOffset, dblStart, dblWidth, dblOD, dblRootDiameter, dblMid As Double, intCount As Short

            If Not m_colRevolveEntities Is Nothing Then
                intCount = CShort(m_colRevolveEntities.Count)
                For i = 1 To intCount
                    m_colRevolveEntities.Remove(1)
                Next i
            End If
            ' These values are read once into locals, since each property call re-runs its Select.
            dblWidth = Wpulley
            dblOD = dblPulleyOD
            dblRootDiameter = dblPitchDiameter - DIN7867_DepthFull * 2.0#
            dblMid = dblMidPlane
            For i = 0 To intNumberOfGrooves - 1
                dblOffset = Epulley * i
                dblStart = dblMid - dblOffset - dblWidth
                If i = 0 Then
                    tmpColl.Add(New LineCI)
                    tmpLine = CType(tmpColl.Item(tmpColl.Count), LineCI)
                    tmpLine.Xs = dblMid
                    tmpLine.Ys = 0.0#
                    tmpLine.Xe = dblMid
                    tmpLine.Ye = dblOD / 2.0#
                    tmpLine.Restraint(0) = EntitiesCI.Restraints.Vertical
                    tmpLine.Orientation(0) = EntitiesCI.DimensionOrient.Horizontal
                    tmpLine.DimensionPartner(0) = 0
                    tmpLine.DimensionName(0) = "VeeSide1"
                    tmpLine.DimX(0) = tmpLine.Ye / 2.0#
                    tmpLine.DimY(0) = tmpLine.Xs * 2.0#
                    tmpColl.Add(New LineCI)
                    tmpLine = CType(tmpColl.Item(tmpColl.Count), LineCI)
                    tmpLine.Xs = dblMid
                    tmpLine.Ys = dblOD / 2.0#
                    ' The first OD line stops half a pitch before the first groove centre, where
                    ' the first tip fillet begins.
                    tmpLine.Xe = dblStart + DIN7867_Rillenabstand_e / 2.0#
                    tmpLine.Ye = dblOD / 2.0#
                    tmpLine.Restraint(0) = EntitiesCI.Restraints.Fixed
                End If
                If i = 0 Then
                    tmpColl.Add(New ArcByCSECI)
                    tmpArc = CType(tmpColl.Item(tmpColl.Count), ArcByCSECI)
                    ' For the first groove, a fillet runs from the OD at the groove boundary down
                    ' to the upper flank point, with its centre straight below the start and ra
                    ' under the OD radius.
                    tmpArc.Xs = dblMid - Wpulley + DIN7867_Rillenabstand_e / 2.0# - dblOffset
                    tmpArc.Ys = dblOD / 2.0#
                    tmpArc.Xe = dblMid - Wpulley + DIN7867_D1X - dblOffset
                    tmpArc.Ye = dblPitchDiameter / 2.0# - DIN7867_D1Y
                    tmpArc.Xc = tmpArc.Xs
                    tmpArc.Yc = dblOD / 2.0# - DIN7867_ra
                    tmpArc.Direction = 1
                    tmpArc.Restraint(0) = EntitiesCI.Restraints.Fixed
                Else
                    tmpColl.Add(New ArcByCSECI)
                    tmpArc = CType(tmpColl.Item(tmpColl.Count), ArcByCSECI)
                    ' For later grooves, a single arc spans the ridge. It runs from the previous
                    ' groove's last flank point, still held in tmpLine from the previous pass, to
                    ' this groove's first flank point, centred midway at the same height. Keep the
                    ' entity order, because this step relies on that carried-over line.
                    tmpArc.Xs = tmpLine.Xe
                    tmpArc.Ys = tmpLine.Ye
                    tmpArc.Xe = dblMid - Wpulley + DIN7867_D1X - dblOffset
                    tmpArc.Ye = tmpArc.Ys
                    tmpArc.Xc = (tmpArc.Xs + tmpArc.Xe) / 2.0#
                    tmpArc.Yc = dblOD / 2.0# - DIN7867_ra
                    tmpArc.Direction = 1
                    tmpArc.Restraint(0) = EntitiesCI.Restraints.Fixed
                End If
                tmpColl.Add(New LineCI)
                tmpLine = CType(tmpColl.Item(tmpColl.Count), LineCI)
                tmpLine.Xs = tmpArc.Xe
                tmpLine.Ys = tmpArc.Ye
                ' Flank from the D1 point down to the D2 point.
                tmpLine.Xe = dblMid - Wpulley + DIN7867_D2X - dblOffset
                tmpLine.Ye = dblPitchDiameter / 2.0# - DIN7867_D2Y
                tmpLine.Restraint(0) = EntitiesCI.Restraints.Fixed
                tmpColl.Add(New ArcByCSECI)
                tmpArc = CType(tmpColl.Item(tmpColl.Count), ArcByCSECI)
                tmpArc.Xs = tmpLine.Xe
                tmpArc.Ys = tmpLine.Ye
                tmpArc.Xe = dblMid - Wpulley - DIN7867_D2X - dblOffset
                tmpArc.Ye = tmpArc.Ys
                tmpArc.Xc = (tmpArc.Xs + tmpArc.Xe) / 2.0#
                ' Root arc across the groove bottom, centred on the groove and ri above the root
                ' radius, turning the other way (Direction −1).
                tmpArc.Yc = dblRootDiameter / 2.0# + DIN7867_ri
                tmpArc.Direction = -1
                tmpArc.Restraint(0) = EntitiesCI.Restraints.Fixed
                tmpColl.Add(New LineCI)
                tmpLine = CType(tmpColl.Item(tmpColl.Count), LineCI)
                tmpLine.Xs = tmpArc.Xe
                tmpLine.Ys = tmpArc.Ye
                ' Opposite flank, back up to the D1 point on the far side of the groove centre.
                tmpLine.Xe = dblMid - Wpulley - DIN7867_D1X - dblOffset
                tmpLine.Ye = dblPitchDiameter / 2.0# - DIN7867_D1Y
                tmpLine.Restraint(0) = EntitiesCI.Restraints.Fixed
                ' After the last groove the profile closes with the far tip fillet, the OD run to
                ' −dblMidPlane and the far face line.
                If i = intNumberOfGrooves - 1 Then
                    tmpColl.Add(New ArcByCSECI)
                    tmpArc = CType(tmpColl.Item(tmpColl.Count), ArcByCSECI)
                    tmpArc.Xs = tmpLine.Xe
                    tmpArc.Ys = tmpLine.Ye
                    tmpArc.Xe = dblMid - Wpulley - DIN7867_Rillenabstand_e / 2.0# - dblOffset
                    tmpArc.Ye = dblOD / 2.0#
                    tmpArc.Xc = tmpArc.Xe
                    tmpArc.Yc = dblOD / 2.0# - DIN7867_ra
                    tmpArc.Direction = 1
                    tmpArc.Restraint(0) = EntitiesCI.Restraints.Fixed
                    tmpColl.Add(New LineCI)
                    tmpLine = CType(tmpColl.Item(tmpColl.Count), LineCI)
                    tmpLine.Xs = tmpArc.Xe
                    tmpLine.Ys = dblOD / 2.0#
                    tmpLine.Xe = -dblMid
                    tmpLine.Ye = dblOD / 2.0#
                    tmpLine.Restraint(0) = EntitiesCI.Restraints.Fixed
                    tmpColl.Add(New LineCI)
                    tmpLine = CType(tmpColl.Item(tmpColl.Count), LineCI)
                    tmpLine.Xs = -dblMidPlane
                    tmpLine.Ys = dblPulleyOD / 2.0#
                    tmpLine.Xe = -dblMidPlane
                    tmpLine.Ye = 0.0#
                    tmpLine.Restraint(0) = EntitiesCI.Restraints.Vertical
                    tmpLine.Orientation(0) = EntitiesCI.DimensionOrient.Horizontal
                    tmpLine.DimensionPartner(0) = 0
                End If
            Next i
            ' The closing axis line is horizontal and fixed, like the one in the V-belt profile.
            tmpColl.Add(New LineCI)
            tmpLine = CType(tmpColl.Item(tmpColl.Count), LineCI)
            tmpLine.Xs = -dblMidPlane
            tmpLine.Ys = 0.0#
            tmpLine.Xe = dblMidPlane
            tmpLine.Ye = 0.0#
            tmpLine.Restraint(0) = EntitiesCI.Restraints.Horizontal
            tmpLine.Restraint(1) = EntitiesCI.Restraints.Fixed
            Return tmpColl
        End Get
        Set(ByVal colValue As Collection)
            m_colRevolveEntities = colValue
        End Set
    End Property
    ''' <summary>
    ''' Straight-flank poly profile. Each groove is a V running from top1 down to the bottom
    ''' midpoint and up to top2, one Epulley wide. Because top2 of groove i equals top1 of groove
    ''' i+1, grooves meet at sharp tips with no land lines. The first groove adds 4 entities and
    ''' each later groove adds 2.
    ''' </summary>
    <Browsable(False)> Public Property colRevolvePolyBelt() As Collection
        Get
            Dim i As Short, tmpLine As New LineCI, tmpArc As New ArcByCSECI, tmpColl As New Collection
            Dim dblOffset, dblTop1, dblBottom, dblTop2 As Double
            ' The bottom Y is Dpulley below the OD radius, stored as a Single.
            Dim sngBottomY As Single = CSng(dblPulleyOD / 2.0# - Dpulley)
            Dim dblWidth As Double, intCount As Short

            If Not m_colRevolveEntities Is Nothing Then
                intCount = CShort(m_colRevolveEntities.Count)
                For i = 1 To intCount
                    m_colRevolveEntities.Remove(1)
                Next i
            End If
            dblWidth = Wpulley
            For i = 0 To intNumberOfGrooves - 1
                dblOffset = Epulley * i
                dblTop1 = dblMidPlane - dblOffset - dblWidth
                ' The bottom sits half a pitch past top1, and top2 a full pitch past it.
                dblBottom = dblMidPlane - dblOffset - dblWidth - Epulley / 2.0#
                dblTop2 = dblMidPlane - dblOffset - dblWidth - Epulley
                If i = 0 Then
                    tmpColl.Add(New LineCI)
                    tmpLine = CType(tmpColl.Item(tmpColl.Count), LineCI)
                    tmpLine.Xs = dblMidPlane
                    tmpLine.Ys = 0.0#
                    tmpLine.Xe = dblMidPlane
                    tmpLine.Ye = dblPulleyOD / 2.0#
                    tmpLine.Restraint(0) = EntitiesCI.Restraints.Vertical
                    tmpLine.Orientation(0) = EntitiesCI.DimensionOrient.Horizontal
                    tmpLine.DimensionPartner(0) = 0
                    tmpLine.DimensionName(0) = "VeeSide1"
                    tmpLine.DimX(0) = tmpLine.Ye / 2.0#
                    tmpLine.DimY(0) = tmpLine.Xs * 2.0#
                    tmpColl.Add(New LineCI)
                    tmpLine = CType(tmpColl.Item(tmpColl.Count), LineCI)
                    tmpLine.Xs = dblMidPlane
                    tmpLine.Ys = dblPulleyOD / 2.0#
                    tmpLine.Xe = dblTop1
                    tmpLine.Ye = dblPulleyOD / 2.0#
                    tmpLine.Restraint(0) = EntitiesCI.Restraints.Horizontal
                    tmpLine.Orientation(0) = EntitiesCI.DimensionOrient.Vertical
                    tmpLine.DimensionPartner(0) = -1
                    tmpLine.DimensionName(0) = "VeeOutsideDiameter"
                    tmpLine.DimX(0) = tmpLine.Ye * 6.0#
                    tmpLine.DimY(0) = tmpLine.Xs / 2.0#
                    tmpLine.Orientation(1) = EntitiesCI.DimensionOrient.FreeLengthHorizontal
                    tmpLine.DimensionName(1) = "VeeODLineLength"
                    tmpLine.DimX(1) = tmpLine.Xs * 2.0#
                    tmpLine.DimY(1) = tmpLine.Ys * 1.5
                End If
                tmpColl.Add(New LineCI)
                tmpLine = CType(tmpColl.Item(tmpColl.Count), LineCI)
                tmpLine.Xs = dblTop1
                tmpLine.Ys = dblPulleyOD / 2.0#
                tmpLine.Xe = dblBottom
                tmpLine.Ye = sngBottomY
                If i = 0 Then
                    tmpLine.Orientation(0) = EntitiesCI.DimensionOrient.FreeLengthHorizontal
                    tmpLine.DimensionName(0) = "Vee1X"
                    tmpLine.DimX(0) = tmpLine.Ye * 2.0#
                    tmpLine.DimY(0) = (tmpLine.Xe + tmpLine.Xs) / 2.0#
                    tmpLine.Orientation(1) = EntitiesCI.DimensionOrient.FreeLengthVertical
                    tmpLine.DimensionName(1) = "Vee1Y"
                    tmpLine.DimX(1) = (tmpLine.Ys + tmpLine.Ye) / 2.0#
                    tmpLine.DimY(1) = tmpLine.Xs * 4.0#
                Else
                    tmpLine.Orientation(0) = EntitiesCI.DimensionOrient.Equal
                    tmpLine.DimensionPartner(0) = 2
                    tmpLine.Orientation(1) = EntitiesCI.DimensionOrient.Parallel
                    tmpLine.DimensionPartner(1) = 2
                End If
                tmpColl.Add(New LineCI)
                tmpLine = CType(tmpColl.Item(tmpColl.Count), LineCI)
                tmpLine.Xs = dblBottom
                tmpLine.Ys = sngBottomY
                tmpLine.Xe = dblTop2
                tmpLine.Ye = dblPulleyOD / 2.0#
                If i = 0 Then
                    tmpLine.Orientation(0) = EntitiesCI.DimensionOrient.FreeLengthHorizontal
                    tmpLine.DimensionName(0) = "Vee2X"
                    tmpLine.DimX(0) = tmpLine.Ye * 2.0#
                    tmpLine.DimY(0) = (tmpLine.Xe + tmpLine.Xs) / 2.0#
                    tmpLine.Orientation(1) = EntitiesCI.DimensionOrient.FreeLengthVertical
                    tmpLine.DimensionName(1) = "Vee2Y"
                    tmpLine.DimX(1) = (tmpLine.Ys + tmpLine.Ye) / 2.0#
                    tmpLine.DimY(1) = tmpLine.Xs * 4.0#
                Else
                    tmpLine.Orientation(0) = EntitiesCI.DimensionOrient.Equal
                    tmpLine.DimensionPartner(0) = 2
                    tmpLine.Orientation(1) = EntitiesCI.DimensionOrient.Parallel
                    tmpLine.DimensionPartner(1) = 2
                End If
            Next i
            tmpColl.Add(New LineCI)
            tmpLine = CType(tmpColl.Item(tmpColl.Count), LineCI)
            tmpLine.Xs = dblTop2
            tmpLine.Ys = dblPulleyOD / 2.0#
            tmpLine.Xe = -dblMidPlane
            tmpLine.Ye = dblPulleyOD / 2.0#
            tmpLine.Restraint(0) = EntitiesCI.Restraints.Horizontal
            ' The partner index, 2n + 1, grows by two per groove, matching the entity count.
            tmpLine.DimensionPartner(0) = CShort(2 * intNumberOfGrooves + 1)
            tmpLine.Orientation(1) = EntitiesCI.DimensionOrient.Equal
            tmpLine.DimensionPartner(1) = CShort(2 * intNumberOfGrooves + 1)
            tmpColl.Add(New LineCI)
            tmpLine = CType(tmpColl.Item(tmpColl.Count), LineCI)
            tmpLine.Xs = -dblMidPlane
            tmpLine.Ys = dblPulleyOD / 2.0#
            tmpLine.Xe = -dblMidPlane
            tmpLine.Ye = 0.0#
            tmpLine.Restraint(0) = EntitiesCI.Restraints.Vertical
            tmpColl.Add(New LineCI)
            tmpLine = CType(tmpColl.Item(tmpColl.Count), LineCI)
            tmpLine.Xs = -dblMidPlane
            tmpLine.Ys = 0.0#
            tmpLine.Xe = dblMidPlane
            tmpLine.Ye = 0.0#
            tmpLine.Restraint(0) = EntitiesCI.Restraints.Horizontal
            tmpLine.Restraint(1) = EntitiesCI.Restraints.Fixed
            Return tmpColl
        End Get
        Set(ByVal colValue As Collection)
            m_colRevolveEntities = colValue
        End Set
    End Property
    ''' <summary>
    ''' Builds the same straight-flank profile as colRevolvePolyBelt, entity for entity, with the
    ''' same dimension names and partner indices.
    ''' </summary>
    <Browsable(False)> Public Property colRevolveDIN7867() As Collection
        Get
            Dim i As Short, tmpLine As New LineCI, tmpArc As New ArcByCSECI, tmpColl As New Collection
            Dim dblOffset, dblTop1, dblBottom, dblTop2 As Double
            Dim sngBottomY As Single = CSng(dblPulleyOD / 2.0# - Dpulley)
            Dim dblWidth As Double, intCount As Short

            If Not m_colRevolveEntities Is Nothing Then
                intCount = CShort(m_colRevolveEntities.Count)
                For i = 1 To intCount
                    m_colRevolveEntities.Remove(1)
                Next i
            End If
            dblWidth = Wpulley
            For i = 0 To intNumberOfGrooves - 1
                dblOffset = Epulley * i
                dblTop1 = dblMidPlane - dblOffset - dblWidth
                dblBottom = dblMidPlane - dblOffset - dblWidth - Epulley / 2.0#
                dblTop2 = dblMidPlane - dblOffset - dblWidth - Epulley
                If i = 0 Then
                    tmpColl.Add(New LineCI)
                    tmpLine = CType(tmpColl.Item(tmpColl.Count), LineCI)
                    tmpLine.Xs = dblMidPlane
                    tmpLine.Ys = 0.0#
                    tmpLine.Xe = dblMidPlane
                    tmpLine.Ye = dblPulleyOD / 2.0#
                    tmpLine.Restraint(0) = EntitiesCI.Restraints.Vertical
                    tmpLine.Orientation(0) = EntitiesCI.DimensionOrient.Horizontal
                    tmpLine.DimensionPartner(0) = 0
                    tmpLine.DimensionName(0) = "VeeSide1"
                    tmpLine.DimX(0) = tmpLine.Ye / 2.0#
                    tmpLine.DimY(0) = tmpLine.Xs * 2.0#
                    tmpColl.Add(New LineCI)
                    tmpLine = CType(tmpColl.Item(tmpColl.Count), LineCI)
                    tmpLine.Xs = dblMidPlane
                    tmpLine.Ys = dblPulleyOD / 2.0#
                    tmpLine.Xe = dblTop1
                    tmpLine.Ye = dblPulleyOD / 2.0#
                    tmpLine.Restraint(0) = EntitiesCI.Restraints.Horizontal
                    tmpLine.Orientation(0) = EntitiesCI.DimensionOrient.Vertical
                    tmpLine.DimensionPartner(0) = -1
                    tmpLine.DimensionName(0) = "VeeOutsideDiameter"
                    tmpLine.DimX(0) = tmpLine.Ye * 6.0#
                    tmpLine.DimY(0) = tmpLine.Xs / 2.0#
                    tmpLine.Orientation(1) = EntitiesCI.DimensionOrient.FreeLengthHorizontal
                    tmpLine.DimensionName(1) = "VeeODLineLength"
                    tmpLine.DimX(1) = tmpLine.Xs * 2.0#
                    tmpLine.DimY(1) = tmpLine.Ys * 1.5
                End If
                tmpColl.Add(New LineCI)
                tmpLine = CType(tmpColl.Item(tmpColl.Count), LineCI)
                tmpLine.Xs = dblTop1
                tmpLine.Ys = dblPulleyOD / 2.0#
                tmpLine.Xe = dblBottom
                tmpLine.Ye = sngBottomY
                If i = 0 Then
                    tmpLine.Orientation(0) = EntitiesCI.DimensionOrient.FreeLengthHorizontal
                    tmpLine.DimensionName(0) = "Vee1X"
                    tmpLine.DimX(0) = tmpLine.Ye * 2.0#
                    tmpLine.DimY(0) = (tmpLine.Xe + tmpLine.Xs) / 2.0#
                    tmpLine.Orientation(1) = EntitiesCI.DimensionOrient.FreeLengthVertical
                    tmpLine.DimensionName(1) = "Vee1Y"
                    tmpLine.DimX(1) = (tmpLine.Ys + tmpLine.Ye) / 2.0#
                    tmpLine.DimY(1) = tmpLine.Xs * 4.0#
                Else
                    tmpLine.Orientation(0) = EntitiesCI.DimensionOrient.Equal
                    tmpLine.DimensionPartner(0) = 2
                    tmpLine.Orientation(1) = EntitiesCI.DimensionOrient.Parallel
                    tmpLine.DimensionPartner(1) = 2
                End If
                tmpColl.Add(New LineCI)
                tmpLine = CType(tmpColl.Item(tmpColl.Count), LineCI)
                tmpLine.Xs = dblBottom
                tmpLine.Ys = sngBottomY
                tmpLine.Xe = dblTop2
                tmpLine.Ye = dblPulleyOD / 2.0#
                If i = 0 Then
                    tmpLine.Orientation(0) = EntitiesCI.DimensionOrient.FreeLengthHorizontal
                    tmpLine.DimensionName(0) = "Vee2X"
                    tmpLine.DimX(0) = tmpLine.Ye * 2.0#
                    tmpLine.DimY(0) = (tmpLine.Xe + tmpLine.Xs) / 2.0#
                    tmpLine.Orientation(1) = EntitiesCI.DimensionOrient.FreeLengthVertical
                    tmpLine.DimensionName(1) = "Vee2Y"
                    tmpLine.DimX(1) = (tmpLine.Ys + tmpLine.Ye) / 2.0#
                    tmpLine.DimY(1) = tmpLine.Xs * 4.0#
                Else
                    tmpLine.Orientation(0) = EntitiesCI.DimensionOrient.Equal
                    tmpLine.DimensionPartner(0) = 2
                    tmpLine.Orientation(1) = EntitiesCI.DimensionOrient.Parallel
                    tmpLine.DimensionPartner(1) = 2
                End If
            Next i
            tmpColl.Add(New LineCI)
            tmpLine = CType(tmpColl.Item(tmpColl.Count), LineCI)
            tmpLine.Xs = dblTop2
            tmpLine.Ys = dblPulleyOD / 2.0#
            tmpLine.Xe = -dblMidPlane
            tmpLine.Ye = dblPulleyOD / 2.0#
            tmpLine.Restraint(0) = EntitiesCI.Restraints.Horizontal
            tmpLine.DimensionPartner(0) = CShort(2 * intNumberOfGrooves + 1)
            tmpLine.Orientation(1) = EntitiesCI.DimensionOrient.Equal
            tmpLine.DimensionPartner(1) = CShort(2 * intNumberOfGrooves + 1)
            tmpColl.Add(New LineCI)
            tmpLine = CType(tmpColl.Item(tmpColl.Count), LineCI)
            tmpLine.Xs = -dblMidPlane
            tmpLine.Ys = dblPulleyOD / 2.0#
            tmpLine.Xe = -dblMidPlane
            tmpLine.Ye = 0.0#
            tmpLine.Restraint(0) = EntitiesCI.Restraints.Vertical
            tmpColl.Add(New LineCI)
            tmpLine = CType(tmpColl.Item(tmpColl.Count), LineCI)
            tmpLine.Xs = -dblMidPlane
            tmpLine.Ys = 0.0#
            tmpLine.Xe = dblMidPlane
            tmpLine.Ye = 0.0#
            tmpLine.Restraint(0) = EntitiesCI.Restraints.Horizontal
            tmpLine.Restraint(1) = EntitiesCI.Restraints.Fixed
            Return tmpColl
        End Get
        Set(ByVal colValue As Collection)
            m_colRevolveEntities = colValue
        End Set
    End Property
#End Region
#Region "Old Code"
    ''' <summary>
    ''' Without a deep groove, this resets the count to 1 through Number_Of_Grooves, so the lock and
    ''' range rules apply, then raises J and L sections to 6. Every other case just returns. Reading
    ''' Number_Of_Grooves for a J section first lifts the field to 4, which is still below 6, so the
    ''' raise to 6 still happens.
    ''' </summary>
    Public Sub GetPulleyValuesOLD()
        If Not Deep_Groove Then
            Number_Of_Grooves = 1
            Select Case Belt_Section
                Case BeltType.A_Pulley
                    Exit Sub
                Case BeltType.B_Pulley
                    Exit Sub
                Case BeltType.AB_Combo_Pulley
                    Exit Sub
                Case BeltType.C_Pulley
                    Exit Sub
                Case BeltType.D_Pulley
                    Exit Sub
                Case BeltType.E_Pulley
                    Exit Sub
                Case BeltType.V3_Pulley
                    Exit Sub
                Case BeltType.V5_Pulley
                    Exit Sub
                Case BeltType.V8_Pulley
                    Exit Sub
                Case BeltType.J_PolyV_Pulley
                    If Number_Of_Grooves < 6 Then Number_Of_Grooves = 6 : Exit Sub
                Case BeltType.L_PolyV_Pulley
                    If Number_Of_Grooves < 6 Then Number_Of_Grooves = 6 : Exit Sub
            End Select
        Else
            ' Deep Groove values
            Select Case Belt_Section
                Case BeltType.A_Pulley
                    Exit Sub
                Case BeltType.B_Pulley
                    Exit Sub
                Case BeltType.C_Pulley
                    Exit Sub
                Case BeltType.D_Pulley
                    Exit Sub
                Case BeltType.E_Pulley
                    Exit Sub
            End Select
        End If
    End Sub
#End Region
End Class
