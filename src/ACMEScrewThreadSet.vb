Option Explicit On

Imports System.ComponentModel
Imports GearTrax.OrderedPropertyGrid

''' <summary>
''' An ACME screw and its nut (ASME B1.5 general purpose and centralizing, B1.8 stub), built in CAD
''' as name_screw and name_nut. Stored are the basic major diameter, pitch, starts, class and lengths
''' (in inches, the standard's unit); the limits are worked out on each read and shown in the
''' component's units. Basic profile: 29° included angle, thread height 0.5 P (stub 0.3 P), thickness
''' 0.5 P at the pitch line; pitch diameter allowance 0.008, 0.006, 0.004, 0.003, 0.002 √D for
''' classes 2, 3, 4, 5, 6; pitch diameter tolerance 3.0, 1.4, 1.0, 0.71, 0.5 times
''' (0.002 √D + 0.009 √P); major diameter tolerance 0.05 P; minor/major clearance 0.020 in for 10
''' threads per inch and coarser, 0.010 in finer.
''' </summary>
<Serializable()> Public Class ACMEScrewThreadSet
    Inherits HubBore

    ''' <summary>
    ''' Stub is the only standard that changes a computed value, and it does so only through dblH.
    ''' General purpose and centralizing therefore give the same limits for the same class
    ''' multipliers.
    ''' </summary>
    Public Enum Standards
        General_Purpose = 0
        Centralizing = 1
        Stub = 2
    End Enum
    ''' <summary>
    ''' The classes map onto five multiplier columns in dblClassIndex. 2G and 2C share column 0, 3G
    ''' and 3C share column 1, and 4G and 4C share column 2. 5C uses column 3 and 6C uses column 4,
    ''' so a G class and its C namesake give the same numbers.
    ''' </summary>
    Public Enum Classes
        Class_2G = 0
        Class_3G = 1
        Class_4G = 2
        Class_2C = 3
        Class_3C = 4
        Class_4C = 5
        Class_5C = 6
        Class_6C = 7
    End Enum
    ''' <summary>
    ''' Hand changes no limit. It only reverses the drawn helix and sets Clockwise on the CAD helix.
    ''' </summary>
    Public Enum Direction
        Right_Hand = 0
        Left_Hand = 1
    End Enum

    ''' <summary>
    ''' The setters check major diameter and pitch against each other: pitch must stay below half
    ''' the diameter, and diameter must stay above twice the pitch. The defaults of 1.0 and 0.2
    ''' satisfy both rules.
    ''' </summary>
    Private m_dblMajor As Double = 1.0#           'basic major diameter, in
    Private m_dblPitch As Double = 0.2#           'in (5 threads per inch)
    Private m_intStarts As Short = 1
    Private m_enmStandard As Standards = Standards.General_Purpose
    Private m_enmClass As Classes = Classes.Class_2G
    Private m_enmHand As Direction = Direction.Right_Hand
    ''' <summary>
    ''' The screw and nut lengths are stored as full lengths. The drawing and ThreadPart work with
    ''' their halves, centred on the middle plane of the set.
    ''' </summary>
    Private m_dblLengthScrew As Double = 6.0#, m_dblLengthNut As Double = 1.5#, m_dblNutBlank As Double  'in; blank 0 = 1.5 D

    ''' <summary>
    ''' Only the name is set here. Every other value starts at the field defaults: a 1 in, 5 threads
    ''' per inch, single-start, class 2G, general purpose, right-hand set.
    ''' </summary>
    Public Sub New(ByVal Name As String)
        strName = Name
    End Sub

#Region "Computed values (inches)"
    Private ReadOnly Property dblClearance() As Double
        Get
            ' The boundary is inclusive. P = 0.1 (10 threads per inch) gives 0.020, while P =
            ' 0.0625 (16 threads per inch) gives 0.010. The result feeds the screw minor, the nut
            ' major, and the half-clearance in the tooth height and dedendum.
            If m_dblPitch >= 0.1# Then Return 0.02# Else Return 0.01#
        End Get
    End Property
    ''' <summary>
    ''' Basic thread height: 0.5 P, stub 0.3 P.
    ''' </summary>
    Private ReadOnly Property dblH() As Double
        Get
            If m_enmStandard = Standards.Stub Then Return 0.3# * m_dblPitch
            Return 0.5# * m_dblPitch
        End Get
    End Property
    Private ReadOnly Property dblE() As Double
        Get
            ' Basic pitch diameter E = D − H. With the defaults this is 1.0 − 0.1 = 0.9; for stub
            ' it is 1.0 − 0.06 = 0.94. Every pitch diameter limit starts from this value.
            Return m_dblMajor - dblH
        End Get
    End Property
    Private ReadOnly Property dblClassIndex() As Integer
        Get
            ' Returns the column used in the allowance and tolerance arrays. Case Else catches
            ' Class_6C, so any enum value outside the named ones also reads as column 4.
            Select Case m_enmClass
                Case Classes.Class_2G, Classes.Class_2C : Return 0
                Case Classes.Class_3G, Classes.Class_3C : Return 1
                Case Classes.Class_4G, Classes.Class_4C : Return 2
                Case Classes.Class_5C : Return 3
                Case Else : Return 4
            End Select
        End Get
    End Property
    Private ReadOnly Property dblAllowancePD() As Double
        Get
            ' The allowance is subtracted only from the screw pitch diameter; the nut minimum
            ' pitch diameter stays at basic. With the defaults: 0.008 × √1.0 = 0.008 in.
            Return {0.008#, 0.006#, 0.004#, 0.003#, 0.002#}(dblClassIndex) * Math.Sqrt(m_dblMajor)
        End Get
    End Property
    Private ReadOnly Property dblTolPD() As Double
        Get
            ' This one tolerance is used for the screw and nut pitch diameters, for the nut major
            ' range, and, times 1.5, for the screw minor range. With the defaults: 3.0 × (0.002 ×
            ' 1 + 0.009 × √0.2) = 3.0 × 0.006025 ≈ 0.01807 in.
            Return {3.0#, 1.4#, 1.0#, 0.71#, 0.5#}(dblClassIndex) * (0.002# * Math.Sqrt(m_dblMajor) + 0.009# * Math.Sqrt(m_dblPitch))
        End Get
    End Property
    Private ReadOnly Property dblTolMajor() As Double
        Get
            ' The 0.005 floor takes over below P = 0.1, where 0.05 P would fall under it. P =
            ' 0.0625 gives 0.005, not 0.003125, and the defaults give 0.01 in. This value also
            ' sets the nut minor range.
            Return Math.Max(0.005#, 0.05# * m_dblPitch)
        End Get
    End Property
    ' screw (external)
    Private ReadOnly Property dMajMaxE() As Double
        Get
            ' The screw maximum major is the basic major itself, with no allowance. With the
            ' defaults this is 1.0, and dMajMinE gives 0.99.
            Return m_dblMajor
        End Get
    End Property
    Private ReadOnly Property dMajMinE() As Double
        Get
            Return m_dblMajor - dblTolMajor
        End Get
    End Property
    Private ReadOnly Property dPDMaxE() As Double
        Get
            ' With the defaults the maximum is 0.9 − 0.008 = 0.892, and dPDMinE gives 0.892 −
            ' 0.01807 ≈ 0.8739.
            Return dblE - dblAllowancePD
        End Get
    End Property
    Private ReadOnly Property dPDMinE() As Double
        Get
            Return dPDMaxE - dblTolPD
        End Get
    End Property
    Private ReadOnly Property dMinMaxE() As Double
        Get
            ' The screw root sits one full clearance below the basic minor D − 2H. With the
            ' defaults: 1.0 − 0.2 − 0.02 = 0.78. The same value is the minor circle in the drawing
            ' and the bottom of the CAD screw cut.
            Return m_dblMajor - 2 * dblH - dblClearance
        End Get
    End Property
    Private ReadOnly Property dMinMinE() As Double
        Get
            ' With the defaults: 0.78 − 1.5 × 0.01807 ≈ 0.7529.
            Return dMinMaxE - 1.5# * dblTolPD
        End Get
    End Property
    ' nut (internal)
    Private ReadOnly Property dMinMinI() As Double
        Get
            ' The nut minimum minor is the basic minor D − 2H, with no clearance. With the
            ' defaults this is 0.8, and dMinMaxI adds dblTolMajor to give 0.81. It is also the CAD
            ' nut bore and Nut_Inside_Diameter.
            Return m_dblMajor - 2 * dblH
        End Get
    End Property
    Private ReadOnly Property dMinMaxI() As Double
        Get
            Return dMinMinI + dblTolMajor
        End Get
    End Property
    Private ReadOnly Property dPDMinI() As Double
        Get
            ' The nut pitch diameter starts at basic (0.9) and grows by dblTolPD to about 0.9181.
            ' The screw allowance alone therefore creates the fit.
            Return dblE
        End Get
    End Property
    Private ReadOnly Property dPDMaxI() As Double
        Get
            Return dblE + dblTolPD
        End Get
    End Property
    Private ReadOnly Property dMajMinI() As Double
        Get
            ' The nut major clears the screw basic major by dblClearance. With the defaults the
            ' minimum is 1.02 and the maximum is 1.02 + 0.01807 ≈ 1.0381. dMajMaxI is also the
            ' lower bound for a new nut blank diameter.
            Return m_dblMajor + dblClearance
        End Get
    End Property
    Private ReadOnly Property dMajMaxI() As Double
        Get
            Return dMajMinI + dblTolPD
        End Get
    End Property
    <Browsable(False)>
    Public ReadOnly Property dblLead() As Double
        Get
            ' The lead is in inches; two starts at P = 0.2 give 0.4. The drawing and CAD code
            ' multiply it by Inch.
            Return m_intStarts * m_dblPitch
        End Get
    End Property
    Private ReadOnly Property dblBlank() As Double
        Get
            ' Any positive stored blank is used. Otherwise the blank is 1.5 D, which is 1.5 in
            ' with the defaults.
            If m_dblNutBlank > 0 Then Return m_dblNutBlank
            Return 1.5# * m_dblMajor
        End Get
    End Property
#End Region

#Region "Properties"
    Private Function Lin(ByVal dblInches As Double) As String
        ' The inch value is multiplied by Inch before formatting, so every length shown is in the
        ' component's units while the fields stay in inches.
        Return Format(dblInches * Inch, strDecimals & LengthUnits)
    End Function
    ''' <summary>
    ''' Reads a length typed in the component's units and gives it in inches.
    ''' </summary>
    Private Function ReadLength(ByVal Value As String, ByRef dblInches As Double) As Boolean
        Dim d As Double, b As Boolean
        ' The value is divided back into inches only when b reports success. Otherwise dblInches
        ' is left as passed, the caller's guard fails, and the stored value is kept.
        Default1.ExtractLinearValue(Value, d, 5, LengthUnits, b)
        If b Then dblInches = d / Inch
        Return b
    End Function

    <Category("a Standard"), PropertyOrder(1), Description("General purpose, centralizing or stub ACME.")>
    Public Property ACME_Standard() As Standards
        Get
            Return m_enmStandard
        End Get
        Set(ByVal value As Standards)
            ' No check is needed here, because the standard only switches dblH and every limit is
            ' recomputed on each read.
            m_enmStandard = value
        End Set
    End Property
    <Category("a Standard"), PropertyOrder(2), Description("Class of fit.")>
    Public Property ACME_Class() As Classes
        Get
            Return m_enmClass
        End Get
        Set(ByVal value As Classes)
            m_enmClass = value
        End Set
    End Property
    <Category("a Standard"), PropertyOrder(3), Description("Hand of the thread.")>
    Public Property Hand_Direction() As Direction
        Get
            Return m_enmHand
        End Get
        Set(ByVal value As Direction)
            m_enmHand = value
        End Set
    End Property
    <Category("b Thread"), PropertyOrder(10), Description("Pitch, one over the threads per inch.")>
    Public Property Pitch() As String
        Get
            Return Lin(m_dblPitch)
        End Get
        Set(ByVal Value As String)
            Dim d As Double
            ' Input is ignored unless 0 < P < D/2. Keeping P under half the diameter keeps the
            ' basic minor D − 2H above D/2. To shrink both diameter and pitch, set the pitch
            ' first, because Screw_Outside_Diameter checks D > 2P against the stored pitch.
            If ReadLength(Value, d) AndAlso d > 0 AndAlso d < m_dblMajor / 2 Then m_dblPitch = d
        End Set
    End Property
    <Category("b Thread"), PropertyOrder(11), Description("Number of starts; the lead is starts times pitch.")>
    Public Property Number_of_Starts() As Short
        Get
            Return m_intStarts
        End Get
        Set(ByVal value As Short)
            ' Values outside 1 through 8 are ignored. The lower bound also keeps the 2π/starts
            ' spacing in the drawing away from a division by zero.
            If value >= 1 And value <= 8 Then m_intStarts = value
        End Set
    End Property
    <Category("b Thread"), PropertyOrder(12), Description("Basic major diameter of the screw.")>
    Public Property Screw_Outside_Diameter() As String
        Get
            Return Lin(m_dblMajor)
        End Get
        Set(ByVal Value As String)
            Dim d As Double
            ' Invalid input is ignored in the same way. D > 2P is the pitch setter's rule seen
            ' from the other side, so P < D/2 still holds after any accepted edit.
            If ReadLength(Value, d) AndAlso d > 2 * m_dblPitch Then m_dblMajor = d
        End Set
    End Property
    <Category("b Thread"), PropertyOrder(13), Description("Basic pitch diameter, major diameter less the thread height.")>
    Public ReadOnly Property Pitch_Diameter() As String
        Get
            Return Lin(dblE)
        End Get
    End Property
    <Category("b Thread"), PropertyOrder(14), Description("Included angle of the thread.")>
    Public ReadOnly Property Angle_of_Thread() As String
        Get
            ' The angle is fixed text and not stored. ThreadPart uses its half, 14.5°, for the
            ' flank slope.
            Return "29.0°"
        End Get
    End Property
    <Category("b Thread"), PropertyOrder(15), Description("Basic thread height, 0.5 P (stub 0.3 P).")>
    Public ReadOnly Property Basic_Thread_Height() As String
        Get
            Return Lin(dblH)
        End Get
    End Property
    <Category("b Thread"), PropertyOrder(16), Description("Basic thread thickness at the pitch line, 0.5 P.")>
    Public ReadOnly Property Basic_Thread_Thickness() As String
        Get
            ' The thickness stays 0.5 P for stub too, since the standard changes only dblH.
            Return Lin(0.5# * m_dblPitch)
        End Get
    End Property
    <Category("b Thread"), PropertyOrder(17), Description("Thread height of screw and nut with the clearance: 0.5 P + half the clearance.")>
    Public ReadOnly Property Basic_Tooth_Height() As String
        Get
            ' With the defaults: 0.1 + 0.01 = 0.11 in. This equals Addendum plus Dedendum below.
            Return Lin(dblH + dblClearance / 2)
        End Get
    End Property
    <Category("b Thread"), PropertyOrder(18), Description("Addendum over the pitch line as a fraction of the thread height.")>
    Public ReadOnly Property Coefficient_Addendum() As String
        Get
            ' A constant for display, not linked to dblH or the standard.
            Return Format(0.5#, "0.0000")
        End Get
    End Property
    <Category("b Thread"), PropertyOrder(19), Description("Addendum of the screw over the pitch line.")>
    Public ReadOnly Property Addendum() As String
        Get
            ' With the defaults the addendum is 0.05 and the dedendum is 0.05 + 0.01 = 0.06, which
            ' together give the 0.11 tooth height.
            Return Lin(dblH / 2)
        End Get
    End Property
    <Category("b Thread"), PropertyOrder(20), Description("Dedendum of the screw under the pitch line, with half the clearance.")>
    Public ReadOnly Property Dedendum() As String
        Get
            Return Lin(dblH / 2 + dblClearance / 2)
        End Get
    End Property
    <Category("c Allowances"), PropertyOrder(30), Description("Allowance on the screw pitch diameter.")>
    Public ReadOnly Property Allowance_on_Pitch_Diameter() As String
        Get
            Return Lin(dblAllowancePD)
        End Get
    End Property
    <Category("c Allowances"), PropertyOrder(31), Description("Clearance between the screw minor diameter and the nut minor diameter.")>
    Public ReadOnly Property Allowance_on_Minor_Diameter() As String
        Get
            ' The minor and major allowances both show the same dblClearance value.
            Return Lin(dblClearance)
        End Get
    End Property
    <Category("c Allowances"), PropertyOrder(32), Description("Clearance between the nut major diameter and the screw major diameter.")>
    Public ReadOnly Property Allowance_on_Major_Diameter() As String
        Get
            Return Lin(dblClearance)
        End Get
    End Property
    ''' <summary>
    ''' Each limit reads one of the private inch properties above and is converted to the
    ''' component's units only here, through Lin.
    ''' </summary>
    <Category("d Screw Limits"), PropertyOrder(40)> Public ReadOnly Property Major_Diameter_Max_Ext() As String
        Get
            Return Lin(dMajMaxE)
        End Get
    End Property
    <Category("d Screw Limits"), PropertyOrder(41)> Public ReadOnly Property Major_Diameter_Min_Ext() As String
        Get
            Return Lin(dMajMinE)
        End Get
    End Property
    <Category("d Screw Limits"), PropertyOrder(42)> Public ReadOnly Property Pitch_Diameter_Max_Ext() As String
        Get
            Return Lin(dPDMaxE)
        End Get
    End Property
    <Category("d Screw Limits"), PropertyOrder(43)> Public ReadOnly Property Pitch_Diameter_Min_Ext() As String
        Get
            Return Lin(dPDMinE)
        End Get
    End Property
    <Category("d Screw Limits"), PropertyOrder(44)> Public ReadOnly Property Minor_Diameter_Max_Ext() As String
        Get
            Return Lin(dMinMaxE)
        End Get
    End Property
    <Category("d Screw Limits"), PropertyOrder(45)> Public ReadOnly Property Minor_Diameter_Min_Ext() As String
        Get
            Return Lin(dMinMinE)
        End Get
    End Property
    ''' <summary>
    ''' For each nut diameter the minimum is listed before the maximum, the reverse of the screw
    ''' group.
    ''' </summary>
    <Category("e Nut Limits"), PropertyOrder(50)> Public ReadOnly Property Major_Diameter_Min_Int() As String
        Get
            Return Lin(dMajMinI)
        End Get
    End Property
    <Category("e Nut Limits"), PropertyOrder(51)> Public ReadOnly Property Major_Diameter_Max_Int() As String
        Get
            Return Lin(dMajMaxI)
        End Get
    End Property
    <Category("e Nut Limits"), PropertyOrder(52)> Public ReadOnly Property Pitch_Diameter_Min_Int() As String
        Get
            Return Lin(dPDMinI)
        End Get
    End Property
    <Category("e Nut Limits"), PropertyOrder(53)> Public ReadOnly Property Pitch_Diameter_Max_Int() As String
        Get
            Return Lin(dPDMaxI)
        End Get
    End Property
    <Category("e Nut Limits"), PropertyOrder(54)> Public ReadOnly Property Minor_Diameter_Min_Int() As String
        Get
            Return Lin(dMinMinI)
        End Get
    End Property
    <Category("e Nut Limits"), PropertyOrder(55)> Public ReadOnly Property Minor_Diameter_Max_Int() As String
        Get
            Return Lin(dMinMaxI)
        End Get
    End Property
    <Category("e Nut Limits"), PropertyOrder(56), Description("Bore of the nut blank before threading (minimum minor diameter).")>
    Public ReadOnly Property Nut_Inside_Diameter() As String
        Get
            ' This is the same value as Minor_Diameter_Min_Int, and the CAD nut ring starts at
            ' this radius.
            Return Lin(dMinMinI)
        End Get
    End Property
    <Category("f Part Modeling"), PropertyOrder(60), Description("Length of the screw.")>
    Public Property Length_Screw() As String
        Get
            Return Lin(m_dblLengthScrew)
        End Get
        Set(ByVal Value As String)
            Dim d As Double
            ' The screw length must be positive; dblMidPlane and the drawing use half of it.
            If ReadLength(Value, d) AndAlso d > 0 Then m_dblLengthScrew = d
        End Set
    End Property
    <Category("f Part Modeling"), PropertyOrder(61), Description("Length of the nut.")>
    Public Property Length_Nut() As String
        Get
            Return Lin(m_dblLengthNut)
        End Get
        Set(ByVal Value As String)
            Dim d As Double
            If ReadLength(Value, d) AndAlso d > 0 Then m_dblLengthNut = d
        End Set
    End Property
    <Category("f Part Modeling"), PropertyOrder(62), Description("Outside diameter of the nut blank.")>
    Public Property Diameter_Nut_Blank() As String
        Get
            Return Lin(dblBlank)
        End Get
        Set(ByVal Value As String)
            Dim d As Double
            ' A new blank must be larger than the nut maximum major diameter, about 1.0381 in with
            ' the defaults, so the thread cut leaves a wall. The check uses the sizes and class in
            ' force when the value is set.
            If ReadLength(Value, d) AndAlso d > dMajMaxI Then m_dblNutBlank = d
        End Set
    End Property

    ''' <summary>
    ''' Half the screw length: the screw is centred on its middle (bore cut of HubBore).
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property dblMidPlane() As Double
        Get
            ' Unlike the stored inch fields, the result is in the component's units (× Inch): a 6
            ' in screw gives 3 × Inch.
            Return m_dblLengthScrew * Inch / 2
        End Get
    End Property
#End Region

#Region "Drawing"
    ''' <summary>
    ''' Draws the screw along Z (major and minor circles at both ends, joined, and the thread as a
    ''' helix through the pitch diameter) and the nut blank over the middle of the screw.
    ''' </summary>
    Public Shared Sub DrawACMESet(ByVal A As ACMEScrewThreadSet, ByVal myAP As AssyPosition, ByVal G As Graphics, ByVal myPen As Pen, ByVal sngEW As Single, ByVal sngNS As Single, ByVal Rotation As Single, ByVal Scale As Single)
        ' Every length below is multiplied by f = Inch, and dividing Scale by Inch cancels that
        ' factor. The drawn size of the set therefore does not change with the component's units.
        Dim sc As Single = CSng(Scale / A.Inch)
        Dim f As Double = A.Inch
        Dim X As Double = myAP.dblX, Y As Double = -myAP.dblY, Z As Double = myAP.dblZ
        ' L and Ln are half lengths. The screw ends lie at Z ± L, and the nut blank is centred on
        ' the same Z at Z ± Ln.
        Dim L As Double = A.m_dblLengthScrew * f / 2, Ln As Double = A.m_dblLengthNut * f / 2
        Dim dMaj As Double = A.m_dblMajor * f, dMin As Double = A.dMinMaxE * f, dB As Double = A.dblBlank * f
        ' PenEdge belongs to this routine and is disposed at the end; it draws the minor circles
        ' and the helix with alpha 120 of 255. myPen belongs to the caller and is left open.
        Dim PenEdge As New Pen(Color.FromArgb(120, A.Part_Color), 1 / G.DpiX)
        ' Each screw end gets two circles: the major in myPen and the maximum screw minor in the
        ' fainter PenEdge.
        For Each zz As Double In New Double() {Z - L, Z + L}
            DrawRoutines.DrawCircle3d(G, myPen, dMaj, X, Y, zz, 0, sngEW, sngNS, 60, sc, 0.25, False, 0)
            DrawRoutines.DrawCircle3d(G, PenEdge, dMin, X, Y, zz, 0, sngEW, sngNS, 60, sc, 0.25, False, 0)
        Next
        ' Only the major circles are joined by edges, which gives the outline of the bar.
        DrawRoutines.DrawEdgesBetween2Circles(G, myPen, "Z"c, dMaj, X, Y, Z - L, dMaj, X, Y, Z + L, 0, sngEW, sngNS, sc)
        For Each zz As Double In New Double() {Z - Ln, Z + Ln}
            DrawRoutines.DrawCircle3d(G, myPen, dB, X, Y, zz, 0, sngEW, sngNS, 60, sc, 0.25, False, 0)
        Next
        DrawRoutines.DrawEdgesBetween2Circles(G, myPen, "Z"c, dB, X, Y, Z - Ln, dB, X, Y, Z + Ln, 0, sngEW, sngNS, sc)
        ' The helix radius is half the basic pitch diameter, not half of a limit.
        Dim rp As Double = A.dblE * f / 2, lead As Double = A.dblLead * f
        ' s = −1 for a left-hand thread reverses the direction the angle turns as z grows.
        Dim s As Double = If(A.m_enmHand = Direction.Left_Hand, -1.0#, 1.0#)
        ' The screw has 2L / lead turns drawn at 24 segments per turn, with never fewer than 24
        ' segments in all. With the defaults: 6 / 0.2 = 30 turns, or 720 segments per start.
        Dim n As Integer = CInt(Math.Max(24, 24 * 2 * L / lead))
        For k As Integer = 0 To A.m_intStarts - 1
            For j As Integer = 0 To n - 1
                Dim z1 As Double = -L + 2 * L * j / n, z2 As Double = -L + 2 * L * (j + 1) / n
                ' The angle gains 2π for each lead of z. Each start is offset by 2π/starts (π for
                ' two starts), and Rotation turns the whole helix. z runs from −L to +L, while X,
                ' Y and Z are passed separately to the line routine.
                Dim a1 As Double = s * z1 / lead * 2 * Math.PI + k * 2 * Math.PI / A.m_intStarts + Rotation
                Dim a2 As Double = s * z2 / lead * 2 * Math.PI + k * 2 * Math.PI / A.m_intStarts + Rotation
                DrawRoutines.DrawLine3dRev1(G, PenEdge, rp * Math.Cos(a1), rp * Math.Sin(a1), z1, rp * Math.Cos(a2), rp * Math.Sin(a2), z2, X, Y, Z, sngEW, sngNS, 0, sc, 1)
            Next
        Next
        PenEdge.Dispose()
    End Sub
#End Region

#Region "CAD"
    Private Shared Sub AddLine(ByVal col As Collection, ByVal xs As Double, ByVal ys As Double, ByVal xe As Double, ByVal ye As Double)
        ' Builds a sketch line from (xs, ys) to (xe, ye) and appends it to col. In ThreadPart, x
        ' runs along the axis and y is the radius.
        Dim l As New LineCI
        l.Xs = xs : l.Ys = ys : l.Xe = xe : l.Ye = ye
        col.Add(l)
    End Sub

    ''' <summary>
    ''' A revolve of the ring from radius r1 to r2 over ±h about X, and a thread cut (the thread
    ''' space in the axial section, 29° flanks, between radii rTop and rBottom with width w at the
    ''' pitch radius) swept along a helix of the lead. Shared by the screw and the nut; lengths in the
    ''' component's units.
    ''' </summary>
    Private Function ThreadPart(ByVal strPart As String, ByVal h As Double, ByVal r1 As Double, ByVal r2 As Double,
                                ByVal rTop As Double, ByVal rBottom As Double, ByVal rPitch As Double, ByVal w As Double, ByVal dblWiden As Double) As PartFeaturesALL
        Dim tmpPart As New PartFeaturesALL
        tmpPart.Units = Inch
        tmpPart.PartName = strPart
        Dim tmpAxis As New LineCI
        ' The fixed construction line along sketch X is the revolve axis, so every sketch y value
        ' is a radius.
        tmpAxis.Xs = 0 : tmpAxis.Ys = 0 : tmpAxis.Xe = 1 : tmpAxis.Ye = 0
        tmpAxis.Construction = True
        tmpAxis.Restraint(0) = EntitiesCI.Restraints.Fixed
        Dim col As New Collection
        ' The four lines, in this order, close the loop of a rectangle over x −h..h and y r1..r2.
        ' Revolved through 360°, it gives the solid ring.
        AddLine(col, -h, r1, -h, r2)
        AddLine(col, -h, r2, h, r2)
        AddLine(col, h, r2, h, r1)
        AddLine(col, h, r1, -h, r1)
        With tmpPart.SketchRevolveBase
            .Axis = tmpAxis
            .Name = strPart
            .Degrees = 360
            .IsCut = False
            .SketchCI.Plane = PartFeaturesALL.PlanesCI.Right
            .SketchCI.Entities = col
            .SketchCI.SketchName = "SketchRevolve" & strPart
        End With
        ' t is the tangent of half the 29° angle: each flank moves t axially for every unit of
        ' radius.
        Dim t As Double = Math.Tan(14.5# * Math.PI / 180)
        ' the space widens outward on the screw (dblWiden +1) and inward in the nut (−1)
        Dim wTop As Double = Math.Max(0, w + dblWiden * 2 * (rTop - rPitch) * t), wBot As Double = Math.Max(0, w + dblWiden * 2 * (rBottom - rPitch) * t)
        ' The trapezoid is centred at x = −h, wTop wide at rTop and wBot wide at rBottom. For the
        ' default screw, in inches: w ≈ 0.1021 at r 0.446, so r 0.51 gives ≈ 0.1352 and r 0.39
        ' gives ≈ 0.0731. Math.Max stops either width going negative.
        Dim sp As New Collection
        AddLine(sp, -h - wTop / 2, rTop, -h + wTop / 2, rTop)
        AddLine(sp, -h + wTop / 2, rTop, -h + wBot / 2, rBottom)
        AddLine(sp, -h + wBot / 2, rBottom, -h - wBot / 2, rBottom)
        AddLine(sp, -h - wBot / 2, rBottom, -h - wTop / 2, rTop)
        With tmpPart.WormHelix
            .HelixName = "Helix" & strPart
            ' The helix runs at the pitch diameter with one thread per start and the same lead as
            ' the drawing, converted by Inch into component units. Clockwise follows a right-hand
            ' thread.
            .dblHelixDiameter = 2 * rPitch
            .intWormThreads = m_intStarts
            .StartPlane = PartFeaturesALL.PlanesCI.Right
            .dblPlaneOffset = h
            .HelixPlaneName = "HelixPlane" & strPart
            .dblWormLead = dblLead * Inch
            .Reversed = False
            .Clockwise = (m_enmHand = Direction.Right_Hand)
            .FlipPlaneDirection = False
            .SketchName = "HelixSketch" & strPart
            .SketchCI.Entities = sp
            .SketchCI.Plane = PartFeaturesALL.PlanesCI.Right
            .SketchCI.SketchName = "ThreadSketch" & strPart
            .CutName = "ThreadCut" & strPart
            .IsCut = True
        End With
        Return tmpPart
    End Function

    ''' <summary>
    ''' The screw: a bar of the maximum major diameter over the screw length, the thread space cut
    ''' from just outside it to the maximum minor diameter, width P minus the thickness at the
    ''' maximum pitch diameter.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property PartCADScrew() As PartFeaturesALL
        Get
            Dim f As Double = Inch
            Dim t As Double = Math.Tan(14.5# * Math.PI / 180)
            ' When the pitch radius drops by half the allowance, each flank moves in by that
            ' amount times t, so the thickness loses allowance × t. With the defaults: 0.1 − 0.008
            ' × 0.2586 ≈ 0.0979, leaving a space width of 0.2 − 0.0979 ≈ 0.1021.
            Dim thick As Double = 0.5# * m_dblPitch - (dblE - dPDMaxE) * t
            ' The ring runs from dblBore(Me)/2 out to the maximum major radius. The cut starts at
            ' 1.02 times that radius, outside the bar, and reaches down to the maximum minor
            ' radius; dblWiden +1 makes the space widen outward.
            Return ThreadPart(strName & "_screw", m_dblLengthScrew * f / 2, dblBore(Me) / 2, dMajMaxE * f / 2,
                              dMajMaxE * f / 2 * 1.02, dMinMaxE * f / 2, dPDMaxE * f / 2, (m_dblPitch - thick) * f, 1)
        End Get
    End Property

    ''' <summary>
    ''' The nut: a ring from the minimum minor diameter to the blank diameter over the nut length,
    ''' the thread space cut from just inside the bore out to the minimum major diameter, width 0.5 P
    ''' at the minimum pitch diameter.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property PartCADNut() As PartFeaturesALL
        Get
            Dim f As Double = Inch
            ' The ring runs from the minimum minor radius to the blank radius. The cut starts at
            ' 0.98 of the bore radius, inside the hole, and reaches the minimum major radius. With
            ' the defaults, in inches, the width is 0.1 at r 0.45, about 0.13 at r 0.392 and about
            ' 0.069 at r 0.51, so the space narrows outward like the screw thread.
            Return ThreadPart(strName & "_nut", m_dblLengthNut * f / 2, dMinMinI * f / 2, dblBlank * f / 2,
                              dMinMinI * f / 2 * 0.98, dMajMinI * f / 2, dPDMinI * f / 2, 0.5# * m_dblPitch * f, -1)
        End Get
    End Property
#End Region

End Class
