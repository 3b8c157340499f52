' Builds SOLIDWORKS part files and an assembly from the gear layout held in objAssemblyGearTeq and
' colGears, and also creates single components or bare tooth-cut sketches on demand. CreateAll is
' the main path. It resolves an output folder and builds one part file set per distinct component
' name through CreatePartInCad. It then opens those files, prepares a carrier plate with
' ModifyCarrierPlate, starts and saves an assembly, places every assembly position, adds mates
' chosen by planet gear type or by mate type, and rebuilds and saves again. CreateActiveComponent
' and CreateToothOnly cover the single-component cases behind the same registration check. Shared
' state runs through frmGearTrax.blnCreatingModel, which is raised while parts are built, and
' through m_strCadFileLocation, which CreateAll swaps around the carrier-plate call.
Imports GearTrax.Default1
Imports GearTrax.CadRoutines
Imports GearTrax.DefaultGTX
Imports GearTrax.Formulas
Imports SldWorks
Imports SwConst

''' <summary>
''' The Public fields here can be set from anywhere in the program. The methods below read them and
''' the global assembly objects directly rather than receiving them as arguments.
''' </summary>
Module CreateModelsGTX

    Public blnCreateModelsAndAssembly As Boolean
    Public blnCreateActiveModel As Boolean
    ''' <summary>
    ''' When True, CreateAll scans colGears for "~$" lock files before building anything and stops
    ''' if any part is open. When False, that scan is skipped.
    ''' </summary>
    Public blnCreateAll As Boolean
    ''' <summary>
    ''' CreateAll sets this to 0 at its start. No other method here reads or writes it.
    ''' </summary>
    Private myBevelAngleSE As Double 'Used to store the first bevel angle.
    Public blnCreateAllModels As Boolean = False
    ''' <summary>
    ''' Output folder for ModifyCarrierPlate. When it is non-empty it takes precedence over the
    ''' gear's own strPath. CreateAll replaces it with its own folder for the duration of that call
    ''' and then puts the saved value back. A trailing backslash is added when missing, so "C:\TEMP"
    ''' and "C:\TEMP\" give the same path.
    ''' </summary>
    Public m_strCadFileLocation As String = "C:\TEMP"

    ''' <summary>
    ''' Copies the carrier-plate template for the current planet count into the output folder when
    ''' no plate of that name exists there yet. It then opens the plate, drives its sketch and
    ''' extrude parameters from the planet layout, saves it in place and returns the open model
    ''' document. It returns Nothing when the plate's "~$" lock file exists, when the template is
    ''' missing or when the CAD program cannot open the file, and CreateAll stops on that Nothing.
    ''' strSimpleName comes back holding the plate's base name, which CreateAll reuses for the file
    ''' path and mate names.
    ''' </summary>
    Public Function ModifyCarrierPlate(ByVal objCad As Object, ByVal objCadAssy As Object, ByVal myPath As String, ByVal objC As Spur, ByVal objPC As PlanetCarrier, _
          ByVal myAP As AssyPosition, ByVal mUnits As Double, ByRef strSimpleName As String) As Object
        Dim i As Long
        Dim k As Long
        Dim swModel As ModelDoc
        Dim swSwApp As SldWorks.SldWorks
        Dim z As Short

        swModel = Nothing
        ' The CAD argument is cast to the SOLIDWORKS application type, so any other object throws
        ' an InvalidCastException here before any file is touched.
        swSwApp = CType(objCad, SldWorks.SldWorks)

        ' z is the options argument for OpenDoc6 on the older-revision branch. It is then reused
        ' as the planet loop counter once the document is open.
        z = 1

        Dim intPlanets As Integer
        Dim strCarrierTemplateFilename As String
        Dim myPC As String
        Dim myPC2 As String
        Dim y As Short
        Dim dblCenterDistance As Double

        ' Planet count and center distance come from the global assembly, not from objPC. Planet
        ' 1's actual center distance becomes the plate's planet radius.
        intPlanets = objAssemblyGearTeq.intPlanets
        strCarrierTemplateFilename = ""
        y = 0
        dblCenterDistance = objAssemblyGearTeq.apPlanet_1.dblCenterDistanceActual

        ' Planet counts above 10 are capped at 10. Lower counts, including zero, pass unchanged
        ' into the template name below.
        If intPlanets > 10 Then intPlanets = 10

        ' With no fixed folder set, the gear's own strPath is used instead. Either way the path
        ' ends in exactly one backslash: "D:\Gears" becomes "D:\Gears\" and "D:\Gears\" stays as
        ' it is.
        If m_strCadFileLocation = "" Then
            If Microsoft.VisualBasic.Right(objC.strPath, 1) <> "\" Then
                myPath = objC.strPath & "\"
            Else
                myPath = objC.strPath
            End If
            If objAssemblyGearTeq.strAssyPath <> "" Then
            End If

        Else
            If Microsoft.VisualBasic.Right(m_strCadFileLocation, 1) <> "\" Then
                myPath = m_strCadFileLocation & "\"
            Else
                myPath = m_strCadFileLocation
            End If
            If m_strCadFileLocation <> "" Then
            End If
        End If

        ' The template name is "CarrierPlate0" plus the planet count. Four planets give
        ' CarrierPlate04.SLDPRT and the capped 10 gives CarrierPlate010.SLDPRT, all under
        ' Documents\SolidWorks files in the application's startup folder.
        strCarrierTemplateFilename = Application.StartupPath & "\Documents\SolidWorks files\CarrierPlate0" & intPlanets.ToString & ".SLDPRT"

        myPC = ""
        myPC2 = ""
        y = 0

        ' The plate takes its name from the carrier component. The same name prefixed with "~$" is
        ' the lock file whose presence the message below treats as the plate being open in
        ' SOLIDWORKS or left behind.
        strSimpleName = objPC.strNameFromFullPathName
        myPC = myPath & strSimpleName & ".SLDPRT"
        myPC2 = myPath & "~$" & strSimpleName & ".SLDPRT"
        ' This check runs before the copy, so a locked plate leaves the folder untouched and the
        ' caller gets Nothing.
        If System.IO.File.Exists(myPC2) = True Then
            MessageBox.Show("The carrier plate is current being used by SOLIDWORKS or the '~$' file has not been removed. " & myPC2, _
                "GearTrax", MessageBoxButtons.OK)
            Return Nothing
        End If

        ' File.Copy is called without overwrite, so the existence test keeps it from throwing. An
        ' existing plate of the same name is reused, and only its parameters are rewritten below.
        If System.IO.File.Exists(strCarrierTemplateFilename) = True Then
            If System.IO.File.Exists(myPC) = False Then
                System.IO.File.Copy(strCarrierTemplateFilename, myPC)
            End If
        Else
            MessageBox.Show("GearTrax could not locate the carrier plate template file. " & strCarrierTemplateFilename, _
                "GearTrax", MessageBoxButtons.OK)
            Return Nothing
        End If

        ' Pause(500) runs between the copy and the open request.
        Pause(500)

        ' Revisions above 15 open the plate through a DocumentSpecification set to a silent,
        ' editable part. Older revisions use OpenDoc6, whose error and warning codes land in i and
        ' k and are not inspected afterward.
        If swRevisionNumber(objCad) > 15 Then
            Dim swopendoc2017 As DocumentSpecification

            swopendoc2017 = swSwApp.GetOpenDocSpec(myPC)
            Dim mPath As String
            mPath = swopendoc2017.FileName
            swopendoc2017.DocumentType = swDocumentTypes_e.swDocPART
            swopendoc2017.ViewOnly = False
            swopendoc2017.Silent = True

            swModel = swSwApp.OpenDoc7(swopendoc2017)

        Else
            swModel = swSwApp.OpenDoc6(myPC, swDocumentTypes_e.swDocPART, z, "", i, k)
        End If
        ' A failed open skips all parameter edits, and the method returns Nothing.
        If swModel Is Nothing Then
        Else
            ' Lengths are divided by the carrier's Inch factor and multiplied by mUnits before
            ' going into SystemValue. With a center distance of 2, Inch of 1 and the 0.0254 that
            ' CreateAll passes, PlanetRadius becomes 0.0508. The blank diameter and extrude depth
            ' use the same conversion.
            swModel.Parameter("PlanetRadius@Sketch1").SystemValue = _
                    (dblCenterDistance / objPC.Inch) * mUnits
            swModel.Parameter("BlankDiameter@Sketch1").SystemValue = _
                    (objPC.dblCarrierOD / objPC.Inch) * mUnits
            swModel.Parameter("D1@Extrude1").SystemValue = _
                    (objPC.dblCarrierThickness / objPC.Inch) * mUnits

            Dim tmpPosition As Double
            tmpPosition = 0
            ' AngleN receives the gap between planet N-1 and planet N, converted from degrees to
            ' radians; dblPlanetPosition is indexed from 0. Four planets at 0, 90, 180 and 270
            ' give Angle1, Angle2 and Angle3 each 90 degrees, about 1.5708. With a single planet
            ' the loop does not run and no angle is set.
            For z = 1 To intPlanets - 1
                tmpPosition = objAssemblyGearTeq.dblPlanetPosition(z) - _
                          objAssemblyGearTeq.dblPlanetPosition(z - 1)
                ' Note assembly mate positions numbers start with 1, so, the position of
                ' planet 1-2 is at objAssemblyGearTeq.dblPlanetPosition(1)
                swModel.Parameter("Angle" & z.ToString & "@Sketch1").SystemValue = _
                        tmpPosition * (2 * Math.PI / 360)
            Next

            If Not swModel Is Nothing Then
                ' SaveSilent writes the plate back to the same path without dialogs, so the file
                ' holds the new values when CreateAll inserts it.
                swModel.SaveSilent()
            End If

        End If

        ' Returns the still-open model document, or Nothing from the failed-open path.
        Return swModel
    End Function

    ''' <summary>
    ''' Draws the tooth cut entities for the component at objAP into the active sketch of the CAD
    ''' part, then reports the result code. If registration fails, it turns the CAD functions off
    ''' and stops.
    ''' </summary>
    Public Sub CreateToothOnly(ByVal objAP As AssyPosition)

        Dim myComp As Object
        Dim i As Short

        ' Without registration the main form's functions are disabled and nothing is drawn.
        If Not frmRegistration.OK_to_Run Then
            frmGearTrax.EnableGearTrax(False)
            Exit Sub
        Else

        End If

        Dim myRetCode As Short

        myComp = objAP.objComponent
        ' Only spur gears get the shrinkage prompt and the crowning handling. Every other
        ' component type gets one plain call with sketch index 0.
        If TypeOf myComp Is Spur Then
            Dim objSpur As Spur
            objSpur = CType(myComp, Spur)
            ' A positive shrinkage rate lets the user choose between a cut built from scaled
            ' values and the unscaled cut.
            If objSpur.sngShrinkageRate > 0 Then
                If MessageBox.Show("The shrinkage rate is greater than 0." & vbCrLf & _
                                   "Should the tooth cut be created with consideration of the shrinkage rate?", _
                                   "GearTrax", MessageBoxButtons.YesNo) = DialogResult.Yes Then
                    MessageBox.Show("GearTrax does not adjust the major diameter of the CAD model.  You will need to be adjusted manually.", _
                                    "GearTrax", MessageBoxButtons.OK)
                    Dim mypdiam As Double
                    Dim mypa As Double
                    Dim mymdiam As Double
                    Dim myGT As Spur.Standards
                    ' Name, pitch, pressure angle, major diameter and standard are stored first,
                    ' so the spur's values can be put back after the scaled call.
                    Dim stem As String = objSpur.strName
                    mypdiam = objSpur.dblDiametralPitch
                    mypa = objSpur.dblPressureAngle
                    mymdiam = objSpur.dblMajorDiameter
                    myGT = objSpur.Gear_Standard

                    ' The name gains the rate with four decimals, so "Pinion" with a rate of 0.02
                    ' becomes "Pinion-0.0200". The assembly position carries the same name for the
                    ' duration of the call.
                    objSpur.strName = objSpur.strName & "-" & Format(objSpur.sngShrinkageRate, "0.0000")
                    objAP.strComponentName = objSpur.strName

                    ' The standard is set to Free_Form while the scaled values are in place and is
                    ' restored afterward.
                    objSpur.Gear_Standard = Spur.Standards.Free_Form
                    ' The new pressure angle is arccos(cos(angle) × (1 + rate)) in degrees. For 20
                    ' degrees and a rate of 0.01: cos 20° is 0.9397, times 1.01 is 0.9491, and its
                    ' arccos is about 18.4 degrees.
                    objSpur.dblPressureAngle = ArcCos(Math.Cos(objSpur.dblPressureAngle * (Math.PI / 180)) * (1 + objSpur.sngShrinkageRate)) / (Math.PI / 180)
                    ' Pitch shrinks by the rate while major diameter and addendum grow. A
                    ' diametral pitch of 10 with rate 0.01 becomes 9.9, a major diameter of 2.2
                    ' becomes 2.222, and the addendum gains 2.2 × 0.01 = 0.022.
                    objSpur.dblDiametralPitch = mypdiam * (1 - objSpur.sngShrinkageRate)
                    objSpur.dblMajorDiameter = mymdiam * (1 + objSpur.sngShrinkageRate)
                    objSpur.dblAddendum = objSpur.dblAddendum + mymdiam * objSpur.sngShrinkageRate
                    ' CreateToothEntitiesOnly gets sketch index 0, an empty string and the flags
                    ' False and True, the same arguments as the unscaled path.
                    myRetCode = CreateToothEntitiesOnly(objAP, 0, "", False, True)

                    ' After the call returns, the standard, pitch, pressure angle and name are
                    ' written back to the spur and to the assembly position.
                    objSpur.Gear_Standard = myGT
                    objSpur.dblDiametralPitch = mypdiam
                    objSpur.dblPressureAngle = mypa
                    objSpur.strName = stem
                    objAP.strComponentName = objSpur.strName
                Else
                    myRetCode = CreateToothEntitiesOnly(objAP, 0, "", False, True)
                End If
            Else
                ' Without shrinkage, an uncrowned spur gets one call at sketch index 0. A crowned
                ' spur gets one call per sketch index from 1 to intNumOfSketches with the third
                ' argument True, and myRetCode keeps only the last call's code. With
                ' intNumOfSketches at 0 no call is made, the code stays 0 and success is reported.
                If objSpur.Crowning_Type = Spur.Crowning.None Then
                    myRetCode = CreateToothEntitiesOnly(objAP, 0, "", False, True)
                Else
                    For i = 1 To objSpur.intNumOfSketches
                        myRetCode = CreateToothEntitiesOnly(objAP, i, "", True, True)
                    Next
                End If
            End If
        Else
            myRetCode = CreateToothEntitiesOnly(objAP, 0, "", False, True)
        End If

        ' Each return code maps to its own message. Code 91 shows nothing, and any unlisted code
        ' reports an unknown error.
        Select Case myRetCode

            Case 0
                MessageBox.Show("The tooth cut entities were created.", "GearTrax", MessageBoxButtons.OK)

            Case 1
                MessageBox.Show("The CAD document must have an active sketch to create the tooth cut entities.", "GearTrax", MessageBoxButtons.OK)

            Case 2
                MessageBox.Show("The active CAD document is not a part document.", "GearTrax", MessageBoxButtons.OK)

            Case 3
                MessageBox.Show("The active GearTrax component is not a spur gear.", "GearTrax", MessageBoxButtons.OK)

            Case 4
                MessageBox.Show("The CAD document has a configuration with the GearTeq component name.  Delete the configuration or rename the component.", "GearTrax", MessageBoxButtons.OK)

            Case 5
                MessageBox.Show("The CAD program is not running.", "GearTrax", MessageBoxButtons.OK)

            Case 91
            Case Else
                MessageBox.Show("An unknown error occured creating the tooth sketch.", "GearTrax", MessageBoxButtons.OK)

        End Select
    End Sub

    ''' <summary>
    ''' Builds the part file or files for one component by passing CreatePartInCad a selector code
    ''' chosen from the component's type, with frmGearTrax.blnCreatingModel raised for the duration.
    ''' At the first failed part it clears the flag and returns False; otherwise it returns True.
    ''' strName reaches CreatePartInCad only for plain components, while multi-part sets pass an
    ''' empty name.
    ''' </summary>
    Public Function CreateActiveComponent(ByVal objC As Object, ByVal myAP As AssyPosition, ByVal strName As String) As Boolean

        If Not frmRegistration.OK_to_Run Then
            frmGearTrax.EnableGearTrax(False)
            Return False
        Else
        End If

        frmGearTrax.blnCreatingModel = True
        ' A worm set builds the wheel with code 1 when its mode is Both_models_only,
        ' Both_models_and_assembly or Wheel_only. It builds the worm with code 2 when the mode is
        ' one of the two "both" values or Worm_only, so a "both" mode builds the wheel first.
        If TypeOf (objC) Is WormGearSet Then
            Dim ox As WormGearSet = CType(objC, WormGearSet)
            If ox.Create_Worm_and_or_Wheel = WormGearSet.CreateWormWheel.Both_models_only Or _
                    ox.Create_Worm_and_or_Wheel = WormGearSet.CreateWormWheel.Both_models_and_assembly Or _
                    ox.Create_Worm_and_or_Wheel = WormGearSet.CreateWormWheel.Wheel_only Then
                ' Cavity-cut wheels go through CreateAdvanceWormGearRev1 into the startup folder
                ' instead of CreatePartInCad, and no result from that call is checked.
                If ox.Wheel_Cut_Method = WormGearSet.CutMethod.Cavity Then

                    ' The lock-file warning has only an OK button, so creation continues once the
                    ' user dismisses it, whether or not the file was closed.
                    If System.IO.File.Exists(Application.StartupPath & "\~$WormWheel" & strPartExtension) = True Then
                        MessageBox.Show("The WormWheel part file is open in SOLIDWORKS.  Please close then click OK.", _
                                           "GearTrax", MessageBoxButtons.OK)
                    End If

                    CreateAdvanceWormGearRev1(objC, myAP, "", Application.StartupPath)
                Else
                    If CreatePartInCad(objC, myAP, "", 1) = False Then
                        frmGearTrax.blnCreatingModel = False
                        Return False
                    End If
                End If
            End If

            If ox.Create_Worm_and_or_Wheel = WormGearSet.CreateWormWheel.Both_models_and_assembly Or _
               ox.Create_Worm_and_or_Wheel = WormGearSet.CreateWormWheel.Both_models_only Or _
               ox.Create_Worm_and_or_Wheel = WormGearSet.CreateWormWheel.Worm_only Then
                If CreatePartInCad(objC, myAP, "", 2) = False Then
                    frmGearTrax.blnCreatingModel = False
                    Return False
                End If
            End If
        ElseIf TypeOf (objC) Is ACMEScrewThreadSet Then

            ' ACME sets build the nut with code 10 and then the screw with code 11. A failed nut
            ' stops the method before the screw is tried.
            If CreatePartInCad(objC, myAP, "", 10) = False Then
                MessageBox.Show(objC.strName & " was not created or saved in CAD.", "GearTrax", MessageBoxButtons.OK)
                frmGearTrax.blnCreatingModel = False
                Return False
            End If
            If CreatePartInCad(objC, myAP, "", 11) = False Then
                MessageBox.Show(objC.strName & " was not created or saved in CAD.", "GearTrax", MessageBoxButtons.OK)
                frmGearTrax.blnCreatingModel = False
                Return False
            End If
        ElseIf TypeOf (objC) Is CycloidalSet Then
            ' Each cycloidal creation mode picks its codes: Both_models_only builds 12 then 13,
            ' Lobe_Model builds 12, Pin_Model 13, Lobe_Model_Internal 14 and Lobe_Model_External
            ' 15. A mode matching none of these builds nothing, and the method still returns True.
            Dim objCyc As CycloidalSet
            objCyc = CType(objC, CycloidalSet)
            If objCyc.Create_Lobes_and_or_Pins = CycloidalCreation.Both_models_only Then
                If CreatePartInCad(objC, myAP, "", 12) = False Then
                    MessageBox.Show(objC.strName & " was not created or saved in CAD.", "GearTrax", MessageBoxButtons.OK)
                    frmGearTrax.blnCreatingModel = False
                    Return False
                End If
                If CreatePartInCad(objC, myAP, "", 13) = False Then
                    MessageBox.Show(objC.strName & " was not created or saved in CAD.", "GearTrax", MessageBoxButtons.OK)
                    frmGearTrax.blnCreatingModel = False
                    Return False
                End If
            End If
            If objCyc.Create_Lobes_and_or_Pins = CycloidalCreation.Lobe_Model Then
                If CreatePartInCad(objC, myAP, "", 12) = False Then
                    MessageBox.Show(objC.strName & " was not created or saved in CAD.", "GearTrax", MessageBoxButtons.OK)
                    frmGearTrax.blnCreatingModel = False
                    Return False
                End If
            End If
            If objCyc.Create_Lobes_and_or_Pins = CycloidalCreation.Pin_Model Then
                If CreatePartInCad(objC, myAP, "", 13) = False Then
                    MessageBox.Show(objC.strName & " was not created or saved in CAD.", "GearTrax", MessageBoxButtons.OK)
                    frmGearTrax.blnCreatingModel = False
                    Return False
                End If
            End If
            If objCyc.Create_Lobes_and_or_Pins = CycloidalCreation.Lobe_Model_Internal Then
                If CreatePartInCad(objC, myAP, "", 14) = False Then
                    MessageBox.Show(objC.strName & " was not created or saved in CAD.", "GearTrax", MessageBoxButtons.OK)
                    frmGearTrax.blnCreatingModel = False
                    Return False
                End If
            End If
            If objCyc.Create_Lobes_and_or_Pins = CycloidalCreation.Lobe_Model_External Then
                If CreatePartInCad(objC, myAP, "", 15) = False Then
                    MessageBox.Show(objC.strName & " was not created or saved in CAD.", "GearTrax", MessageBoxButtons.OK)
                    frmGearTrax.blnCreatingModel = False
                    Return False
                End If
            End If
        Else
            ' Every other component type goes through code 0 with the caller's name.
            Dim rc As Boolean
            rc = CreatePartInCad(objC, myAP, strName, 0)
            If rc = False Then
                frmGearTrax.blnCreatingModel = False
                Return False
            End If
        End If

        ' Reached when no CreatePartInCad call returned False.
        frmGearTrax.blnCreatingModel = False
        Return True
    End Function

    ''' <summary>
    ''' Builds every part of the current assembly into strPath, then a SOLIDWORKS assembly named
    ''' strAssyName with all components placed and mated. Control runs through a registration check,
    ''' folder resolution, an optional lock-file scan and part creation, with one file set per
    ''' distinct component name. It continues with opening those files, carrier-plate preparation,
    ''' assembly creation and a first save, component placement, mating by planet gear type and by
    ''' mate type, and a rebuild and final save. A failed part, a missing plate or a failed assembly
    ''' start ends the run, and parts already written stay on disk.
    ''' </summary>
    Public Sub CreateAll(ByVal strPath As String, ByVal strAssyName As String)

        Dim myFile As String
        Dim i As Integer
        Dim objC As Object
        Dim retcode As Boolean

        myFile = ""
        myBevelAngleSE = 0

        ' Without registration the main form's functions are disabled before any folder or file is
        ' touched.
        If Not frmRegistration.OK_to_Run Then
            frmGearTrax.EnableGearTrax(False)
            Exit Sub
        Else

        End If

        ' Make sure the folder exist.
        If strPath = "" Then
            ' An empty path, or one that DetermineIfDirectoryExists rejects, falls back to the
            ' user's Documents folder, so a bad folder does not stop the run here.
            strPath = System.Environment.GetFolderPath(System.Environment.SpecialFolder.MyDocuments)
        Else
            If DetermineIfDirectoryExists(strPath) = False Then
                strPath = System.Environment.GetFolderPath(System.Environment.SpecialFolder.MyDocuments)
            End If
        End If
        ' Make sure the path has a "\" at the end
        Dim mypath As String
        ' mypath is strPath with one trailing backslash. Every file name below is mypath plus a
        ' component name, an optional suffix and strPartExtension, for example "C:\Out\" & "Gear1"
        ' & "_worm" & strPartExtension.
        If Microsoft.VisualBasic.Right(strPath, 1) = "\" Then
            mypath = strPath
        Else
            mypath = strPath & "\"
        End If

        Dim swApp As SldWorks.SldWorks
        Dim scaleCad As Double

        scaleCad = 1
        Dim ERRORS As Long
        Dim WARNINGS As Long

        ' GetCAD may leave swApp as Nothing here. The file-opening loop further down asks again
        ' before using it.
        swApp = GetCAD()
        Dim strcol(0 To 100) As String

        ' The flag stays raised through the lock scan. The part loop below raises and lowers it
        ' around each part, and after that loop it stays lowered through assembly building.
        frmGearTrax.blnCreatingModel = True

        ' RecalculateALL runs before any component name, position or file is read.
        RecalculateALL()

        Dim found As Boolean
        found = False

        ' First Check to see if a CAD file is open.  This cannot be done for
        ' external references.

        Dim myGears As New Collection       ' use to make sure duplilcate models are not produced.

        Dim myRef As String
        ' The scan looks for "~$" plus each colGears name plus strPartExtension. The suffixed
        ' files of worm, ACME and cycloidal sets are not part of it. All open names are listed in
        ' one message before the run stops.
        If blnCreateAll = True Then
            myRef = ""
            For Each objC In colGears
                If DetermineIfFileExists(mypath & "~$" & objC.strName & strPartExtension) = True Then
                    myRef = myRef & mypath & objC.strName & strPartExtension & vbCrLf
                End If
            Next
            If Not myRef = "" Then
                MessageBox.Show("The following CAD files are open:" & vbCrLf & _
                                myRef & vbCrLf & "Close the files and try again.", _
                                    "GearTrax", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, _
                                    MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
                frmGearTrax.blnCreatingModel = False
                Exit Sub
            End If
        End If

        ' Check if assembly exists
        If objAssemblyGearTeq.colAssyPositions.Count = 0 Then
            ' An assembly with no positions ends the run after lowering the flag, before any part
            ' is built.
            frmGearTrax.blnCreatingModel = False
            Exit Sub
        End If

        Dim objAPH As AssyPosition
        ' Positions 1 and, when it exists, 2 have their mate compensation angle reset to 0.
        ' Placement later adds sngMateCompensateAngle to each part's rotation, so these two start
        ' with no compensation. colAssyPositions is a 1-based Collection.
        objAPH = objAssemblyGearTeq.colAssyPositions(1)
        objAPH.sngMateCompensateAngle = 0

        If objAssemblyGearTeq.colAssyPositions.Count > 1 Then
            objAPH = objAssemblyGearTeq.colAssyPositions(2)
            objAPH.sngMateCompensateAngle = 0
        End If

        ' First Create all the CAD Part Models.
        For Each objAP As AssyPosition In objAssemblyGearTeq.colAssyPositions
            ' myGears holds names already handled. A position whose component name is already in
            ' it is skipped, so each name gets one part file set even when several positions share
            ' it.
            objC = objAP.objComponent
            found = False
            For Each strKey As String In myGears
                ' objC is Object, so strname and strName resolve by late binding, which ignores
                ' case. A component lacking that member throws at run time.
                If strKey = objC.strname Then
                    found = True
                    Exit For
                End If
            Next

            If found = False Then

                ' The name is recorded before the carrier and mate-type checks, so a later
                ' position with the same name is skipped even when this one built nothing.
                myGears.Add(objC.strname)

                ' Carrier components build no part here. Their plate comes from ModifyCarrierPlate
                ' further down.
                If TypeOf (objC) Is PlanetCarrier Then
                Else
                    Dim x As MateType
                    x = objAP.Mate_Type
                    ' Only mate types None, Gear, Shaft and Belt_or_Chain lead to a part. Any
                    ' other type moves on to the next position.
                    Select Case x
                        Case MateType.None
                        Case MateType.Gear
                        Case MateType.Shaft
                        Case MateType.Belt_or_Chain

                        Case Else
                            Continue For
                    End Select

                    ' The flag is raised for each part and lowered at the end of the branch, so
                    ' between parts and after the loop it reads False.
                    frmGearTrax.blnCreatingModel = True
                    If TypeOf (objC) Is WormGearSet Then
                        Dim ox As WormGearSet = CType(objC, WormGearSet)
                        If ox.Create_Worm_and_or_Wheel = WormGearSet.CreateWormWheel.Both_models_and_assembly Or _
                                ox.Create_Worm_and_or_Wheel = WormGearSet.CreateWormWheel.Both_models_only Or _
                                ox.Create_Worm_and_or_Wheel = WormGearSet.CreateWormWheel.Wheel_only Then

                            ' Worm set files are the name plus "_wheel" and the name plus "_worm".
                            ' The mode tests and the codes 1 and 2 match those in
                            ' CreateActiveComponent.
                            myFile = mypath & objC.strName & "_wheel" & strPartExtension

                            If ox.Wheel_Cut_Method = WormGearSet.CutMethod.Cavity Then
                                ' Cavity wheels go through CreateAdvanceWormGearRev1 with the
                                ' "_wheel" name and the output folder. No result is checked, so
                                ' the worm step follows regardless.
                                CreateAdvanceWormGearRev1(objC, objAP, objC.strName & "_wheel", mypath)
                            Else
                                retcode = CreatePartInCad(objC, objAP, myFile, 1)
                                If retcode = False Then
                                    MessageBox.Show(objC.strName & "_wheel" & strPartExtension & " was not created and/or saved in CAD.", "GearTrax", MessageBoxButtons.OK)
                                    frmGearTrax.blnCreatingModel = False
                                    Exit Sub
                                End If
                            End If
                        End If

                        If ox.Create_Worm_and_or_Wheel = WormGearSet.CreateWormWheel.Both_models_and_assembly Or _
                                ox.Create_Worm_and_or_Wheel = WormGearSet.CreateWormWheel.Both_models_only Or _
                                ox.Create_Worm_and_or_Wheel = WormGearSet.CreateWormWheel.Worm_only Then

                            myFile = mypath & objC.strName & "_worm" & strPartExtension

                            retcode = CreatePartInCad(objC, objAP, myFile, 2)
                            If retcode = False Then
                                MessageBox.Show(objC.strName & "_worm" & strPartExtension & " was not created and/or saved in CAD.", "GearTrax", MessageBoxButtons.OK)

                                frmGearTrax.blnCreatingModel = False
                                Exit Sub
                            End If
                        End If
                    ElseIf TypeOf (objC) Is ACMEScrewThreadSet Then
                        ' Create Acme Nut
                        myFile = mypath & objC.strName & "_nut" & strPartExtension

                        ' ACME sets write the name plus "_nut" with code 10 and then the name plus
                        ' "_screw" with code 11. A failed nut ends the whole run before the screw
                        ' is written.
                        retcode = CreatePartInCad(objC, objAP, myFile, 10)
                        If retcode = False Then
                            MessageBox.Show(objC.strName & "_nut" & strPartExtension & " was not created and/or saved in CAD.", "GearTrax", MessageBoxButtons.OK)
                            frmGearTrax.blnCreatingModel = False
                            Exit Sub
                        End If
                        'Create Acme Screw
                        myFile = mypath & objC.strName & "_screw" & strPartExtension

                        retcode = CreatePartInCad(objC, objAP, myFile, 11)
                        If retcode = False Then
                            MessageBox.Show(objC.strName & "_screw" & strPartExtension & " was not created and/or saved in CAD.", "GearTrax", MessageBoxButtons.OK)
                            frmGearTrax.blnCreatingModel = False
                            Exit Sub
                        End If

                    ElseIf TypeOf (objC) Is CycloidalSet Then
                        ' The branch follows the global DefaultGTX.objCycloidalSet's set type, not
                        ' objC's own. Cycloidal_Parallel writes "Lobes" with code 12 and then
                        ' "Pins" with code 13, Dual_Cycloidal writes "INT" with 14 and then "EXT"
                        ' with 15, and any other type writes nothing.
                        If DefaultGTX.objCycloidalSet.Type_of_Set = CycloidalSet.TypeOfSet.Cycloidal_Parallel Then
                            myFile = mypath & objC.strName & "Lobes" & strPartExtension

                            retcode = CreatePartInCad(objC, objAP, myFile, 12)
                            If retcode = False Then
                                MessageBox.Show(objC.strName & " was not created or saved in CAD.", "GearTrax", MessageBoxButtons.OK)
                                frmGearTrax.blnCreatingModel = False
                                Exit Sub
                            End If
                            ' Cycloidal Sun was created.
                            myFile = mypath & objC.strName & "Pins" & strPartExtension

                            retcode = CreatePartInCad(objC, objAP, myFile, 13)

                            If retcode = False Then
                                MessageBox.Show(objC.strName & " was not created or saved in CAD.", "GearTrax", MessageBoxButtons.OK)
                                frmGearTrax.blnCreatingModel = False
                                Exit Sub
                            End If

                        ElseIf DefaultGTX.objCycloidalSet.Type_of_Set = CycloidalSet.TypeOfSet.Dual_Cycloidal Then

                            myFile = mypath & objC.strName & "INT" & strPartExtension

                            retcode = CreatePartInCad(objC, objAP, myFile, 14)

                            If retcode = False Then
                                MessageBox.Show(objC.strName & " was not created or saved in CAD.", "GearTrax", MessageBoxButtons.OK)
                                frmGearTrax.blnCreatingModel = False
                                Exit Sub
                            End If

                            myFile = mypath & objC.strName & "EXT" & strPartExtension

                            retcode = CreatePartInCad(objC, objAP, myFile, 15)

                            If retcode = False Then
                                MessageBox.Show(objC.strName & " was not created or saved in CAD.", "GearTrax", MessageBoxButtons.OK)
                                frmGearTrax.blnCreatingModel = False
                                Exit Sub
                            End If

                        End If

                    Else
                        ' All remaining component types write the name plus strPartExtension with
                        ' code 0. Any failure ends the run after a message naming the file.
                        myFile = mypath & objC.strName & strPartExtension
                        retcode = CreatePartInCad(objC, objAP, myFile, 0)
                        If retcode = False Then
                            MessageBox.Show(objC.strName & " was not created and/or saved in CAD.", "GearTrax", MessageBoxButtons.OK)
                            frmGearTrax.blnCreatingModel = False
                            Exit Sub
                        End If

                    End If
                    frmGearTrax.blnCreatingModel = False
                End If

            End If
        Next

        ' Add Gears to Assembly
        Dim objCadAdd As Object
        Dim SunAssyPosition As AssyPosition
        Dim RingAssyPosition As AssyPosition
        Dim Planet1AssyPosition As AssyPosition
        Dim Planet2AssyPosition As AssyPosition
        Dim CarrierAssyPosition As AssyPosition
        Dim SunSpur As Spur
        Dim RingSpur As Spur
        Dim Planet1Spur As Spur
        Dim Planet2Spur As Spur

        Dim blnInternalLobes, blnInternalLobes2 As Boolean

        Dim AngleRingWidth As Single
        Dim dblDeg As Single
        Dim strcarrierplainname As String

        Dim compName As String = ""

        ' The folder is checked again before anything is opened or assembled. If it is gone, the
        ' run ends with the message at the bottom.
        If DetermineIfDirectoryExists(strPath) = True Then

            ' Create all the bodies.
            Dim myGearName As String

            ' Loops over colAssyComponents rather than positions and opens each part file that
            ' exists, with the component's name as the configuration argument, so the parts are
            ' loaded before the assembly starts. ERRORS is reset per component, and neither it nor
            ' WARNINGS is read afterward.
            For Each objC In objAssemblyGearTeq.colAssyComponents
                If Not TypeOf (objC) Is PlanetCarrier Then

                    ERRORS = 0
                    ' If GetCAD returned Nothing earlier, it is asked again for each component
                    ' here.
                    If swApp Is Nothing Then
                        swApp = GetCAD()
                    End If

                    If TypeOf (objC) Is WormGearSet Then
                        myGearName = mypath & objC.strName & "_wheel" & strPartExtension
                        If DetermineIfFileExists(myGearName) Then
                            swApp.OpenDoc6(myGearName, swDocumentTypes_e.swDocPART, 0, objC.strName, ERRORS, WARNINGS)
                        End If

                        myGearName = mypath & objC.strName & "_worm" & strPartExtension

                        If DetermineIfFileExists(myGearName) Then
                            swApp.OpenDoc6(myGearName, swDocumentTypes_e.swDocPART, 0, objC.strName, ERRORS, WARNINGS)
                        End If
                    ElseIf TypeOf (objC) Is ACMEScrewThreadSet Then
                        myGearName = mypath & objC.strName & "_nut" & strPartExtension

                        If DetermineIfFileExists(myGearName) Then
                            swApp.OpenDoc6(myGearName, swDocumentTypes_e.swDocPART, 0, objC.strName, ERRORS, WARNINGS)
                        End If

                        myGearName = mypath & objC.strName & "_screw" & strPartExtension

                        If DetermineIfFileExists(myGearName) Then
                            swApp.OpenDoc6(myGearName, swDocumentTypes_e.swDocPART, 0, objC.strName, ERRORS, WARNINGS)
                        End If
                    ElseIf TypeOf (objC) Is CycloidalSet Then
                        ' Any set type other than Cycloidal_Parallel is handled here by looking
                        ' for INT and EXT files. Files that are missing are skipped without a
                        ' message.
                        If DefaultGTX.objCycloidalSet.Type_of_Set = CycloidalSet.TypeOfSet.Cycloidal_Parallel Then

                            myGearName = mypath & objC.strName & "Pins" & strPartExtension

                            If DetermineIfFileExists(myGearName) Then
                                swApp.OpenDoc6(myGearName, swDocumentTypes_e.swDocPART, 0, objC.strName, ERRORS, WARNINGS)
                            End If

                            myGearName = mypath & objC.strName & "Lobes" & strPartExtension

                            If DetermineIfFileExists(myGearName) Then
                                swApp.OpenDoc6(myGearName, swDocumentTypes_e.swDocPART, 0, objC.strName, ERRORS, WARNINGS)
                            End If

                        Else

                            myGearName = mypath & objC.strName & "INT" & strPartExtension

                            If DetermineIfFileExists(myGearName) Then
                                swApp.OpenDoc6(myGearName, swDocumentTypes_e.swDocPART, 0, objC.strName, ERRORS, WARNINGS)
                            End If

                            myGearName = mypath & objC.strName & "EXT" & strPartExtension

                            If DetermineIfFileExists(myGearName) Then
                                swApp.OpenDoc6(myGearName, swDocumentTypes_e.swDocPART, 0, objC.strName, ERRORS, WARNINGS)
                            End If

                        End If
                    Else
                        myGearName = mypath & objC.strName & strPartExtension
                        If DetermineIfFileExists(myGearName) Then
                            swApp.OpenDoc6(mypath & objC.strName & strPartExtension, swDocumentTypes_e.swDocPART, 0, objC.strName, ERRORS, WARNINGS)
                        End If
                    End If

                End If
            Next

            ' Start New SWORKS Assembly
            Dim swModelCarrierPlate As Object

            swModelCarrierPlate = Nothing
            dblDeg = 0
            objCadAdd = Nothing
            strcarrierplainname = ""

            ' A carrier plate is prepared when colGears holds at least two sets, the second is a
            ' Spur and the planet mode is not False_No_Planets_or_Carrier; Figure_30 uses the
            ' third set instead when one exists. Whatever objC holds after this block decides the
            ' assembly's length units and scaling below. When no branch reassigns it, that is the
            ' last component from the loop above.
            If colGears.Count > 1 Then

                objC = colGears(2)

                If TypeOf (objC) Is Spur Then
                    If objAssemblyGearTeq.PlanetMode <> Options.PlanetMode.False_No_Planets_or_Carrier Then
                        Dim objPlanetCarrierFirstGearSet As PlanetCarrier
                        objPlanetCarrierFirstGearSet = objAssemblyGearTeq.apPlanet_Carrier.objComponent
                        If objAssemblyGearTeq.PlanetMode = Options.PlanetMode.Figure_30 Then
                            ' Use the next GearSet for the first bevel gear set
                            If colGears.Count > 2 Then
                                objC = colGears(3)
                            End If

                        End If

                        ' ModifyCarrierPlate prefers m_strCadFileLocation over the path it is
                        ' given, so the field is pointed at mypath for the call and then restored.
                        ' The 0.0254 argument is its mUnits multiplier, and strcarrierplainname
                        ' comes back holding the plate's base name.
                        Dim strSavedCadFileLocation As String = m_strCadFileLocation
                        m_strCadFileLocation = mypath
                        swModelCarrierPlate = ModifyCarrierPlate(swApp, _
                                objCadAssy, mypath, objC, objPlanetCarrierFirstGearSet, _
                                objAPH, 0.0254, strcarrierplainname)
                        m_strCadFileLocation = strSavedCadFileLocation

                        ' A Nothing plate ends the run here. ModifyCarrierPlate has already shown
                        ' its own message for the lock and template cases.
                        If swModelCarrierPlate Is Nothing Then
                            objGearTeq.blnCreatingModel = False
                            Exit Sub
                        End If
                    End If
                End If
            End If

            ' StartNewAssembly receives the chosen component's LengthUnits as text. A Nothing
            ' result ends the run with a message.
            objCadAssy = StartNewAssembly(swApp, objC.LengthUnits.ToString)

            If objCadAssy Is Nothing Then
                MsgBox("GearTrax was not able to start the assembly.", MsgBoxStyle.Information)
                frmGearTrax.blnCreatingModel = False
                Exit Sub
            Else
            End If

            Try
                ' The new assembly is saved straight away as mypath & strAssyName, and any
                ' exception is ignored. Every component and mate reference built below ends in "@"
                ' & strAssyName.
                SaveCadAssembly(objCadAssy, mypath & strAssyName)
            Catch ex As Exception

            End Try

            ' scaleCad multiplies every position, center distance and Z offset passed to the CAD
            ' routines below.
            scaleCad = GetCadScaling(objC)

            ' Position and Join the Carrier Plate
            If swModelCarrierPlate Is Nothing Then
            Else
                Dim objPC2 As PlanetCarrier
                Dim tmpAPPC As AssyPosition
                ' The plate is inserted through AddCarrierPlate when a carrier position with a
                ' component exists. Its return replaces swModelCarrierPlate, which the carrier
                ' mate case uses later.
                tmpAPPC = objAssemblyGearTeq.apPlanet_Carrier
                objPC2 = Nothing
                If Not tmpAPPC Is Nothing Then
                    objPC2 = tmpAPPC.objComponent
                End If

                If Not objPC2 Is Nothing Then
                    swModelCarrierPlate = AddCarrierPlate(swApp, objCadAssy, tmpAPPC, _
                            objPC2, 0, scaleCad, mypath & strcarrierplainname & strPartExtension)
                End If
            End If

            ' Add Components to Assembly
            For Each objAP As AssyPosition In objAssemblyGearTeq.colAssyPositions

                ' Unlike the part loop, this loop does not skip repeated names, so each position
                ' adds its own instance. The unfix calls name instance 1 ("-1@").
                objC = objAP.objComponent
                If TypeOf (objC) Is WormGearSet Then
                    Dim ox As WormGearSet = CType(objC, WormGearSet)
                    myFile = mypath & objC.strName & "_wheel" & strPartExtension
                    If ox.Create_Worm_and_or_Wheel = WormGearSet.CreateWormWheel.Both_models_and_assembly Or _
                            ox.Create_Worm_and_or_Wheel = WormGearSet.CreateWormWheel.Both_models_only Or _
                            ox.Create_Worm_and_or_Wheel = WormGearSet.CreateWormWheel.Wheel_only Then
                        ' Worm, ACME, cycloidal and elliptical parts are placed at (x·s, −y·s,
                        ' −z·s) with s = scaleCad, while the generic branch further down places at
                        ' (x·s, y·s, z·s). A position at (1, 2, 3) with s = 1 goes to (1, −2, −3)
                        ' here.
                        objCadAdd = AddComponentToAssembly(swApp, _
                                    objCadAssy, myFile, "Default", _
                                    objAP.dblX * scaleCad, -objAP.dblY * scaleCad, _
                                    -objAP.dblZ * scaleCad, objAP.sngMateCompensateAngle, "Z")

                        ' 1-29-2010  Added to address the Planet Association issue.
                        If objCadAdd Is Nothing Then
                            MessageBox.Show(myFile & "  add is nothing")
                        End If
                        UnfixPartCad(objCadAssy, objC.strName & "_wheel-1@" & strAssyName)
                    End If

                    myFile = mypath & objC.strName & "_worm" & strPartExtension

                    If ox.Create_Worm_and_or_Wheel = WormGearSet.CreateWormWheel.Both_models_and_assembly Or _
                            ox.Create_Worm_and_or_Wheel = WormGearSet.CreateWormWheel.Both_models_only Or _
                            ox.Create_Worm_and_or_Wheel = WormGearSet.CreateWormWheel.Worm_only Then
                        ' The worm goes to the same point as the wheel but with a rotation of 0
                        ' instead of the position's compensation angle.
                        objCadAdd = AddComponentToAssembly(swApp, _
                                objCadAssy, myFile, "Default", _
                                objAP.dblX * scaleCad, -objAP.dblY * scaleCad, _
                                -objAP.dblZ * scaleCad, 0, "Z")
                        ' 1-29-2010  Added to address the Planet Association issue.
                        If objCadAdd Is Nothing Then
                            MessageBox.Show(myFile & "  add is nothing")
                        End If
                        UnfixPartCad(objCadAssy, objC.strName & "_worm-1@" & strAssyName)
                    End If
                ElseIf TypeOf (objC) Is ACMEScrewThreadSet Then
                    ' Add Nut
                    myFile = mypath & objC.strName & "_nut" & strPartExtension
                    objCadAdd = AddComponentToAssembly(swApp, _
                                objCadAssy, myFile, "Default", _
                                objAP.dblX * scaleCad, -objAP.dblY * scaleCad, _
                                -objAP.dblZ * scaleCad, objAP.sngMateCompensateAngle, "Z")
                    ' 1-29-2010  Added to address the Planet Association issue.
                    If objCadAdd Is Nothing Then
                        MessageBox.Show(myFile & "  add is nothing")
                    End If
                    UnfixPartCad(objCadAssy, objC.strName & "_nut-1@" & strAssyName)
                    ' Add Screw
                    myFile = mypath & objC.strName & "_screw" & strPartExtension
                    ' The screw sits at the nut's point, turned a further π/2 about Z. The second
                    ' part of each cycloidal set gets the same extra quarter turn below.
                    objCadAdd = AddComponentToAssembly(swApp, _
                                objCadAssy, myFile, "Default", _
                                objAP.dblX * scaleCad, -objAP.dblY * scaleCad, _
                                -objAP.dblZ * scaleCad, objAP.sngMateCompensateAngle + Math.PI / 2, "Z")
                    ' 1-29-2010  Added to address the Planet Association issue.
                    If objCadAdd Is Nothing Then
                        MessageBox.Show(myFile & "  add is nothing")
                    End If
                    UnfixPartCad(objCadAssy, objC.strName & "_screw-1@" & strAssyName)
                ElseIf TypeOf (objC) Is CycloidalSet Then
                    If DefaultGTX.objCycloidalSet.Type_of_Set = CycloidalSet.TypeOfSet.Cycloidal_Parallel Then

                        myFile = mypath & objC.strName & "Pins" & strPartExtension
                        objCadAdd = AddComponentToAssembly(swApp, _
                                    objCadAssy, myFile, "Default", _
                                    objAP.dblX * scaleCad, -objAP.dblY * scaleCad, _
                                    -objAP.dblZ * scaleCad, objAP.sngMateCompensateAngle, "Z")
                        ' 1-29-2010  Added to address the Planet Association issue.
                        If objCadAdd Is Nothing Then
                            MessageBox.Show(myFile & "  add is nothing")
                        End If
                        myFile = mypath & objC.strName & "Lobes" & strPartExtension
                        objCadAdd = AddComponentToAssembly(swApp, _
                                    objCadAssy, myFile, "Default", _
                                    objAP.dblX * scaleCad, -objAP.dblY * scaleCad, _
                                    -objAP.dblZ * scaleCad, objAP.sngMateCompensateAngle + Math.PI / 2, "Z")
                        ' 1-29-2010  Added to address the Planet Association issue.
                        If objCadAdd Is Nothing Then
                            MessageBox.Show(myFile & "  add is nothing")
                        End If

                        ' After placement the pins part is fixed and the lobes part left free. The
                        ' dual set does the same, with INT fixed and EXT free.
                        FixPartCad(objCadAssy, objC.strName & "Pins-1@" & strAssyName)
                        UnfixPartCad(objCadAssy, objC.strName & "Lobes-1@" & strAssyName)

                    ElseIf DefaultGTX.objCycloidalSet.Type_of_Set = CycloidalSet.TypeOfSet.Dual_Cycloidal Then

                        myFile = mypath & objC.strName & "INT" & strPartExtension
                        objCadAdd = AddComponentToAssembly(swApp, _
                                    objCadAssy, myFile, "Default", _
                                    objAP.dblX * scaleCad, -objAP.dblY * scaleCad, _
                                    -objAP.dblZ * scaleCad, objAP.sngMateCompensateAngle, "Z")
                        ' 1-29-2010  Added to address the Planet Association issue.
                        If objCadAdd Is Nothing Then
                            MessageBox.Show(myFile & "  add is nothing")
                        End If
                        myFile = mypath & objC.strName & "EXT" & strPartExtension
                        objCadAdd = AddComponentToAssembly(swApp, _
                                    objCadAssy, myFile, "Default", _
                                    objAP.dblX * scaleCad, -objAP.dblY * scaleCad, _
                                    -objAP.dblZ * scaleCad, objAP.sngMateCompensateAngle + Math.PI / 2, "Z")
                        ' 1-29-2010  Added to address the Planet Association issue.
                        If objCadAdd Is Nothing Then
                            MessageBox.Show(myFile & "  add is nothing")
                        End If

                        FixPartCad(objCadAssy, objC.strName & "INT-1@" & strAssyName)
                        UnfixPartCad(objCadAssy, objC.strName & "EXT-1@" & strAssyName)

                    End If
                ElseIf TypeOf (objC) Is Elliptical Then
                    myFile = mypath & objC.strName & strPartExtension
                    objCadAdd = AddComponentToAssembly(swApp, _
                        objCadAssy, myFile, "Default", _
                        objAP.dblX * scaleCad, -objAP.dblY * scaleCad, _
                        -objAP.dblZ * scaleCad, _
                        objAP.sngMateCompensateAngle, "Z")
                    ' 1-29-2010  Added to address the Planet Association issue.
                    If objCadAdd Is Nothing Then
                        MessageBox.Show(myFile & "  add is nothing")
                    End If

                    UnfixPartCad(objCadAssy, objC.strName & "-1@" & strAssyName)
                ElseIf TypeOf (objC) Is PlanetCarrier Then
                    ' Carrier positions add nothing here, because the plate was inserted above.
                    Continue For
                Else
                    ' SaveCarrierMateAngle stays 0, so the generic placement's rotation equals the
                    ' position's compensation angle.
                    Dim SaveCarrierMateAngle As Double = 0
                    If TypeOf (objC) Is Spur Then
                        Dim o As Spur
                        o = CType(objC, Spur)
                    End If

                    If TypeOf (objC) Is Bevel Then
                        ' Bevels go through AddBevelToAssembly with unnegated coordinates and the
                        ' shaft angle converted to radians, so 90 degrees becomes about 1.5708.
                        objCadAdd = AddBevelToAssembly(swApp, objCadAssy, mypath & objC.strName & strPartExtension, _
                                                       objC.strName, objAP.dblX * scaleCad, objAP.dblY * scaleCad, _
                                                       objAP.dblZ * scaleCad, objAP.sngMateCompensateAngle, _
                                                       (objAP.dblBevelShaftAngle) * (Math.PI / 180), "Z")
                    Else
                        If TypeOf (objC) Is SplineInternal Then
                            Dim objSplineI As SplineInternal
                            objSplineI = CType(objC, SplineInternal)

                            ' An internal spline with a Bore mate is not inserted here. Other
                            ' internal splines use the bevel insertion routine.
                            If objAP.Mate_Type = MateType.Bore Then
                            Else
                                objCadAdd = AddBevelToAssembly(swApp, objCadAssy, mypath & objC.strName & strPartExtension, _
                                                           objC.strName, objAP.dblX * scaleCad, objAP.dblY * scaleCad, _
                                                           objAP.dblZ * scaleCad, objAP.sngMateCompensateAngle, _
                                                           (objAP.dblBevelShaftAngle) * (Math.PI / 180), "Z")

                            End If
                        Else
                            Try
                                ' Insertion happens when objAssemblyGearTeq.Item returns False for
                                ' the component's name, and any exception from it is swallowed.
                                If objAssemblyGearTeq.Item(objC.strName) = False Then
                                    objCadAdd = AddComponentToAssembly(swApp, _
                                        objCadAssy, mypath & objC.strName & strPartExtension, _
                                        objC.strName, objAP.dblX * scaleCad, _
                                        objAP.dblY * scaleCad, objAP.dblZ * scaleCad, _
                                        objAP.sngMateCompensateAngle + SaveCarrierMateAngle, "Z")
                                End If
                            Catch
                            End Try
                        End If

                    End If
                    ' The "add is nothing" message is gated on the same Item test as the
                    ' insertion.
                    If objCadAdd Is Nothing Then
                        If objAssemblyGearTeq.Item(objC.strName) = False Then

                            MessageBox.Show(mypath & objC.strName & strPartExtension & "  add is nothing")
                        End If
                    End If
                    ' Instance 1 of the component is unfixed, whichever branch ran above.
                    UnfixPartCad(objCadAssy, objC.strName & "-1@" & strAssyName)

                End If

            Next

            ' Mate Components to Assembly
            SunAssyPosition = objAssemblyGearTeq.apSun
            ' Sun, ring, planet and carrier positions are read once. Each component variable is
            ' set only when its position exists, and the planet cases below use them without
            ' further checks.
            If Not SunAssyPosition Is Nothing Then
                SunSpur = SunAssyPosition.objComponent
            End If
            Dim objSC As Spur
            ' objC is cleared before mating. The non-planet pass sets it again for each position.
            objC = Nothing

            RingAssyPosition = objAssemblyGearTeq.apRing
            RingSpur = Nothing

            If Not RingAssyPosition Is Nothing Then
                RingSpur = RingAssyPosition.objComponent
            End If

            Planet1AssyPosition = objAssemblyGearTeq.apPlanet_1
            If Not Planet1AssyPosition Is Nothing Then
                Planet1Spur = Planet1AssyPosition.objComponent
            End If

            Planet2AssyPosition = objAssemblyGearTeq.apPlanet_2
            If Not Planet2AssyPosition Is Nothing Then
                Planet2Spur = Planet2AssyPosition.objComponent
            End If

            CarrierAssyPosition = objAssemblyGearTeq.apPlanet_Carrier

            ' Each position can take two passes: planet-set positions get mates by GearType, and
            ' positions outside the planet set get mates by intMateType.
            For Each objAP As AssyPosition In objAssemblyGearTeq.colAssyPositions

                compName = ""
                If objAP.blnBelongsToPlanetSet = True Then
                    ' Add mating for planet components
                    compName = (i + 1).ToString
                    compName.Replace(" ", "")
                    compName = "-" & compName & "@"

                    Select Case (objAP.GearType)

                        ' 1-25-2010
                        ' Moved the new AssyMatePosition code into this Gear Type case because it caused the Revolving Driver Planets
                        ' to be placed evenly around the sun.
                        Case Spur.GearType.Sun_Fixed
                            ' Fix Sun Gear to Assembly Origin
                            CadRoutines.AddCadGearFixedMates(objCadAssy, objAP.objComponent.strname, "-1@" & strAssyName)

                            Dim CarrierAPSF As AssyPosition
                            CarrierAPSF = objAP.objParentAssyPosition
                            If Not CarrierAPSF Is Nothing Then
                                If Not CarrierAPSF.objComponent Is Nothing Then
                                    If TypeOf (CarrierAPSF.objComponent) Is Spur Then
                                        Dim CAssySunSpur As Spur   'Sun Follower Planet
                                        CAssySunSpur = CType(CarrierAPSF.objComponent, Spur)

                                        For i = 0 To objAssemblyGearTeq.intPlanets - 1
                                            ' For four planets and an assembly named "Assy", this
                                            ' loop produces "-1@Assy" through "-4@Assy".
                                            compName = (i + 1).ToString
                                            compName.Replace(" ", "")
                                            compName = "-" & compName & "@" & strAssyName

                                            If objAssemblyGearTeq.PlanetMode = Options.PlanetMode.Figure_8 Then

                                                CadRoutines.AddCadSimpleGearMate(objCadAssy, SunSpur.intNumberOfTeeth, _
                                                CAssySunSpur.intNumberOfTeeth, objAP.dblZ * scaleCad, _
                                                SunSpur.strName, compName, CAssySunSpur.strName, compName, False)
                                            Else
                                                CadRoutines.AddCadSimpleGearZMate(objCadAssy, SunSpur.intNumberOfTeeth, _
                                                CAssySunSpur.intNumberOfTeeth, objAP.dblZ * scaleCad, _
                                                SunSpur.strName, compName, CAssySunSpur.strName, compName, False)
                                            End If

                                        Next
                                    End If
                                End If
                            End If
                        Case Spur.GearType.Sun_Follower
                            ' Fix sun gear Z position to carrier plate?
                            CadRoutines.AddCadMateToOrigin(objCadAssy, SunSpur, objAP.objComponent.strName, "-1@" & strAssyName, CarrierAssyPosition.dblZ * scaleCad)

                            Dim CarrierAPSFo As AssyPosition
                            CarrierAPSFo = objAP.objParentAssyPosition
                            If Not CarrierAPSFo Is Nothing Then
                                If Not CarrierAPSFo.objComponent Is Nothing Then
                                    If TypeOf (CarrierAPSFo.objComponent) Is Spur Then
                                        Dim CAssySunSpur As Spur   'Sun Follower Planet
                                        CAssySunSpur = CType(CarrierAPSFo.objComponent, Spur)

                                        For i = 0 To objAssemblyGearTeq.intPlanets - 1

                                            compName = (i + 1).ToString
                                            compName.Replace(" ", "")
                                            compName = "-" & compName & "@"

                                            CadRoutines.AddCadSimpleGearZMate(objCadAssy, SunSpur.intNumberOfTeeth, _
                                            CAssySunSpur.intNumberOfTeeth, objAP.dblZ * scaleCad, _
                                                    SunSpur.strName, compName & strAssyName, CAssySunSpur.strName, _
                                                    compName & strAssyName, False)
                                        Next

                                    End If
                                End If
                            End If

                        ' Driver suns get the same mates as follower suns: an origin mate at the
                        ' carrier's Z, then one Z gear mate per planet instance.
                        Case Spur.GearType.Sun_Driver
                            ' Fix sun gear Z position to carrier plate?
                            CadRoutines.AddCadMateToOrigin(objCadAssy, SunSpur, objAP.objComponent.strName, "-1@" & strAssyName, CarrierAssyPosition.dblZ * scaleCad)

                            Dim CarrierAPSD As AssyPosition
                            CarrierAPSD = objAP.objParentAssyPosition
                            If Not CarrierAPSD Is Nothing Then
                                If Not CarrierAPSD.objComponent Is Nothing Then
                                    If TypeOf (CarrierAPSD.objComponent) Is Spur Then
                                        Dim CAssySunSpur As Spur   'Sun Follower Planet
                                        CAssySunSpur = CType(CarrierAPSD.objComponent, Spur)

                                        For i = 0 To objAssemblyGearTeq.intPlanets - 1

                                            compName = (i + 1).ToString
                                            compName.Replace(" ", "")
                                            compName = "-" & compName & "@"

                                            CadRoutines.AddCadSimpleGearZMate(objCadAssy, SunSpur.intNumberOfTeeth, _
                                            CAssySunSpur.intNumberOfTeeth, objAP.dblZ * scaleCad, _
                                                    SunSpur.strName, compName & strAssyName, CAssySunSpur.strName, _
                                                    compName & strAssyName, False)
                                        Next

                                    End If
                                End If
                            End If

                        Case Spur.GearType.Revolving_Driver
                            ' Why blnInternalLobes = true
                            CadRoutines.AddCadPlanet1ToCarrierMate(objCadAssy, 0, Planet1AssyPosition, strAssyName, CarrierAssyPosition, "-1@" & strAssyName)

                            Dim RING_NT1 As Short
                            Dim CarrierAP As AssyPosition

                            CarrierAP = objAP.objParentAssyPosition
                            objSC = CarrierAP.objComponent
                            RING_NT1 = objSC.intNumberOfTeeth
                            AngleRingWidth = 0

                            ' blnInternalLobes is set to True when the parent is internal and is
                            ' not set back within this run. The value therefore carries into any
                            ' later position of this type.
                            If objSC.External_Internal_Rack = Spur.ExternalInternalRack.Internal Then
                                blnInternalLobes = True
                            End If

                            For i = 0 To objAssemblyGearTeq.intPlanets - 1
                                compName = (i + 1).ToString
                                compName.Replace(" ", "")
                                compName = "-" & compName & "@" & strAssyName

                                ' The parent's tooth count goes in as RING_NT1. With four planets,
                                ' indexes 0 to 3 are passed together with the count 4, and the
                                ' planet, parent and plate names all share the planet's "-n@Assy"
                                ' suffix.
                                CadRoutines.AddCadPlanetToCarrierGearMate(objCadAssy, _
                                Planet1Spur.intNumberOfTeeth, RING_NT1, _
                                i, objAssemblyGearTeq.intPlanets, AngleRingWidth, _
                                objAP.dblX * scaleCad, objAP.dblY * scaleCad, _
                                objAP.dblZ * scaleCad, Planet1Spur.strName, _
                                compName, objSC.strName, compName, strcarrierplainname, compName, dblDeg, blnInternalLobes)

                            Next

                        Case Spur.GearType.Planet_Revolving_Follower
                            ' Why blnInternalLobes = true
                            CadRoutines.AddCadPlanet1ToCarrierMate(objCadAssy, 0, Planet1AssyPosition, strAssyName, CarrierAssyPosition, "-1@" & strAssyName)

                            Dim RING_NT1 As Short
                            Dim CarrierAP As AssyPosition

                            CarrierAP = objAP.objParentAssyPosition
                            objSC = CarrierAP.objComponent
                            RING_NT1 = objSC.intNumberOfTeeth
                            AngleRingWidth = 0

                            If objSC.External_Internal_Rack = Spur.ExternalInternalRack.Internal Then
                                blnInternalLobes2 = True
                            End If

                            For i = 0 To objAssemblyGearTeq.intPlanets - 1
                                compName = (i + 1).ToString
                                compName.Replace(" ", "")
                                compName = "-" & compName & "@" & strAssyName
                                ' In this case the parent side is named instance 1 for every
                                ' planet, while the planet and plate sides keep the per-planet
                                ' suffix. The driver case above uses the per-planet suffix on all
                                ' three.
                                Dim carrierMateOutdoorName = "-1@" & strAssyName
                                CadRoutines.AddCadPlanetToCarrierGearMate(objCadAssy, _
                                Planet1Spur.intNumberOfTeeth, RING_NT1, _
                                i, objAssemblyGearTeq.intPlanets, AngleRingWidth, _
                                objAP.dblX * scaleCad, _
                                objAP.dblY * scaleCad, _
                                objAP.dblZ * scaleCad, Planet1Spur.strName, _
                                compName, objSC.strName, carrierMateOutdoorName, strcarrierplainname, compName, dblDeg, blnInternalLobes2)
                            Next

                        Case Spur.GearType.Revolving_Follower
                            ' Add Shaft Mating
                            For n As Short = 1 To objAssemblyGearTeq.intPlanets
                                ' Planet 2 instance n is shaft-mated to planet 1 instance n for n
                                ' from 1 to the planet count, with a 1:1 ratio and zero distance
                                ' at this position's Z.
                                CadRoutines.AddCadShaftMate(objCadAssy, 1, 1, 0, _
                                            objAP.dblZ * scaleCad, Planet2Spur.strName, _
                                            "-" & n.ToString & "@" & strAssyName, _
                                            Planet1Spur.strName, "-" & n.ToString & "@" & strAssyName, False)
                            Next
                        Case Spur.GearType.Ring_Gear_Fixed
                            ' Add Gear Mate
                            CadRoutines.AddCadGearFixedMates(objCadAssy, objAP.objComponent.strname, "-1@" & strAssyName)
                            ' Need to solve the ring follower problem.
                            Dim Ring55AP As AssyPosition
                            ' The fixed ring gets fixed mates, then a single gear mate between
                            ' ring instance 1 and parent instance 1. The ring cases pass True as
                            ' the last flag where the sun cases pass False.
                            Ring55AP = objAP.objParentAssyPosition
                            If Not Ring55AP Is Nothing Then
                                If Not Ring55AP.objComponent Is Nothing Then
                                    If TypeOf (Ring55AP.objComponent) Is Spur Then
                                        Dim Ring55Spur As Spur
                                        Ring55Spur = CType(Ring55AP.objComponent, Spur)
                                        i = 0
                                        compName = (i + 1).ToString
                                        compName.Replace(" ", "")
                                        compName = "-" & compName & "@"

                                        CadRoutines.AddCadSimpleGearMate(objCadAssy, RingSpur.intNumberOfTeeth, _
                                                    Ring55Spur.intNumberOfTeeth, objAP.dblZ * scaleCad, RingSpur.strName, compName & strAssyName, _
                                                        Ring55Spur.strName, compName & strAssyName, True)

                                    End If
                                End If
                            End If
                        Case Spur.GearType.Ring_Gear_Follower
                            ' A follower ring is mated to the origin at its own Z, whereas the
                            ' driver ring below uses the carrier's Z. Both then get the same
                            ' single gear mate to their parent.
                            CadRoutines.AddCadMateToOrigin(objCadAssy, SunSpur, objAP.objComponent.strName, "-1@" & strAssyName, objAP.dblZ * scaleCad)
                            ' Add Gear Mate
                            Dim Ring55AP As AssyPosition
                            Ring55AP = objAP.objParentAssyPosition
                            If Not Ring55AP Is Nothing Then
                                If Not Ring55AP.objComponent Is Nothing Then
                                    If TypeOf (Ring55AP.objComponent) Is Spur Then
                                        Dim Ring55Spur As Spur
                                        Ring55Spur = CType(Ring55AP.objComponent, Spur)
                                        i = 0
                                        compName = (i + 1).ToString
                                        compName.Replace(" ", "")
                                        compName = "-" & compName & "@"

                                        CadRoutines.AddCadSimpleGearMate(objCadAssy, RingSpur.intNumberOfTeeth, _
                                                    Ring55Spur.intNumberOfTeeth, objAP.dblZ * scaleCad, RingSpur.strName, compName & strAssyName, _
                                                        Ring55Spur.strName, compName & strAssyName, True)

                                    End If
                                End If
                            End If
                        Case Spur.GearType.Ring_Gear_Driver
                            CadRoutines.AddCadMateToOrigin(objCadAssy, SunSpur, objAP.objComponent.strName, "-1@" & strAssyName, CarrierAssyPosition.dblZ * scaleCad)
                            ' Need to add carrier, but, it has not been created yet.

                            ' Add Gear Mate
                            Dim Ring55AP As AssyPosition
                            Ring55AP = objAP.objParentAssyPosition
                            If Not Ring55AP Is Nothing Then
                                If Not Ring55AP.objComponent Is Nothing Then
                                    If TypeOf (Ring55AP.objComponent) Is Spur Then
                                        Dim Ring55Spur As Spur
                                        Ring55Spur = CType(Ring55AP.objComponent, Spur)
                                        i = 0
                                        compName = (i + 1).ToString
                                        compName.Replace(" ", "")
                                        compName = "-" & compName & "@"

                                        CadRoutines.AddCadSimpleGearMate(objCadAssy, RingSpur.intNumberOfTeeth, _
                                                    Ring55Spur.intNumberOfTeeth, objAP.dblZ * scaleCad, RingSpur.strName, compName & strAssyName, _
                                                        Ring55Spur.strName, compName & strAssyName, True)

                                    End If
                                End If
                            End If

                        Case Spur.GearType.Planet_Carrier_Driver, Spur.GearType.Planet_Carrier_Follower
                            ' The carrier plate is mated to the origin at the carrier's Z, using
                            ' the document returned by AddCarrierPlate and the base name from
                            ' ModifyCarrierPlate. Without a plate those arguments stay Nothing and
                            ' empty.
                            CadRoutines.AddCadMateToOrigin(objCadAssy, swModelCarrierPlate, strcarrierplainname, "-1@" & strAssyName, CarrierAssyPosition.dblZ * scaleCad)
                        Case Else

                    End Select
                End If
                ' When we add bsplines and bevels this may not work.
                ' Need to modify to use part names

                If objAP.blnBelongsToPlanetSet = False Then

                    ' Positions outside the planet set are mated by intMateType against their
                    ' parent position's component, which stays Nothing when there is no parent.
                    objC = objAP.objComponent

                    Dim objComponentParent As Object

                    objComponentParent = Nothing

                    Dim myAP As AssyPosition
                    myAP = objAP.objParentAssyPosition
                    If Not myAP Is Nothing Then
                        If Not myAP.objComponent Is Nothing Then
                            objComponentParent = myAP.objComponent
                        End If
                    End If

                    Select Case objAP.intMateType
                        ' Joined parts get no mates here, and neither does the Bearing case
                        ' further down.
                        Case MateType.Joined_Part_Side_1

                        Case MateType.Joined_Part_Side_2

                        Case MateType.Belt_or_Chain

                            ' Belt or chain mates use both tooth counts and this position's scaled
                            ' X, Y and Z, with instance 1 on both sides.
                            CadRoutines.AddCadBeltOrChainMates(objCadAssy, objC.intNumberOfTeeth, objComponentParent.intNumberOfTeeth, objAP.dblX * scaleCad, objAP.dblY * scaleCad, _
                                        objAP.dblZ * scaleCad, _
                                        objC.strName, "-1@" & strAssyName, objComponentParent.strName, "-1@" & strAssyName)

                        Case MateType.Gear
                            Dim objFollower As Bevel
                            Dim objDriver As Bevel
                            ' Bevel pairs are mated when both this component and its parent are
                            ' bevels, using the summed pitch angles and each side's instance
                            ' number.
                            If TypeOf (objC) Is Bevel Then
                                objFollower = CType(objC, Bevel)
                                objDriver = Nothing
                                If TypeOf (objComponentParent) Is Bevel Then
                                    objDriver = CType(objComponentParent, Bevel)
                                End If
                                If Not objFollower Is Nothing And Not objDriver Is Nothing Then

                                    CadRoutines.AddCadBevelGearMates(objCadAssy, objFollower.intNumberOfTeeth, _
                                                                     objDriver.intNumberOfTeeth, objAP.dblSumofPitchAngles, _
                                                                     objFollower.strName & "-" & objAP.intInstance.ToString & "@" & strAssyName, _
                                                                     objDriver.strName & "-" & myAP.intInstance.ToString & "@" & strAssyName, "", "")
                                End If

                            ElseIf TypeOf (objC) Is Spur Then

                                Dim objSpur As Spur
                                objSpur = CType(objC, Spur)
                                ' Racks mate to the parent through the parent's
                                ' "Arc1@AuxiliarySketch" entity and its pitch diameter. The call
                                ' also takes this position's center distance, its Z and half the
                                ' rack's circular pitch, so a pitch of 0.3142 becomes 0.1571
                                ' before scaling.
                                If objSpur.External_Internal_Rack = Spur.ExternalInternalRack.Rack Then
                                    Dim strNameInternalGear As String
                                    Dim dblpdinternalgear As Double
                                    If Not objComponentParent Is Nothing Then
                                        If objAP.intMateType = MateType.Gear Then

                                            If objSpur.External_Internal_Rack = Spur.ExternalInternalRack.Rack Then
                                                strNameInternalGear = "Arc1@AuxiliarySketch" & objComponentParent.strName
                                                dblpdinternalgear = objComponentParent.dblpitchdiameter
                                            Else
                                                dblpdinternalgear = objSpur.dblPitchDiameter
                                                strNameInternalGear = "Arc1@AuxiliarySketch" & objSpur.strName
                                            End If
                                            'Note: I cannot create a rack in the part with the corret center distance.
                                            ' Problem dblPD is the pitch diameter, NOT the operating pitch diameter.
                                            'Need to use Amg instead of CP/Math.PI

                                            CadRoutines.AddCadRackToGearMates(objCadAssy, _
                                                   dblpdinternalgear, _
                                                   objAP.dblCenterDistanceActual * scaleCad, objAP.dblZ * scaleCad, _
                                                    objSpur.dblCirclePitch / 2 * scaleCad, _
                                                    objSpur.strName & "-1@" & strAssyName, _
                                                    objComponentParent.strName & "-1@" & strAssyName, _
                                                    strNameInternalGear)
                                        End If
                                    End If
                                Else

                                    ' objC is a spur gear.
                                    ' objComponentParent could be a spur or wormgear set or ?
                                    If objComponentParent Is Nothing Then

                                    Else

                                        Dim strBevelName As String = ""
                                        Dim strBevelCarrierPlateName As String = ""
                                        ' When the parent is a joined part, the mate targets the
                                        ' joined part's parent name and passes the joined
                                        ' component's own name as an extra argument.
                                        If myAP.Mate_Type = MateType.Joined_Part_Side_1 Or myAP.Mate_Type = MateType.Joined_Part_Side_2 Then
                                            If Not myAP.objParentAssyPosition Is Nothing Then
                                                strBevelCarrierPlateName = myAP.objComponentParent.strname
                                                strBevelName = myAP.objComponent.strname
                                            End If
                                        End If

                                        If TypeOf (objComponentParent) Is WormGearSet Then
                                            ' Need to fix the fact that helical gears can be used with filaments > 1
                                            ' follower and driver fine and coarse pitch may have different values.

                                            Dim objWormGearSet As WormGearSet
                                            objWormGearSet = CType(objComponentParent, WormGearSet)
                                            Dim helical As Double
                                            ' For an uncrowned spur the angle is atan(tan(helix) ×
                                            ' face width / 2 ÷ (pitch diameter / 2)). With a 5°
                                            ' helix, face 1 and pitch diameter 2: tan 5° is
                                            ' 0.0875, × 0.5 is 0.0437, ÷ 1 is 0.0437, and atan
                                            ' gives about 0.0437 rad. A crowned spur uses π
                                            ' divided by the worm set's tooth count, so 40 teeth
                                            ' give 0.0785.
                                            If objSpur.Crowning_Type = Spur.Crowning.None Then
                                                helical = Math.Tan(objWormGearSet.dblWormHelixAngle * (Math.PI / 180)) * objWormGearSet.dblGearFaceWidth / 2
                                                helical = Math.Atan(helical / (objWormGearSet.dblPitchDiameter / 2))
                                            Else
                                                helical = Math.PI / objWormGearSet.intNumberOfTeeth
                                            End If
                                            Dim flipDirection As Boolean
                                            flipDirection = False
                                            ' A right-hand set sets flipDirection to True. Any
                                            ' other direction leaves it False.
                                            If objWormGearSet.Direction_Gear = WormGearSet.Direction.Right_Hand Then
                                                flipDirection = True
                                            End If
                                            CadRoutines.AddCadHelicalToWormMates(objCadAssy, objSpur.intNumberOfTeeth, _
                                                    objWormGearSet.intThreads, objAP.dblY * scaleCad, CType(helical, Single), objSpur.strName, _
                                                    objAP.intInstance, objComponentParent.strName & "_worm", myAP.intInstance, "", strAssyName, flipDirection)

                                        ElseIf objAP.dblSpurShaftAngle = 0 Then

                                            ' With parallel shafts the Z offset is the parent's Z
                                            ' minus this gear's Z, scaled, so a parent at 1 and
                                            ' this gear at 0.25 give 0.75 × scaleCad. A non-zero
                                            ' shaft angle goes to face-gear mates, which take X
                                            ' and Z instead.
                                            If strBevelName = "" Then
                                                CadRoutines.AddCadGearMates(objCadAssy, objSpur.intNumberOfTeeth, _
                                                    objComponentParent.intNumberOfTeeth, objAP.dblX * scaleCad, objAP.dblY * scaleCad, _
                                                    (myAP.dblZ - objAP.dblZ) * scaleCad, objAP.sngMateCompensateAngle, _
                                                              objSpur.strName, objAP.intInstance, objComponentParent.strName, myAP.intInstance, "", strAssyName)
                                            Else
                                                CadRoutines.AddCadGearMates(objCadAssy, objSpur.intNumberOfTeeth, _
                                                    objComponentParent.intNumberOfTeeth, objAP.dblX * scaleCad, objAP.dblY * scaleCad, _
                                                    (myAP.dblZ - objAP.dblZ) * scaleCad, objAP.sngMateCompensateAngle, _
                                                              objSpur.strName, objAP.intInstance, strBevelCarrierPlateName, myAP.intInstance, strBevelName, strAssyName)
                                            End If

                                        Else
                                            CadRoutines.AddCadFaceGearMates(objCadAssy, objSpur.intNumberOfTeeth, _
                                                objComponentParent.intNumberOfTeeth, objAP.dblX * scaleCad, objAP.dblZ * scaleCad, _
                                                0, objAP.sngMateCompensateAngle, _
                                                          objSpur.strName, objAP.intInstance, objComponentParent.strName, myAP.intInstance, strAssyName)

                                        End If

                                    End If
                                End If
                            ElseIf TypeOf (objC) Is WormGearSet Then
                                Dim objWormGear As WormGearSet
                                ' The worm first gets a none mate at its Z, then worm mates with a
                                ' start rotation of (length / 2 / lead) / teeth × 2π radians. With
                                ' length 2, lead 0.5 and 30 teeth: 2 / 2 / 0.5 is 2, divided by 30
                                ' and times 2π gives about 0.419.
                                CadRoutines.AddCadNoneMate(objCadAssy, objAP.dblZ * scaleCad, objC.strName, "_worm-1@" & strAssyName)
                                objWormGear = CType(objC, WormGearSet)
                                Dim wormStart As Double
                                Dim wormRotations As Single
                                wormStart = 0
                                wormRotations = CSng((objWormGear.dblWormLength / 2 / objWormGear.dblGearLead + wormStart) / objWormGear.intNumberOfTeeth * Math.PI * 2)

                                CadRoutines.AddCadWormsMates(objCadAssy, objWormGear.intNumberOfTeeth, _
                                    objWormGear.intThreads, objWormGear.Direction_Gear, objWormGear.dblCenterDistance * scaleCad, _
                                    wormRotations, objC.strName & "_wheel-1@" & strAssyName, objC.strName & "_worm-1@" & strAssyName)

                            ElseIf TypeOf (objC) Is ACMEScrewThreadSet Then
                                Dim objACME As ACMEScrewThreadSet
                                objACME = CType(objC, ACMEScrewThreadSet)

                                ' Screw and nut are mated through AddCadAcmeNutMates by their
                                ' "_screw-1@" and "_nut-1@" names.
                                CadRoutines.AddCadAcmeNutMates(objCadAssy, objACME, objACME.strName & "_screw" & "-1@" & strAssyName, _
                                  objACME.strName & "_nut" & "-1@" & strAssyName)

                            ElseIf TypeOf (objC) Is CycloidalSet Then
                                Dim objCyc As CycloidalSet
                                objCyc = CType(objC, CycloidalSet)

                                ' Cycloidal mates pass the lobe count plus 1 and the lobe count,
                                ' so 10 lobes give 11 and 10. In this Gear case the eccentric
                                ' radius goes in unconverted, whereas the None case divides it by
                                ' Inch.
                                If objCyc.Type_of_Set = CycloidalSet.TypeOfSet.Cycloidal_Parallel Then
                                    CadRoutines.AddCadCycloidalMates(objCadAssy, objCyc, objCyc.strName & "Lobes-1@" & strAssyName, _
                                          objCyc.strName & "Pins-1@" & strAssyName, _
                                          objCyc.intLobes + 1, objCyc.intLobes, objCyc.dblEccentricRadius)
                                Else
                                    CadRoutines.AddCadCycloidalMates(objCadAssy, objCyc, objCyc.strName & "EXT-1@" & strAssyName, _
                                      objCyc.strName & "INT-1@" & strAssyName, _
                                      objCyc.intLobes + 1, objCyc.intLobes, objCyc.dblEccentricRadius)
                                End If
                            ElseIf TypeOf (objC) Is Elliptical Then
                                If Not objComponentParent Is Nothing Then
                                    Dim intInstanceNumber As Short
                                    intInstanceNumber = 1

                                    ' An elliptical gear meshing with a part of its own name uses
                                    ' instance 2 for its own side, since the parent side is
                                    ' instance 1.
                                    If objC.strName = objComponentParent.strName Then
                                        intInstanceNumber = 2
                                    End If
                                    CadRoutines.AddCadGearMates(objCadAssy, objC.intNumberOfTeeth, _
                                            objComponentParent.intNumberOfTeeth, objAP.dblX * scaleCad, objAP.dblY * scaleCad, objAP.dblZ * scaleCad, _
                                            objAP.sngMateCompensateAngle, _
                                            objC.strName, intInstanceNumber, objComponentParent.strName, 1, "", strAssyName)
                                End If

                            Else
                                ' Any other gear type with a parent is mated from its instance 1
                                ' to the parent's instance 1.
                                If Not objComponentParent Is Nothing Then
                                    CadRoutines.AddCadGearMates(objCadAssy, objC.intNumberOfTeeth, _
                                             objComponentParent.intNumberOfTeeth, objAP.dblX * scaleCad, objAP.dblY * scaleCad, objAP.dblZ * scaleCad, _
                                             objAP.sngMateCompensateAngle, _
                                             objC.strName, 1, objComponentParent.strName, 1, "", strAssyName)
                                End If

                            End If

                        Case MateType.None
                            If TypeOf (objC) Is Spur Then
                                Dim objSpur As Spur
                                objSpur = CType(objC, Spur)
                                ' A spur with no mate is held at its Z by a none mate on its own
                                ' instance.
                                CadRoutines.AddCadNoneMate(objCadAssy, objAP.dblZ * scaleCad, objC.strName, "-" & objAP.intInstance.ToString & "@" & strAssyName)

                            ElseIf TypeOf (objC) Is WormGearSet Then
                                CadRoutines.AddCadNoneMate(objCadAssy, objAP.dblZ * scaleCad, objC.strName, "_worm" & "-1@" & strAssyName)
                                Dim objWormGear As WormGearSet
                                objWormGear = CType(objC, WormGearSet)
                                Dim wormrotations As Integer
                                Dim wormstart As Short
                                Dim wormRotations2 As Single

                                wormstart = 0
                                wormrotations = CType(objWormGear.dblWormLength / 2 / objWormGear.dblWormLead + 1, Short)
                                ' wormRotations2 comes from the thread count: 1, 3, 5, 7 and 9
                                ' give 90°, 2 gives 360°, 4 gives 45° and 8 gives 22.5°, all
                                ' converted to radians. Counts of 6 and 10 give 0, and any other
                                ' count leaves it at 0.
                                Select Case objWormGear.intThreads
                                    Case 1
                                        wormRotations2 = 90 * (Math.PI / 180)
                                    Case 2
                                        wormRotations2 = 360 * (Math.PI / 180)
                                    Case 3
                                        wormRotations2 = 90 * (Math.PI / 180)
                                    Case 4
                                        wormRotations2 = 45 * (Math.PI / 180)
                                    Case 5
                                        wormRotations2 = 90 * (Math.PI / 180)
                                    Case 6
                                        wormRotations2 = 0
                                    Case 7
                                        wormRotations2 = 90 * (Math.PI / 180)
                                    Case 8
                                        wormRotations2 = 22.5 * (Math.PI / 180)
                                    Case 9
                                        wormRotations2 = 90 * (Math.PI / 180)
                                    Case 10
                                        wormRotations2 = 0
                                End Select
                                ' Worm mates are added in the two "both models" modes, since only
                                ' in those modes does the placement loop add both the wheel and
                                ' the worm.
                                If objWormGear.Create_Worm_and_or_Wheel = WormGearSet.CreateWormWheel.Both_models_and_assembly Or _
                                    objWormGear.Create_Worm_and_or_Wheel = WormGearSet.CreateWormWheel.Both_models_only Then

                                    CadRoutines.AddCadWormsMates(objCadAssy, objWormGear.intNumberOfTeeth, _
                                        objWormGear.intThreads, objWormGear.Direction_Gear, objWormGear.dblCenterDistance * scaleCad, _
                                        wormRotations2, objC.strName & "_wheel-1@" & strAssyName, objC.strName & "_worm-1@" & strAssyName)
                                End If

                            ElseIf TypeOf (objC) Is ACMEScrewThreadSet Then
                                Dim objACME As ACMEScrewThreadSet
                                objACME = CType(objC, ACMEScrewThreadSet)
                                ' The ACME screw gets a none mate at its Z before the nut mates
                                ' are added.
                                CadRoutines.AddCadNoneMate(objCadAssy, objAP.dblZ * scaleCad, objACME.strName, "_screw" & "-1@" & strAssyName)
                                CadRoutines.AddCadAcmeNutMates(objCadAssy, objACME, objACME.strName & "_screw" & "-1@" & strAssyName, _
                                                objACME.strName & "_nut" & "-1@" & strAssyName)

                            ElseIf TypeOf (objC) Is CycloidalSet Then
                                Dim objCyc As CycloidalSet
                                objCyc = CType(objC, CycloidalSet)

                                If objCyc.Type_of_Set = CycloidalSet.TypeOfSet.Cycloidal_Parallel Then
                                    ' These are the same cycloidal mates as in the Gear case, but
                                    ' with the eccentric radius divided by Inch.
                                    CadRoutines.AddCadCycloidalMates(objCadAssy, objCyc, objCyc.strName & "Lobes-1@" & strAssyName, _
                                          objCyc.strName & "Pins-1@" & strAssyName, _
                                          objCyc.intLobes + 1, objCyc.intLobes, objCyc.dblEccentricRadius / objCyc.Inch)
                                Else
                                    CadRoutines.AddCadCycloidalMates(objCadAssy, objCyc, objCyc.strName & "EXT-1@" & strAssyName, _
                                      objCyc.strName & "INT-1@" & strAssyName, _
                                      objCyc.intLobes + 1, objCyc.intLobes, objCyc.dblEccentricRadius / objCyc.Inch)
                                End If

                            ElseIf TypeOf (objC) Is PlanetCarrier Then

                            Else
                                CadRoutines.AddCadNoneMate(objCadAssy, objAP.dblZ * scaleCad, objC.strName, "-" & objAP.intInstance.ToString & "@" & strAssyName)
                            End If

                        Case MateType.Bearing

                        Case MateType.Shaft
                            If TypeOf (objC) Is Spur Then
                                Dim objSpur As Spur
                                objSpur = CType(objC, Spur)

                                ' For a follower spur on a shaft mate, outside the
                                ' carrier-disabled planet mode, copies 2 onward go on a circle of
                                ' radius dblX at each planet angle: (x·s·cos θ, x·s·sin θ, −z·s).
                                ' With x = 1.5, s = 1 and θ = 120°, the copy goes to (−0.75,
                                ' 1.299). Each copy is unfixed by its "-(j+1)@" name.
                                If objAP.Gear_Type = Spur.GearType.Follower And objAssemblyGearTeq.Mode_Planet <> Spur.PlanetMode.True_Disable_for_Planet_Carrier Then

                                    ' Spurs are planet models.
                                    Dim tc As String
                                    tc = ""

                                    Dim dblTempx As Double
                                    Dim dblTempy As Double
                                    Dim j As Integer

                                    ' Add the spur models in subsequent planet positions
                                    ' You will have to move the component.

                                    For j = 0 To objAssemblyGearTeq.intPlanets - 1
                                        tc = (j + 1).ToString
                                        tc.Replace(" ", "")
                                        tc = "-" & tc & "@"

                                        If j > 0 Then
                                            dblTempx = objAP.dblX * scaleCad * Math.Cos(objAssemblyGearTeq.dblPlanetPosition(j) * (Math.PI / 180))
                                            dblTempy = objAP.dblX * scaleCad * Math.Sin(objAssemblyGearTeq.dblPlanetPosition(j) * (Math.PI / 180))

                                            ' Figured out that all planet positions contain the loades.
                                            ' Therefore, all planet postions must be unfixed.
                                            objCadAdd = AddComponentToAssembly(swApp, objCadAssy, mypath & objC.strName & strPartExtension, "Default", _
                                                             dblTempx, dblTempy, _
                                                             -objAP.dblZ * scaleCad, 0, "Z")
                                            If objCadAdd Is Nothing Then
                                                MessageBox.Show(mypath & objC.strName & strPartExtension & "  add is nothing")
                                            End If
                                            UnfixPartCad(objCadAssy, objC.strName & tc & strAssyName)
                                        End If
                                    Next

                                Else
                                    ' Add Shaft Mating

                                    If objComponentParent Is Nothing Then
                                        ' Without a parent the spur gets a none mate. With a
                                        ' parent it is shaft-mated 1:1 at its center distance to
                                        ' the parent's instance 1.
                                        CadRoutines.AddCadNoneMate(objCadAssy, objAP.dblZ * scaleCad, objC.strName, "-" & objAP.intInstance.ToString & "@" & strAssyName)
                                    Else
                                        CadRoutines.AddCadShaftMate(objCadAssy, 1, 1, objAP.dblCenterDistanceActual * scaleCad, _
                                            objAP.dblZ * scaleCad, objC.strName, "-" & objAP.intInstance.ToString & "@" & strAssyName, objComponentParent.strName, "-1@" & strAssyName, False)
                                    End If
                                End If

                            Else  'Spline or Bevel
                                ' Splines are shaft-mated using their own tooth count on both
                                ' sides, and any exception from the mate call is swallowed.
                                If TypeOf (objC) Is SplineInternal Or TypeOf (objC) Is SplineExternal Then
                                    Try
                                        CadRoutines.AddCadSplineMate(objCadAssy, objC.intNumberOfTeeth, _
                                            objC.intNumberOfTeeth, objAP.dblCenterDistanceActual * scaleCad, _
                                            objAP.dblZ * scaleCad, objC.strName, "-" & objAP.intInstance.ToString & "@" & strAssyName, objComponentParent.strName, "-1@" & strAssyName)
                                    Catch ex As Exception

                                    End Try
                                Else

                                    ' Add Shaft Mating, Bevel
                                    If Not objComponentParent Is Nothing Then
                                        ' Bevels and other types are shaft-mated to the parent's
                                        ' own instance number, passing True as the last flag where
                                        ' spurs pass False.
                                        CadRoutines.AddCadShaftMate(objCadAssy, 1, 1, objAP.dblCenterDistanceActual * scaleCad, _
                                            objAP.dblZ * scaleCad, objC.strName, "-" & (objAP.intInstance).ToString & "@" & strAssyName, objComponentParent.strName, _
                                                 "-" & (myAP.intInstance).ToString & "@" & strAssyName, True)
                                    End If

                                End If

                            End If
                    End Select
                End If
            Next

            ' j-6-2010
            ' Trying to prevent the intermittent gear mate problem.
            ' In CAD, the spurs with bearings were not mating.
            ' When the spurs were selected and moved in CAD,
            ' the gear mate showed up as changed.
            ' The purpose of this line of code is to move the components
            ' in CAD to show the gear mate.
            ' It may not work.
            Try
                ' This runs before the final save, so the saved file holds the rebuilt state. Any
                ' exception from the clear or the rebuild is ignored.
                objCadAssy.ClearSelection2(True)
                objCadAssy.EditRebuild()
            Catch ex As Exception

            End Try

            Try
                ' Saves again under the same name as the first save, now with all components and
                ' mates. Exceptions are ignored, so a failed save shows no message.
                SaveCadAssembly(objCadAssy, mypath & strAssyName)
            Catch ex As Exception

            End Try

        Else
            ' Reached when the folder disappears between the fallback check and assembly. The run
            ' ends without building the assembly, and part files already written stay on disk.
            MessageBox.Show("The folder no longer exists.  Save the GearTeq assembly in a new folder.", _
            "GearTrax", MessageBoxButtons.OK)
            Exit Sub
        End If

    End Sub

End Module
