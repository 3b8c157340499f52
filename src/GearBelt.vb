' Holds the settings of a synchronous belt pulley, such as belt pitch, tooth count, belt width,
' flange type and keyway, and shows its computed dimensions as formatted strings in a property
' grid. Most setters do nothing while blnLocked is set. Tooth counts pass through two checks:
' Number_of_Teeth bounds the value by the options maximum, and intNumberOfTeeth then raises it to
' a minimum for the chosen pitch. Belt_Pitch should be set before Flange_Creation and the tooth
' count, because both of those checks read the pitch at the moment they run, and changing the
' pitch later does not check them again.
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports System.Drawing
Imports System.Drawing.Drawing2D

''' <summary>
''' Contains the information describing the individual component.
''' </summary>
<Serializable()>
Partial Public Class GearBelt
    Inherits HubBore

#Region "Class Variables"

    ''' <summary>
    ''' Fields marked NonSerialized are left out when the object is serialized; the unmarked fields,
    ''' including the stream arrays and strings, are stored with it.
    ''' </summary>
    <NonSerialized()> Private m_dblDB(1) As Double
    ''' <summary>
    ''' A Spur instance created with every pulley and kept out of serialized data.
    ''' </summary>
    <NonSerialized()> Private mySpur As New Spur("ForGearBeltInvolute")
    ''' <summary>
    ''' Starts True so that a new object is flagged for recalculation; it is exposed through
    ''' Recalculate.
    ''' </summary>
    <NonSerialized()> Private m_blnRecalculate As Boolean = True
    Private m_blnFlipBeltSide As Boolean
    Private m_blnDriving As Boolean
    Private m_blnUseBeltThickness As Boolean
    Private m_blnEngageBelt As Boolean
    Private m_dblBeltLength As Double
    ''' <summary>
    ''' The default width string parses to 0.5 in dblBeltWidth, while m_dblBeltWidth on the line
    ''' above starts at a separate 0.125.
    ''' </summary>
    Private m_blnBrowsable As Boolean = True
    Private m_strBeltPitch As BeltPitch = BeltPitch.L_Pitch_0_375in
    Private m_intNumberOfTeeth As Short = 28
    Private m_dblBeltWidth As Double = 0.125
    Private m_strFlangeCreation As FlangeCreation = FlangeCreation.Standard_Flange
    Private m_dblFlangeInset As Double
    Private m_strBeltWidth As String = "0.500in Belt Width"
    Private m_dblCenterDistance As Double = 0
    Private m_strTeethToPattern As TeethToPattern
    Private m_sngX(0) As Single
    Private m_sngY(0) As Single
    Private m_sngZ(0) As Single
    <NonSerialized()> Private m_colToothEntities As Collection
    <NonSerialized()> Private m_colRevolveEntities As Collection
    <NonSerialized()> Private m_colAuxiliarySketch As Collection
    <NonSerialized()> Private Planet_Mode As Options.PlanetMode = Options.PlanetMode.None
    Private m_dblRPM(0) As Double
    Private m_KeywayPosition As KeywayPos = KeywayPos.On_Space_Center
    ''' <summary>
    ''' Ten-slot general storage arrays; m_intStream(0) holds the keyway selection used by Keyway.
    ''' </summary>
    Private m_intStream(9) As Integer
    Private m_dblStream(9) As Double
    Private m_strStream0 As String
    ''' <summary>
    ''' m_strStream1 receives the registration serial number whenever Teeth_To_Pattern is set, and
    ''' m_strStream2 stores the text for strNotes.
    ''' </summary>
    Private m_strStream1 As String
    Private m_strStream2 As String
    Private m_strStream3 As String
    Private m_strStream4 As String
    Private m_strStream5 As String
    Private m_strStream6 As String
    Private m_strStream7 As String
    Private m_strStream8 As String
    Private m_strStream9 As String
    Private TestThis As FlangeCreation
    ''' <summary>
    ''' Each pulley creates its own Bushing and AnnotationGearBelt objects when it is constructed.
    ''' </summary>
    Public Bushing As New Bushing()
    Public Annotation As New AnnotationGearBelt()

#End Region

    ''' <summary>
    ''' Only the name is set here; every other starting value comes from the field initializers
    ''' above.
    ''' </summary>
    Public Sub New(Name As String)
        strName = Name
    End Sub

#Region "Properties"

    <Category("b Part Modeling"), Description("Sets the units for the component, select inches or mm.")>
    Public Overrides Property Units() As ciUnits
        Get
            Return m_intUnits
        End Get
        Set(value As ciUnits)
            ' Setting the units already in force (as the start does) converts nothing.
            If value = m_intUnits Then Exit Property
            m_intUnits = value
            SwitchUnits(m_intUnits)
        End Set
    End Property

    ''' <summary>
    ''' Converts the inherited bore and hub lengths to the unit system given. The Units setter calls
    ''' it after storing the new unit, so Value always equals Units on that path. When Inch is 1 the
    ''' factor is 1/25.4, for millimetres to inches; otherwise it is 25.4. For example, a 25.4 mm
    ''' bore becomes 1 in.
    ''' </summary>
    Public Sub SwitchUnits(Value As ciUnits)
        If Value = Units Then
            Dim sngConversion As Single
            If Inch = 1 Then
                sngConversion = 1 / 25.4F
            Else
                sngConversion = 25.4F
            End If
            dblBore *= sngConversion
            dblBoreChamfer *= sngConversion
            ' Indexes 1 and 2 are the two hub sides; each side's diameter, fillet and length are
            ' scaled by the same factor.
            dblHubDiameterSide(1) *= sngConversion
            dblHubFilletSide(1) *= sngConversion
            dblHubLengthSide(1) *= sngConversion
            dblHubDiameterSide(2) *= sngConversion
            dblHubFilletSide(2) *= sngConversion
            dblHubLengthSide(2) *= sngConversion
        End If
    End Sub

#Region "Gear Data"

    <Category("b Part Modeling"), Description("Sets the number of teeth to pattern when creating the model in CAD.  The default is the number of teeth.  Set this to a lower number to speed up the model creation if the number of teeth in the component is large.")>
    Public Property Teeth_To_Pattern As TeethToPattern
        Get
            Return m_strTeethToPattern
        End Get
        Set(value As TeethToPattern)
            ' The serial-number store on the next line runs even while the object is locked.
            If Not blnLocked Then
                m_strTeethToPattern = value
            End If
            m_strStream1 = Default1.objRegistration.Serial_Number
        End Set
    End Property

#Region "First Column"

    <Category("a Standard"), Description("Defines the number of teeth for this component.")>
    Public Property Number_of_Teeth As Short
        Get
            Return m_intNumberOfTeeth
        End Get
        Set(value As Short)
            ' Accepts only 1 up to the options maximum. Accepted values go to intNumberOfTeeth,
            ' which may raise them to the pitch minimum.
            If value <= Default1.objOptions.intMaxNumTeeth And value > 0 Then
                If Not blnLocked Then intNumberOfTeeth = value
            End If
        End Set
    End Property

#Region "Sync Belts"

    <Category("a Standard"), Description("Defines the type of flange to create.")>
    Public Property Flange_Creation As GearBelt.FlangeCreation
        Get
            Return m_strFlangeCreation
        End Get
        Set(value As GearBelt.FlangeCreation)
            If Not blnLocked Then
                ' A cast flange is kept only when the current pitch is MXL or XXL. Any other pitch
                ' shows a message and falls back to Standard_Flange, so the pitch should be set
                ' first.
                If value = FlangeCreation.Cast_Flange Or value = FlangeCreation.Single_Cast_Flange Then
                    If Belt_Pitch = BeltPitch.MXL_Pitch_0_080in Or Belt_Pitch = BeltPitch.XXL_Pitch_0_0816in Then
                        m_strFlangeCreation = value
                    Else
                        MessageBox.Show("Cast flanges are only valid with MXL and XXL pulleys.")
                        m_strFlangeCreation = FlangeCreation.Standard_Flange
                    End If
                Else
                    m_strFlangeCreation = value
                End If
            End If
        End Set
    End Property

#End Region

#End Region

#Region "Second Column"

#Region "Sync Belts"

    <Category("b Gear Belt Data"), Description("Defines the belt pitch.")>
    Public Property Belt_Pitch As BeltPitch
        Get
            Return m_strBeltPitch
        End Get
        Set(value As BeltPitch)
            ' Changing the pitch does not recheck the tooth count or the flange type already
            ' stored.
            If Not blnLocked Then
                m_strBeltPitch = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Beyond returning the pitch diameter, reading this property also writes a notice into the
    ''' default indexer at slot 44, and the notice is chosen by the current pitch.
    ''' </summary>
    <Category("b Gear Belt Data"), Description("Pitch Diameter is a theoretical diameter of the gear.")>
    Public ReadOnly Property Diameter_Pitch As String
        Get
            Const dbl As Short = 44
            Select Case m_strBeltPitch
                Case BeltPitch.Gates_PolyChain_GT_8mm
                    Me(dbl) = "PolyChain CAD models are not suitable for manufacturing.  Please use it for documentation purposes only."
                Case BeltPitch.Gates_PowerGrip_GT_2mm
                    Me(dbl) = "Gates PowerGrip GT 2mm CAD models may not suitable for manufacturing.  Please use it for documentation purposes only."
                Case BeltPitch.Gates_PolyChain_GT_14mm
                    Me(dbl) = "PolyChain CAD models are not suitable for manufacturing.  Please use it for documentation purposes only."
                Case Else
                    Me(dbl) = "Starting with 2018 release of GearTrax, synchronous belt pulley CAD models are suitable for manufacturing.  Except PolyChain models."
            End Select
            ' The format string is strDecimals followed by LengthUnits, and every read-only
            ' dimension below uses the same pattern.
            Return Format(dblPitchDiameter, strDecimals + LengthUnits)
        End Get
    End Property

    ''' <summary>
    ''' The read-only dimensions below only format values held elsewhere; nothing in this class
    ''' assigns them.
    ''' </summary>
    <Category("b Gear Belt Data"), Description("Outside Diameter is the belt contact diameter near the pitch diameter.")>
    Public ReadOnly Property Outside_Diameter As String
        Get
            Return Format(dblBlankOD, strDecimals + LengthUnits)
        End Get
    End Property

    <Category("b Gear Belt Data"), Description("Whole Depth is the depth of the tooth.")>
    Public ReadOnly Property Whole_Depth As String
        Get
            Return Format(dblWholeDepth, strDecimals + LengthUnits)
        End Get
    End Property

    <Category("b Gear Belt Data"), Description("Defines the flange thickness.")>
    Public ReadOnly Property Flange_Thickness As String
        Get
            Return Format(dblFlangeThickness, strDecimals + LengthUnits)
        End Get
    End Property

    <Category("b Gear Belt Data"), Description("Defines the flange outside diameter.")>
    Public ReadOnly Property Flange_OD As String
        Get
            Return Format(dblFlangeOD, strDecimals + LengthUnits)
        End Get
    End Property

    <Category("b Gear Belt Data"), Description("Defines the flange inside diameter.")>
    Public ReadOnly Property Flange_ID As String
        Get
            Return Format(dblFlangeID, strDecimals + LengthUnits)
        End Get
    End Property

    <Category("b Gear Belt Data"), Description("Defines the width of the tooth.")>
    Public ReadOnly Property Tooth_Width As String
        Get
            Return Format(dblToothWidth, strDecimals + LengthUnits)
        End Get
    End Property

    ''' <summary>
    ''' Values are chosen through the BeltWidthClass converter; dblBeltWidth turns this label into a
    ''' number.
    ''' </summary>
    <TypeConverter(GetType(BeltWidthClass)), Category("b Gear Belt Data"), Description("Defines the width of the belt.")>
    Public Property Belt_Width As String
        Get
            Return m_strBeltWidth
        End Get
        Set(value As String)
            If Not blnLocked Then
                m_strBeltWidth = value
            End If
        End Set
    End Property

    <Category("b Gear Belt Data"), Description("Defines the width of the pulley.")>
    Public ReadOnly Property Pulley_Width As String
        Get
            Return Format(dblPulleyWidth, strDecimals + LengthUnits)
        End Get
    End Property

#End Region

#End Region

#End Region

#Region "Hub Bore"

    <Category("z Hub Data"), Description("Specifies the type of keyway, if any.")>
    Public Overrides Property Keyway() As BoreKeyway
        Get
            ' A slot that has never been set reads as 0, which is replaced with 1 and stored, so
            ' an unset keyway reads as the enum member whose value is 1.
            If (m_intStream(0) = 0) Then
                m_intStream(0) = 1
            End If
            Return CType(m_intStream(0), BoreKeyway)
        End Get
        Set(value As BoreKeyway)
            If Not blnLocked Then
                m_intStream(0) = value
                ' The keyseat depth and width text boxes can be edited only for a non-standard
                ' keyway; for any other choice they are made read-only.
                If value = BoreKeyway.Non_Standard Then
                    Module1.txtGearBeltKeyseatDepth.IsReadOnly = False
                    Module1.txtGearBeltKeyseatWidth.IsReadOnly = False
                Else
                    Module1.txtGearBeltKeyseatDepth.IsReadOnly = True
                    Module1.txtGearBeltKeyseatWidth.IsReadOnly = True
                End If
            End If
        End Set
    End Property

    <Category("z Hub Data"), Description("Sets the angular position of the keyway relative to the Tooth Center or the Space Center.")>
    Public Property Keyway_Position As KeywayPos
        Get
            Return m_KeywayPosition
        End Get
        Set(value As KeywayPos)
            ' Starts as On_Space_Center, which matches the field initializer.
            If Not blnLocked Then m_KeywayPosition = value
        End Set
    End Property

#End Region

#Region "Hidden"

    <Browsable(False)>
    Public Property strNotes As String
        Get
            ' In Visual Basic, comparing a string to Nothing is also true for an empty string, so
            ' both cases return the placeholder and store it.
            If m_strStream2 = Nothing Then
                m_strStream2 = "Shift-Enter for next line"
            End If
            Return m_strStream2
        End Get
        Set(value As String)
            m_strStream2 = value
        End Set
    End Property

    <Browsable(False)>
    Public Property Recalculate As Boolean
        Get
            Return m_blnRecalculate
        End Get
        Set(value As Boolean)
            m_blnRecalculate = value
        End Set
    End Property

    <Browsable(False)>
    Public ReadOnly Property intTeethToPattern As Short
        Get
            Dim intCount As Short
            ' First_10 gives the smaller of 10 and the tooth count, for example 10 when there are
            ' 28 teeth and 6 when there are 6. Maximum gives the full count, and any other choice
            ' gives 0.
            If Teeth_To_Pattern = TeethToPattern.First_10 Then
                If intNumberOfTeeth > 10 Then
                    intCount = 10
                Else
                    intCount = CShort(intNumberOfTeeth)
                End If
            ElseIf Teeth_To_Pattern = TeethToPattern.Maximum Then
                intCount = CShort(intNumberOfTeeth)
            Else
                intCount = 0
            End If
            Return intCount
        End Get
    End Property

    <Browsable(False)>
    Public Property intNumberOfTeeth As Integer
        Get
            Return m_intNumberOfTeeth
        End Get
        Set(value As Integer)
            ' Raises the value to a minimum for each metric pitch. For example, HTD_5mm with 12
            ' turns into 18, and even 0 becomes 18 on this path, because Number_of_Teeth rejects 0
            ' before it reaches here. This setter does not check blnLocked itself.
            Select Case Belt_Pitch
                Case BeltPitch.HTS_8mm
                    If value < 22 Then value = 22
                Case BeltPitch.HTS_14mm
                    If value < 28 Then value = 28
                Case BeltPitch.HTD_3mm
                    If value < 11 Then value = 11
                Case BeltPitch.HTD_5mm
                    If value < 18 Then value = 18
                Case BeltPitch.HTD_8mm
                    If value < 22 Then value = 22
                Case BeltPitch.HTD_14mm
                    If value < 28 Then value = 28
                Case BeltPitch.Gates_PolyChain_GT_8mm
                    If value < 22 Then value = 22
                Case BeltPitch.Gates_PolyChain_GT_14mm
                    If value < 28 Then value = 28
                Case BeltPitch.Gates_PowerGrip_GT_2mm
                    If value < 8 Then value = 8
                Case BeltPitch.Gates_PowerGrip_GT_3mm
                    If value < 8 Then value = 8
                Case BeltPitch.Gates_PowerGrip_GT_5mm
                    If value < 10 Then value = 10
                Case BeltPitch.Gates_PowerGrip_GT_8mm
                    If value < 22 Then value = 22
                Case BeltPitch.Gates_PowerGrip_GT_14mm
                    If value < 28 Then value = 28
                Case BeltPitch.Gates_PowerGrip_GT_20mm
                    If value < 30 Then value = 30
                ' The inch pitches have empty cases and no minimum, so only the 1 to 999 check
                ' below applies to them.
                Case BeltPitch.XL_Pitch_0_200in
                Case BeltPitch.MXL_Pitch_0_080in
                Case BeltPitch.XXL_Pitch_0_0816in
                Case BeltPitch.L_Pitch_0_375in
                Case BeltPitch.H_Pitch_0_500in
                Case BeltPitch.XH_Pitch_0_875in
            End Select
            ' Values outside 1 to 999 are dropped without notice, leaving the previous count in
            ' place.
            If value < 1000 And value > 0 Then
                m_intNumberOfTeeth = CShort(value)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns the number stored by the dblBeltWidth setter, not the value parsed from Belt_Width.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property GetBeltWidth2 As Double
        Get
            Return m_dblBeltWidth
        End Get
    End Property

    ''' <summary>
    ''' The getter parses the Belt_Width label and ignores m_dblBeltWidth, which only the setter
    ''' writes. The result is in the unit written in the label, so "4mm Belt Width" gives 4 while
    ''' "0.500in Belt Width" gives 0.5. Any label not listed gives 0.
    ''' </summary>
    <Browsable(False)>
    Public Property dblBeltWidth As Double
        Get
            Dim dblWidth As Double
            Select Case Belt_Width
                Case "0.125in Belt Width"
                    dblWidth = 0.125
                ' The label shows three decimals, but the value is the exact 3/16 in, and
                ' "0.313in" below likewise gives 5/16 = 0.3125.
                Case "0.188in Belt Width"
                    dblWidth = 0.1875
                Case "0.250in Belt Width"
                    dblWidth = 0.25
                Case "0.313in Belt Width"
                    dblWidth = 0.3125
                Case "0.375in Belt Width"
                    dblWidth = 0.375
                Case "0.500in Belt Width"
                    dblWidth = 0.5
                Case "0.750in Belt Width"
                    dblWidth = 0.75
                Case "1.000in Belt Width"
                    dblWidth = 1
                Case "1.500in Belt Width"
                    dblWidth = 1.5
                Case "2.000in Belt Width"
                    dblWidth = 2
                Case "3.000in Belt Width"
                    dblWidth = 3
                Case "4.000in Belt Width"
                    dblWidth = 4
                Case "4mm Belt Width"
                    dblWidth = 4
                Case "6mm Belt Width"
                    dblWidth = 6
                Case "9mm Belt Width"
                    dblWidth = 9
                Case "10mm Belt Width"
                    dblWidth = 10
                Case "12mm Belt Width"
                    dblWidth = 12
                Case "15mm Belt Width"
                    dblWidth = 15
                Case "16mm Belt Width"
                    dblWidth = 16
                Case "20mm Belt Width"
                    dblWidth = 20
                Case "21mm Belt Width"
                    dblWidth = 21
                Case "25mm Belt Width"
                    dblWidth = 25
                Case "30mm Belt Width"
                    dblWidth = 30
                Case "32mm Belt Width"
                    dblWidth = 32
                Case "36mm Belt Width"
                    dblWidth = 36
                Case "37mm Belt Width"
                    dblWidth = 37
                Case "40mm Belt Width"
                    dblWidth = 40
                Case "50mm Belt Width"
                    dblWidth = 50
                Case "55mm Belt Width"
                    dblWidth = 55
                Case "62mm Belt Width"
                    dblWidth = 62
                Case "68mm Belt Width"
                    dblWidth = 68
                Case "75mm Belt Width"
                    dblWidth = 75
                Case "85mm Belt Width"
                    dblWidth = 85
                Case "90mm Belt Width"
                    dblWidth = 90
                Case "100mm Belt Width"
                    dblWidth = 100
                Case "115mm Belt Width"
                    dblWidth = 115
                Case "120mm Belt Width"
                    dblWidth = 120
                Case "125mm Belt Width"
                    dblWidth = 125
                Case "170mm Belt Width"
                    dblWidth = 170
                Case "175mm Belt Width"
                    dblWidth = 175
                Case "230mm Belt Width"
                    dblWidth = 230
                Case "235mm Belt Width"
                    dblWidth = 235
                Case "290mm Belt Width"
                    dblWidth = 290
                Case "300mm Belt Width"
                    dblWidth = 300
                Case "340mm Belt Width"
                    dblWidth = 340
                Case "350mm Belt Width"
                    dblWidth = 350
                Case Else
                    dblWidth = 0
            End Select
            Return dblWidth
        End Get
        Set(value As Double)
            If Not blnLocked Then
                m_dblBeltWidth = value
            End If
        End Set
    End Property

#End Region

#End Region

End Class
