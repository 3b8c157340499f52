' Holds the program-wide default gear models and state: ten tab indexes, one model object per gear
' kind with its assembly and assembly positions, undo/redo collections and UI flags.
' CreateAssemblies wires each kind together. It names each position after its component, sets how
' the position mates, links the partner position by name, adds positions and components to the
' assembly and to colGears, and applies size defaults chosen by the Units value. It then swaps in
' saved default annotations. SaveOptionsGTX writes objOptions to a SOAP file. Every Add in
' CreateAssemblies appends, so a second call would put each object into its collections twice.
Imports System.io
Imports System.Reflection
Imports System.Runtime.Serialization.Formatters.Soap
Imports System.Runtime.Serialization

Partial Module DefaultGTX
    ''' <summary>
    ''' Consecutive Short indexes 0 through 9, one per gear kind and a last one for options. The ten
    ''' undo/redo pairs further down follow the same categories in the same order.
    ''' </summary>
    Public Const iSpur As Short = 0
    Public Const iBevel As Short = 1
    Public Const iSprocket As Short = 2
    Public Const iGearBelt As Short = 3
    Public Const iBeltPulley As Short = 4
    Public Const iWormGear As Short = 5
    Public Const iSplines As Short = 6
    Public Const iCycloidal As Short = 7
    Public Const iElliptical As Short = 8
    Public Const iOptions As Short = 9

    Public mnuPROShowMinimumToothThicknessChecked As Boolean = False

    Public chkPinionSplineJoined_Checked As Boolean = False
    Public chkGearSplineJoined_Checked As Boolean = False

    Public lngEnglishDefault As New LanguageGTX
    ''' <summary>
    ''' Both indexes start at 0, which equals iSpur, matching objAssemblyGearTeq being pointed at
    ''' the spur assembly in CreateAssemblies.
    ''' </summary>
    Public tabGearTraxSelectedIndex As Short = 0
    Public tabGearTraxLastSelectedIndex As Short = 0

    Public chkTetherGraphicsForm As New CheckBoxKC
    Public chkConstrainInvoluteSketch As New CheckBoxKC

    Public PROMode As Boolean = False
    Public blnOpeningFile As Boolean = False

    ''' <summary>
    ''' CreateAssemblies fills this with positions and components for spur gears 1 and 2 only.
    ''' </summary>
    Public objSpurAssy As New AssemblyGTX

    ''' <summary>
    ''' Each position carries its own name. CreateAssemblies links it to a component by copying that
    ''' component's strName into strComponentName, and to a partner position by storing the
    ''' partner's strName in strMate.
    ''' </summary>
    Public objAPSpurGear1 As New AssyPosition("apSpurGear1")
    Public objAPSpurGear2 As New AssyPosition("apSpurGear2")
    Public objAPSpurGear3 As New AssyPosition("apSpurGear3")
    Public objAPSpurGear4 As New AssyPosition("apSpurGear4")

    Public objAPPlanetCarrier As New AssyPosition("apPlanetCarrier")

    ''' <summary>
    ''' CreateAssemblies gives all four spur gears a color but adds only gears 1 and 2 to
    ''' objSpurAssy and colGears.
    ''' </summary>
    Public objSpurGear1 As New Spur("SpurGear1")
    Public objSpurGear2 As New Spur("SpurGear2")
    Public objSpurGear3 As New Spur("SpurGear3")
    Public objSpurGear4 As New Spur("SpurGear4")

    Public objPlanetCarrier As New PlanetCarrier("Planet_Carrier")

    'This is to hold the active spur gear 
    'Default to Spur Gear 1
    Public objActiveSpur As Spur = objSpurGear1

    'Bevel
    Public objBevelAssy As New AssemblyGTX

    ''' <summary>
    ''' The bevel pair is wired like the spur pair: position 02 mates as a gear to position 01.
    ''' </summary>
    Public objAPBevel01 As New AssyPosition("apBevel01")
    Public objAPBevel02 As New AssyPosition("apBevel02")

    Public objBevel01 As New Bevel("Bevel01")
    Public objBevel02 As New Bevel("Bevel02")

    'Sprockets
    Public objSprocketAssy As New AssemblyGTX

    Public objAPSprocket01 As New AssyPosition("apSprocket01")

    Public objSprocket01 As New Sprocket("Sprocket01")

    'gear belts
    Public objGearBeltAssy As New AssemblyGTX

    Public objAPGearBelt01 As New AssyPosition("apGearBelt01")

    Public objGearBelt01 As New GearBelt("GearBelt01")


    'belt pulleys
    Public objPulleyAssy As New AssemblyGTX

    Public objAPPulley01 As New AssyPosition("apPulley01")

    Public objPulley01 As New BeltPulley("Pulley01")

    'Worms
    Public objWormAssy As New AssemblyGTX

    Public objAPWorm01 As New AssyPosition("apWorm01")

    Public objWorm01 As New WormGearSet("Worm01")

    Public objAPWormHelical As New AssyPosition("apWormHelical")

    ''' <summary>
    ''' This helical gear is a Spur instance named Helical01; CreateAssemblies does not add it or
    ''' its position to objWormAssy.
    ''' </summary>
    Public objWormHelical As New Spur("Helical01")

    'Splines
    Public objSplineAssy As New AssemblyGTX

    ''' <summary>
    ''' The internal spline position mates to the external one with MateType.Shaft rather than Gear.
    ''' </summary>
    Public objAPSplineEXT As New AssyPosition("apSplineEXT")
    Public objAPSplineINT As New AssyPosition("apSplineINT")

    Public objSplineEXT As New SplineExternal("SplineEXT")
    Public objSplineINT As New SplineInternal("SplineINT")

    'Cycloidals
    Public objCycloidalAssy As New AssemblyGTX

    Public objAPCycloidal As New AssyPosition("apCycloidal")

    Public objCycloidalSet As New CycloidalSet("Cycloidal01")

    'Elliptical
    Public objEllipticalAssy As New AssemblyGTX

    ''' <summary>
    ''' Both elliptical positions point at the single objEllipticalGear, so one component appears at
    ''' two positions meshing with itself.
    ''' </summary>
    Public objAPElliptical1 As New AssyPosition("apElliptical1")
    Public objAPElliptical2 As New AssyPosition("apElliptical2")

    Public objEllipticalGear As New Elliptical("Elliptical01")

    ''' <summary>
    ''' CreateAssemblies and SaveOptionsGTX reach frmGearTrax members through the type name, not
    ''' through this field.
    ''' </summary>
    Public objGearTeq As New frmGearTrax

    Public enmGoNoGo As CADCreatingGoNoGo = CADCreatingGoNoGo.NotCreatingGoNoGo

    ''' <summary>
    ''' One undo/redo pair of VB Collections per tab category, indexed from 1 as VB Collections are.
    ''' </summary>
    Public colUndoSpur As New Collection
    Public colRedoSpur As New Collection
    Public colUndoBevel As New Collection
    Public colRedoBevel As New Collection
    Public colUndoSprockets As New Collection
    Public colRedoSprockets As New Collection
    Public colUndoGearBelt As New Collection
    Public colRedoGearBelt As New Collection
    Public colUndoBeltPulleys As New Collection
    Public colRedoBeltPulleys As New Collection
    Public colUndoWGS As New Collection
    Public colRedoWGS As New Collection
    Public colUndoSplines As New Collection
    Public colRedoSplines As New Collection
    Public colUndoCycloidal As New Collection
    Public colRedoCycloidal As New Collection
    Public colUndoElliptical As New Collection
    Public colRedoElliptical As New Collection
    Public colUndoOptions As New Collection
    Public colRedoOptions As New Collection

    ''' <summary>
    ''' Returns at once while frmGearTrax.m_blnLoadingOptions is set, so no save can run in the
    ''' middle of an options load.
    ''' </summary>
    Public Sub SaveOptionsGTX()
		If frmGearTrax.m_blnLoadingOptions = True Then
			Exit Sub
		End If

        ' FileMode.Create replaces any existing options file completely or creates a new one.
        Dim strFile As String = Path_Options() & "\" & Form1.OptionsFileName()
        ' Uses a SOAP formatter with no surrogate selector and a File streaming context, so
        ' objOptions and everything it references must be marked serializable. Any failure, from
        ' opening the file or from serializing, is only shown in a message box and never reaches
        ' the caller.
        Dim sf As SoapFormatter = New SoapFormatter(Nothing, New StreamingContext(StreamingContextStates.File))
        Try
            Using fs As New FileStream(strFile, FileMode.Create)
                sf.Serialize(fs, objOptions)
                fs.Close()
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message, "GearTrax")
        End Try

    End Sub

    ''' <summary>
    ''' Each gear kind is handled in the same order of steps: name the position, set its mate type,
    ''' add positions then components to the assembly, set color and sizes, and add the component to
    ''' colGears. Annotations are replaced at the end, after every component exists.
    ''' </summary>
    Public Sub CreateAssemblies()

		'spur gear 1
		objAPSpurGear1.strComponentName = objSpurGear1.strName
		' The first position of each assembly gets MateType.None and anchors the rest; partners
		' reference it through strMate.
		objAPSpurGear1.Mate_Type = MateType.None
		objAPSpurGear2.strComponentName = objSpurGear2.strName
		objAPSpurGear2.Mate_Type = MateType.Gear
		' With 18 and 28 teeth the default pair has a ratio of 28/18, about 1.56.
		objSpurGear2.intNumberOfTeeth = 28
		objSpurGear1.intNumberOfTeeth = 18
		objAPSpurGear2.strMate = objAPSpurGear1.strName

		'add to assembly
		objSpurAssy.colAssyPositions.Add(objAPSpurGear1)
		objSpurAssy.colAssyPositions.Add(objAPSpurGear2)

		objSpurAssy.colAssyComponents.Add(objSpurGear1)
		objSpurAssy.colAssyComponents.Add(objSpurGear2)

		objSpurGear1.Part_Color = Color.DarkBlue
		objSpurGear2.Part_Color = Color.DarkRed
		objSpurGear3.Part_Color = Color.DarkCyan
		objSpurGear4.Part_Color = Color.DarkViolet

		' Only gear 2's helix hand is set here; gear 1 keeps whatever its constructor gave it.
		objSpurGear2.Helix_Direction = HelixDirection.Left_Hand

		' Only gear 1's Units is tested, and the result applies to both gears. With Units 0 only
		' the bore is set, to 0.5. Otherwise module 2, face width 20 and bore 10 are set on both.
		If objSpurGear1.Units = 0 Then
			objSpurGear1.dblBore(objSpurGear1) = 0.5
			objSpurGear2.dblBore(objSpurGear2) = 0.5
		Else
			objSpurGear1.dblModule = 2
			objSpurGear2.dblModule = 2
			objSpurGear1.dblFaceWidth = 20
			objSpurGear2.dblFaceWidth = 20
			objSpurGear1.dblBore(objSpurGear1) = 10
			objSpurGear2.dblBore(objSpurGear2) = 10
		End If


		objSpurAssy.strFullAssyName = "SpurAssembly01"

		colGears.Add(objSpurGear1)
		colGears.Add(objSpurGear2)

		' Makes the spur assembly the active one after setup.
		objAssemblyGearTeq = objSpurAssy

		'Sprocket
		objAPSprocket01.strComponentName = objSprocket01.strName
		objAPSprocket01.Mate_Type = MateType.None

		'add to assembly
		objSprocketAssy.colAssyPositions.Add(objAPSprocket01)

		objSprocketAssy.colAssyComponents.Add(objSprocket01)

		objSprocket01.Part_Color = Color.DarkBlue

		' Same Units split as the spurs: bore 0.5 when Units is 0, otherwise 10. The gear belt,
		' pulley and worm below follow the same split.
		If objSprocket01.Units = 0 Then
			objSprocket01.dblBore(objSprocket01) = 0.5
		Else
			objSprocket01.dblBore(objSprocket01) = 10
		End If


		objSprocketAssy.strFullAssyName = "Sprocket01"

		colGears.Add(objSprocket01)

		'Gear Belt
		objAPGearBelt01.strComponentName = objGearBelt01.strName
		objAPGearBelt01.Mate_Type = MateType.None

		'add to assembly
		objGearBeltAssy.colAssyPositions.Add(objAPGearBelt01)

		objGearBeltAssy.colAssyComponents.Add(objGearBelt01)

		objGearBelt01.Part_Color = Color.DarkBlue

		If objGearBelt01.Units = 0 Then
			objGearBelt01.dblBore(objGearBelt01) = 0.5
		Else
			objGearBelt01.dblBore(objGearBelt01) = 10
		End If


		objGearBeltAssy.strFullAssyName = "GearBelt01"

		colGears.Add(objGearBelt01)


		'Belt Pulley
		objAPPulley01.strComponentName = objPulley01.strName
		objAPPulley01.Mate_Type = MateType.None

		'add to assembly
		objPulleyAssy.colAssyPositions.Add(objAPPulley01)

		objPulleyAssy.colAssyComponents.Add(objPulley01)

		objPulley01.Part_Color = Color.DarkBlue

		If objPulley01.Units = 0 Then
			objPulley01.dblBore(objPulley01) = 0.5
		Else
			objPulley01.dblBore(objPulley01) = 10
		End If


		objPulleyAssy.strFullAssyName = "Pulley01"

		colGears.Add(objPulley01)

		'Worm
		objAPWorm01.strComponentName = objWorm01.strName
		objAPWorm01.Mate_Type = MateType.None

		'add to assembly
		objWormAssy.colAssyPositions.Add(objAPWorm01)

		objWormAssy.colAssyComponents.Add(objWorm01)

		' Sixty wheel teeth driven by a two-start worm give a default reduction of 60/2 = 30 to 1.
		objWorm01.intNumberOfTeeth = 60
		objWorm01.intThreads = 2
		objWorm01.Wheel_Cut_Method = WormGearSet.CutMethod.Loft
		objWorm01.dblAdvancedTweek = 1.4

		objWorm01.Part_Color = Color.DarkBlue

		If objWorm01.Units = 0 Then
			objWorm01.dblBore(objWorm01) = 0.5
		Else
			objWorm01.dblBore(objWorm01) = 10
		End If


		objWormAssy.strFullAssyName = "WormGearAssembly01"

		colGears.Add(objWorm01)

		'Bevels
		'bevel gear 1
		objAPBevel01.strComponentName = objBevel01.strName
		objAPBevel01.Mate_Type = MateType.None
		'bevel gear 2
		objAPBevel02.strComponentName = objBevel02.strName
		objAPBevel02.Mate_Type = MateType.Gear
		objAPBevel02.strMate = objAPBevel01.strName

		'add to assembly
		objBevelAssy.colAssyPositions.Add(objAPBevel01)
		objBevelAssy.colAssyPositions.Add(objAPBevel02)

		objBevelAssy.colAssyComponents.Add(objBevel01)
		objBevelAssy.colAssyComponents.Add(objBevel02)

		objBevel01.Part_Color = Color.DarkBlue
		objBevel02.Part_Color = Color.DarkRed

		' Bevel01's Units decides the bore for both bevel gears.
		If objBevel01.Units = 0 Then
			objBevel01.dblBore(objBevel01) = 0.5
			objBevel02.dblBore(objBevel02) = 0.5
		Else
			objBevel01.dblBore(objBevel01) = 10
			objBevel02.dblBore(objBevel02) = 10
		End If
		' The web is scaled by Bevel02's Inch property instead of being picked by the Units branch
		' above.
		objBevel02.dblWeb = 0.25 * objBevel02.Inch

		objBevelAssy.strFullAssyName = "BevelAssembly01"


		' The mating bevels are given opposite spiral hands.
		objBevel01.Spiral_Direction = Bevel.SpiralDirection.Right_Hand
		objBevel02.Spiral_Direction = Bevel.SpiralDirection.Left_hand

		colGears.Add(objBevel01)
		colGears.Add(objBevel02)

		'Splines
		objAPSplineEXT.strComponentName = objSplineEXT.strName
		objAPSplineEXT.Mate_Type = MateType.None
		objAPSplineINT.strComponentName = objSplineINT.strName
		objAPSplineINT.Mate_Type = MateType.Shaft
		objAPSplineINT.strMate = objAPSplineEXT.strName

		'add to assembly
		objSplineAssy.colAssyPositions.Add(objAPSplineEXT)
		objSplineAssy.colAssyPositions.Add(objAPSplineINT)

		objSplineAssy.colAssyComponents.Add(objSplineEXT)
		objSplineAssy.colAssyComponents.Add(objSplineINT)

		objSplineEXT.Part_Color = Color.DarkBlue
		objSplineINT.Part_Color = Color.DarkRed

		' Spline sizes are scaled by each part's Inch property rather than by a Units branch. The
		' external spline gets 3 units of face, the internal gets 1 unit of face and a 1.5 unit
		' blank.
		objSplineEXT.dblFaceWidth = 3 * objSplineEXT.Inch
		objSplineINT.dblFaceWidth = 1 * objSplineINT.Inch

		objSplineINT.dblBlankDiameter = 1.5 * objSplineINT.Inch


		objSplineAssy.strFullAssyName = "SplineAssembly01"

		colGears.Add(objSplineEXT)
		colGears.Add(objSplineINT)
		'End Splines


		'Cycloidal
		objAPCycloidal.strComponentName = objCycloidalSet.strName
		objAPCycloidal.Mate_Type = MateType.None

		'add to assembly
		objCycloidalAssy.colAssyPositions.Add(objAPCycloidal)

		objCycloidalAssy.colAssyComponents.Add(objCycloidalSet)

		objCycloidalAssy.strFullAssyName = "Cycloidal01"

		colGears.Add(objCycloidalSet)

		' Sets the cycloidal profile to 40 points per lobe.
		objCycloidalSet.intPointsPerLobes = 40

		objCycloidalSet.Part_Color = Color.DarkBlue

		'Elliptical
		objAPElliptical1.strComponentName = objEllipticalGear.strName
		objAPElliptical1.Mate_Type = MateType.None

		'add to assembly
		objEllipticalAssy.colAssyPositions.Add(objAPElliptical1)

		' The second position reuses the same component name and mates to the first as a gear, yet
		' only one component is added below.
		objAPElliptical2.strComponentName = objEllipticalGear.strName
		objAPElliptical2.Mate_Type = MateType.Gear
		objAPElliptical2.strMate = objAPElliptical1.strName

		'add to assembly
		objEllipticalAssy.colAssyPositions.Add(objAPElliptical2)

		objEllipticalGear.Part_Color = Color.DarkBlue

		objEllipticalAssy.colAssyComponents.Add(objEllipticalGear)

		objEllipticalAssy.strFullAssyName = "Elliptical01"

		colGears.Add(objEllipticalGear)


		' Each kind asks GetDefaultAnnotation, passing its current annotation, and replaces that
		' annotation only when something is returned. For spurs, the one returned object is
		' assigned to both gears.
		Dim o1 As AnnotationSpur
		o1 = frmGearTrax.GetDefaultAnnotation(objSpurGear2.Annotation)
		If Not o1 Is Nothing Then
			objSpurGear2.Annotation = o1
			objSpurGear1.Annotation = o1
		End If
		Dim o2 As AnnotationBevel
		o2 = frmGearTrax.GetDefaultAnnotation(objBevel01.Annotation)
		' Without a saved default the pair still shares one: the grid shows Bevel02's, Insert writes Bevel01's.
		If o2 Is Nothing Then o2 = objBevel01.Annotation
		If Not o2 Is Nothing Then
			objBevel01.Annotation = o2
			objBevel02.Annotation = o2
		End If
		' The remaining kinds each have a single component; when no default comes back, it keeps
		' its own annotation.
		Dim o3 As AnnotationSprocket
		o3 = frmGearTrax.GetDefaultAnnotation(objSprocket01.Annotation)
		If Not o3 Is Nothing Then
			objSprocket01.Annotation = o3
		End If
		Dim o4 As AnnotationGearBelt
		o4 = frmGearTrax.GetDefaultAnnotation(objGearBelt01.Annotation)
		If Not o4 Is Nothing Then
			objGearBelt01.Annotation = o4
		End If
		Dim o5 As AnnotationBeltPulley
		o5 = frmGearTrax.GetDefaultAnnotation(objPulley01.Annotation)
		If Not o5 Is Nothing Then
			objPulley01.Annotation = o5
		End If
		Dim o6 As AnnotationWorm
		o6 = frmGearTrax.GetDefaultAnnotation(objWorm01.Annotation)
		If Not o6 Is Nothing Then
			objWorm01.Annotation = o6
		End If
		Dim o7 As AnnotationSplineExternal
		o7 = frmGearTrax.GetDefaultAnnotation(objSplineEXT.Annotation)
		If Not o7 Is Nothing Then
			objSplineEXT.Annotation = o7
		End If
		Dim o8 As AnnotationSplineInternal
		o8 = frmGearTrax.GetDefaultAnnotation(objSplineINT.Annotation)
		If Not o8 Is Nothing Then
			objSplineINT.Annotation = o8
		End If
		Dim o10 As AnnotationElliptical
		o10 = frmGearTrax.GetDefaultAnnotation(objEllipticalGear.Annotation)
		If Not o10 Is Nothing Then
			objEllipticalGear.Annotation = o10
		End If
		' The cycloidal set follows the same rule as the kinds above.
		Dim o11 As AnnotationCycloidal
		o11 = frmGearTrax.GetDefaultAnnotation(objCycloidalSet.Annotation)
		If Not o11 Is Nothing Then
			objCycloidalSet.Annotation = o11
		End If
	End Sub

End Module
