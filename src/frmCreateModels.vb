' Builds gear part models and, optionally, a fully mated assembly in the SolidWorks CAD
' application from the in-memory gear list (colGears) and the assembly positions in
' objAssemblyGearTeq.colAssyPositions. The form's option buttons choose one of three paths in
' CreateAll. The first builds only the active component. The second builds one part per distinct
' component in the assembly positions. The third creates missing parts, opens them, starts and
' saves a new assembly, inserts parts, planet copies and the carrier plate, then adds mates by
' gear type and mate type. UpdateList previews which files will be created, reused or overwritten,
' and m_strCadFileLocation, once a folder is browsed for, replaces each component's own folder in
' every path. A "~$" companion file next to a part is treated as proof that the part is open, and
' the run stops or skips on it.
Option Explicit On

Public Class frmCreateModels
    ''' <summary>
    ''' Output folder picked in the folder browser. While it is empty, part files are looked for in
    ''' each component's own strPath and the assembly goes to the assembly path; once set, every
    ''' part, lock file and assembly path is built from it instead.
    ''' </summary>
    Private m_strCadFileLocation As String = ""

    ''' <summary>
    ''' Makes or reuses the planet carrier plate part from a numbered template and writes its sketch
    ''' and extrude dimensions from the carrier and planet data. It returns the opened SldWorks
    ''' document, or Nothing when the lock file exists, the template is missing or the part could
    ''' not be opened. strSimpleName comes back by reference so CreateAll can insert and mate the
    ''' plate under that name. The myPath argument is recomputed inside, so the caller's value does
    ''' not decide the folder.
    ''' </summary>
    Public Function ModifyCarrierPlate(ByVal objCad As Object, ByVal objCadAssy As Object, ByVal myPath As String, _
    ByVal objC As Spur, ByVal objPC As PlanetCarrier, ByVal myAP As AssyPosition, _
    ByVal mUnits As Double, ByRef strSimpleName As String) As Object

        Dim lngErrors, lngWarnings As Long
        Dim intSpokes As Integer
        Dim dblPlanetCenters As Double
        Dim strTemplatePartFileName As String = ""
        Dim strFile As String
        Dim strOtherFile As String = ""
        Dim objDoc As Object = Nothing

        ' The planet count decides how many spokes the template has, and planet 1's actual centre
        ' distance becomes the radius of the planet circle on the plate.
        intSpokes = objAssemblyGearTeq.intPlanets
        dblPlanetCenters = objAssemblyGearTeq.apPlanet_1.dblCenterDistanceActual
        ' Spoke counts above 10 are capped, so 12 planets still pick the 10-spoke template and
        ' only Angle1 to Angle9 are written.
        If intSpokes > 10 Then intSpokes = 10

        ' With no output folder chosen, the plate goes into the folder of the gear objC, with a
        ' trailing backslash added when absent: strPath "D:\Work" becomes "D:\Work\". Otherwise
        ' the chosen folder is used the same way.
        If m_strCadFileLocation = "" Then
            If Microsoft.VisualBasic.Right(objC.strPath, 1) <> "\" Then
                myPath = objC.strPath & "\"
            Else
                myPath = objC.strPath
            End If
            strOtherFile = objAssemblyGearTeq.strAssyPath
        Else
            If Microsoft.VisualBasic.Right(m_strCadFileLocation, 1) <> "\" Then
                myPath = m_strCadFileLocation & "\"
            Else
                myPath = m_strCadFileLocation
            End If
            strOtherFile = m_strCadFileLocation
        End If

        ' The status strip is repainted at once so the message appears before the CAD calls below
        ' start.
        txtMessage.Text = "Modifying the generic carrier plate."
        StatusStrip1.Refresh()
        Dim doc As SldWorks.ModelDoc
        Dim sld As SldWorks.SldWorks = objCad
        ' Silent-open option, used only by the OpenDoc6 branch for lower CAD revisions.
        Dim intIsSilent As Short = swOpenDocOptions_e.swOpenDocOptions_Silent
        Dim intConfigNumber As Short
        Dim intType As Short = 2
        intConfigNumber = 0
        ' The template is chosen by spoke count from the program's startup folder: 3 spokes give
        ' "CarrierPlate03" and 10 give "CarrierPlate010", each followed by strPartExtension.
        strTemplatePartFileName = System.Windows.Forms.Application.StartupPath & "\Documents\SolidWorks files\CarrierPlate0" & intSpokes.ToString & strPartExtension
        Dim strPartFileName As String = ""
        Dim strSketchName As String = ""
        Dim k As Short = 0

        ' The part is named after the carrier's simple name, so repeated runs work on the same
        ' file in myPath.
        strSimpleName = objPC.strNameFromFullPathName
        strPartFileName = myPath & strSimpleName & strPartExtension
        ' strSketchName holds the "~$" companion name of the carrier part. If that file exists,
        ' the method stops with a message before the part file is touched.
        strSketchName = myPath & "~$" & strSimpleName & strPartExtension
        If System.IO.File.Exists(strSketchName) Then
            MessageBox.Show("The carrier plate is current being used by SOLIDWORKS or the '~$' file has not been removed. " & strSketchName, "GearTrax", MessageBoxButtons.OK)
            Return Nothing
        End If

        ' An existing carrier part is kept and only its dimensions are rewritten; the template is
        ' copied only when no part of that name exists yet. A missing template shows its full path
        ' and returns Nothing.
        If System.IO.File.Exists(strTemplatePartFileName) Then
            If System.IO.File.Exists(strPartFileName) = False Then
                System.IO.File.Copy(strTemplatePartFileName, strPartFileName)
            End If
        Else
            MessageBox.Show("GearTeq could not locate the carrier plate template file. " & strTemplatePartFileName, "GearTrax", MessageBoxButtons.OK)
            Return Nothing
        End If

        Pause(500)
        ' Revisions above 15 open the part through a DocumentSpecification with OpenDoc7, as an
        ' editable, silent part document; lower revisions use OpenDoc6 with the silent option and
        ' report into lngErrors and lngWarnings.
        If CadRoutines.swRevisionNumber(objCad) > 15 Then
            Dim DocSpec As SldWorks.DocumentSpecification
            DocSpec = sld.GetOpenDocSpec(strPartFileName)
            strFile = DocSpec.FileName
            DocSpec.DocumentType = SwConst.swDocumentTypes_e.swDocPART
            DocSpec.ViewOnly = False
            DocSpec.Silent = True
            doc = sld.OpenDoc7(DocSpec)
        Else
            doc = sld.OpenDoc6(strPartFileName, swDocumentTypes_e.swDocPART, intIsSilent, "", lngErrors, lngWarnings)
        End If

        ' Every template must define PlanetRadius and BlankDiameter in Sketch1, D1 in Extrude1,
        ' and Angle1 up to Angle(spokes-1) in Sketch1, because these names are written without
        ' checks.
        If Not doc Is Nothing Then
            ' Each length is divided by objPC.Inch and multiplied by mUnits before going into
            ' SystemValue: a value of 60 with Inch 2 and mUnits 0.5 writes 15.
            doc.Parameter("PlanetRadius@Sketch1").SystemValue = dblPlanetCenters / objPC.Inch * mUnits
            doc.Parameter("BlankDiameter@Sketch1").SystemValue = objPC.dblCarrierOD / objPC.Inch * mUnits
            doc.Parameter("D1@Extrude1").SystemValue = objPC.dblCarrierThickness / objPC.Inch * mUnits

            Dim dblAngle1 As Double = 0.0
            ' Each AngleK is the gap between planet K and planet K-1 in dblPlanetPosition, turned
            ' from degrees into radians. Planets at 0, 120 and 240 degrees give Angle1 = Angle2 =
            ' 120 degrees, about 2.094 rad. With a single planet the loop does not run.
            For k = 1 To intSpokes - 1
                dblAngle1 = objAssemblyGearTeq.dblPlanetPosition(k) - objAssemblyGearTeq.dblPlanetPosition(k - 1)
                doc.Parameter("Angle" & k.ToString & "@Sketch1").SystemValue = dblAngle1 * (Math.PI / 180)
            Next

            ' SaveSilent writes the changed dimensions back to the part file, which CreateAll
            ' later inserts into the assembly by path.
            If Not doc Is Nothing Then
                doc.SaveSilent()
            End If
        End If

        ' The open document is returned; CreateAll treats Nothing as a reason to stop before any
        ' assembly is started.
        Return doc
    End Function

    ''' <summary>
    ''' Fills txtExistingFiles with a preview of the part files the chosen option will create, reuse
    ''' or overwrite, testing each expected path with DetermineIfFileExists. intModels is
    ''' cboModelCreate's index: 0 reports existing files as used, 1 and 2 as overwritten. Worm sets
    ''' map to name_worm and name_wheel, and other components map to their own name. Only the form
    ''' load and a new folder choice call it, so changing an option or the combo does not refresh
    ''' the preview.
    ''' </summary>
    Private Sub UpdateList(ByVal intModels As Short)
        Dim blnExists As Boolean
        Dim objC As Object
        Dim strMessageE As String = ""
        Dim strMessageP As String = ""
        Dim strMessageC As String = ""
        Dim strFilePath As String = ""
        Dim strBackupFile As String
        Dim objW As WormGearSet
        Dim strSketchName As String
        Dim sName As String

        ' With no assembly positions, the method leaves the earlier text in place and lists
        ' nothing.
        If objAssemblyGearTeq.colAssyPositions.Count = 0 Then Exit Sub
        ' Active-model option: only objGearTeq.ActiveObject is reported, with a trailing backslash
        ' always appended to the folder.
        If optCreateActiveModel.Checked Then
            objC = objGearTeq.ActiveObject
            If m_strCadFileLocation = "" Then
                strFilePath = objC.strPath & "\"
            Else
                strFilePath = m_strCadFileLocation & "\"
            End If
            ' A worm set gives up to two entries, chosen by Create_Worm_and_or_Wheel: Worm_Only
            ' lists only _worm, Wheel_Only only _wheel, and Both_models_only lists both.
            If TypeOf (objC) Is WormGearSet Then
                objW = objC
                sName = objW.strName & "_worm"
                If objW.Create_Worm_and_or_Wheel = WormGearSet.CreateWormWheel.Both_models_only Or _
                objW.Create_Worm_and_or_Wheel = WormGearSet.CreateWormWheel.Worm_Only Then
                    blnExists = DetermineIfFileExists(strFilePath & sName & strPartExtension)
                    strMessageE = "The following component will be created but not saved to a CAD file:" & vbCrLf & _
                    strFilePath & sName & strPartExtension
                End If
                If objW.Create_Worm_and_or_Wheel = WormGearSet.CreateWormWheel.Both_models_only Or _
                objW.Create_Worm_and_or_Wheel = WormGearSet.CreateWormWheel.Wheel_Only Then
                    sName = objW.strName & "_wheel"
                    blnExists = DetermineIfFileExists(strFilePath & sName & strPartExtension)
                    If strMessageE = "" Then
                        strMessageE = "The following existing component(s) will be used:" & vbCrLf & _
                                strFilePath & sName & strPartExtension
                    Else
                        strMessageE = strMessageE & vbCrLf & strFilePath & sName & strPartExtension
                    End If
                End If
            Else
                ' Any other component type gives a single entry under its bare name.
                blnExists = DetermineIfFileExists(strFilePath & objC.strname & strPartExtension)
                strMessageE = "The following component will be created but not saved to a CAD file:" & vbCrLf & _
                                    objC.strname
            End If
            ' The combo's choice only affects the full-create option, so it is disabled for the
            ' active-model and all-models options.
            cboModelCreate.Enabled = False
        ElseIf optCreateAllModels.Checked Then
            ' All-models option: every gear in colGears is checked. Files already on disk go under
            ' the overwritten heading and missing ones under the created heading.
            For Each objC In colGears
                If m_strCadFileLocation = "" Then
                    strFilePath = objC.strPath & "\"
                Else
                    strFilePath = m_strCadFileLocation & "\"
                End If

                If TypeOf (objC) Is WormGearSet Then
                    objW = objC
                    strBackupFile = objW.strName & "_worm"
                    ' Each list gets its heading only with its first entry, and later entries are
                    ' appended one per line.
                    If objW.Create_Worm_and_or_Wheel = WormGearSet.CreateWormWheel.Both_models_only Or _
                    objW.Create_Worm_and_or_Wheel = WormGearSet.CreateWormWheel.Worm_Only Then
                        blnExists = DetermineIfFileExists(strFilePath & strBackupFile & strPartExtension)
                        If blnExists = True Then
                            If strMessageE = "" Then
                                strMessageE = "The following existing component(s) will be overwritten:" & vbCrLf & _
                                        strFilePath & strBackupFile & strPartExtension
                            Else
                                strMessageE = strMessageE & vbCrLf & strFilePath & strBackupFile & strPartExtension
                            End If
                        Else
                            If strMessageC = "" Then
                                strMessageC = "The following component(s) will be created:"
                                strMessageC = strMessageC & vbCrLf & strFilePath & strBackupFile & strPartExtension
                            Else
                                strMessageC = strMessageC & vbCrLf & strFilePath & strBackupFile & strPartExtension
                            End If
                        End If
                    End If
                    If objW.Create_Worm_and_or_Wheel = WormGearSet.CreateWormWheel.Both_models_only Or _
                    objW.Create_Worm_and_or_Wheel = WormGearSet.CreateWormWheel.Wheel_Only Then
                        strBackupFile = objW.strName & "_wheel"
                        blnExists = DetermineIfFileExists(strFilePath & strBackupFile & strPartExtension)
                        If blnExists = True Then
                            If strMessageE = "" Then
                                strMessageE = "The following existing component(s) will be overwritten:" & vbCrLf & _
                                        strFilePath & strBackupFile & strPartExtension
                            Else
                                strMessageE = strMessageE & vbCrLf & strFilePath & strBackupFile & strPartExtension
                            End If
                        Else
                            If strMessageC = "" Then
                                strMessageC = "The following component(s) will be created:"
                                strMessageC = strMessageC & vbCrLf & strFilePath & strBackupFile & strPartExtension
                            Else
                                strMessageC = strMessageC & vbCrLf & strFilePath & strBackupFile & strPartExtension
                            End If
                        End If
                    End If
                Else
                    ' Non-worm components are listed only when Component_Exists returns False for
                    ' their name.
                    blnExists = DetermineIfFileExists(strFilePath & objC.strname & strPartExtension)
                    If objAssemblyGearTeq.Component_Exists(objC.strName) = False Then
                        If blnExists = True Then
                            If strMessageE = "" Then
                                strMessageE = "The following existing component(s) will be overwritten:" & vbCrLf & _
                                        strFilePath & objC.strname & strPartExtension
                            Else
                                strMessageE = strMessageE & vbCrLf & strFilePath & objC.strname & strPartExtension
                            End If
                        Else
                            If strMessageC = "" Then
                                strMessageC = "The following component(s) will be created:"
                                strMessageC = strMessageC & vbCrLf & strFilePath & objC.strname & strPartExtension
                            Else
                                strMessageC = strMessageC & vbCrLf & strFilePath & objC.strname & strPartExtension
                            End If
                        End If
                    End If
                End If
            Next
            cboModelCreate.Enabled = False
        Else
            ' Full-create option: the combo is enabled and intModels decides both the wording and
            ' which files count.
            cboModelCreate.Enabled = True
            Select Case intModels
                Case 0
                    ' Index 0 calls existing files "used", in line with CreateAll, which at index
                    ' 0 builds only parts whose files are missing.
                    For Each objC In colGears
                        If m_strCadFileLocation = "" Then
                            strFilePath = objC.strPath & "\"
                        Else
                            strFilePath = m_strCadFileLocation & "\"
                        End If
                        If TypeOf (objC) Is WormGearSet Then
                            objW = objC
                            strSketchName = objW.strName & "_worm"
                            If objW.Create_Worm_and_or_Wheel = WormGearSet.CreateWormWheel.Both_models_only Or _
                            objW.Create_Worm_and_or_Wheel = WormGearSet.CreateWormWheel.Worm_Only Then
                                blnExists = DetermineIfFileExists(strFilePath & strSketchName & strPartExtension)
                                If blnExists Then
                                    If strMessageE = "" Then
                                        strMessageE = "The following existing component(s) will be used:" & vbCrLf & _
                                        strFilePath & strSketchName & strPartExtension
                                    Else
                                        strMessageE = strMessageE & vbCrLf & strFilePath & strSketchName & strPartExtension
                                    End If
                                Else
                                    If strMessageC = "" Then
                                        strMessageC = "The following component(s) will be created:"
                                        strMessageC = strMessageC & vbCrLf & strFilePath & strSketchName & strPartExtension
                                    Else
                                        strMessageC = strMessageC & vbCrLf & strFilePath & strSketchName & strPartExtension
                                    End If
                                End If
                            End If
                            If objW.Create_Worm_and_or_Wheel = WormGearSet.CreateWormWheel.Both_models_only Or _
                            objW.Create_Worm_and_or_Wheel = WormGearSet.CreateWormWheel.Wheel_Only Then
                                strSketchName = objW.strName & "_wheel"
                                blnExists = DetermineIfFileExists(strFilePath & strSketchName & strPartExtension)
                                If blnExists Then
                                    If strMessageE = "" Then
                                        strMessageE = "The following existing component(s) will be used:" & vbCrLf & _
                                        strFilePath & strSketchName & strPartExtension
                                    Else
                                        strMessageE = strMessageE & vbCrLf & strFilePath & strSketchName & strPartExtension
                                    End If
                                Else
                                    If strMessageC = "" Then
                                        strMessageC = "The following component(s) will be created:"
                                        strMessageC = strMessageC & vbCrLf & strFilePath & strSketchName & strPartExtension
                                    Else
                                        strMessageC = strMessageC & vbCrLf & strFilePath & strSketchName & strPartExtension
                                    End If
                                End If
                            End If
                        ElseIf TypeOf (objC) Is ACMEScrewThreadSet Then
                            ' ACME sets are tested only for their _nut file here, and no line is
                            ' added to either list for them.
                            blnExists = DetermineIfFileExists(strFilePath & objC.strname & "_nut" & strPartExtension)
                        Else
                            blnExists = DetermineIfFileExists(strFilePath & objC.strname & strPartExtension)
                            If objAssemblyGearTeq.Component_Exists(objC.strName) = False Then
                                If blnExists Then
                                    If strMessageE = "" Then
                                        strMessageE = "The following existing component(s) will be used:" & vbCrLf & _
                                        strFilePath & objC.strname & strPartExtension
                                    Else
                                        strMessageE = strMessageE & vbCrLf & strFilePath & objC.strname & strPartExtension
                                    End If
                                Else
                                    If strMessageC = "" Then
                                        strMessageC = "The following component(s) will be created:"
                                        strMessageC = strMessageC & vbCrLf & strFilePath & objC.strname & strPartExtension
                                    Else
                                        strMessageC = strMessageC & vbCrLf & strFilePath & objC.strname & strPartExtension
                                    End If
                                End If
                            End If
                        End If
                    Next
                ' Indexes 1 and 2 call existing files "overwritten", since CreateAll at these
                ' indexes rebuilds every part whether or not its file exists.
                Case 1, 2
                    For Each objC In colGears
                        If m_strCadFileLocation = "" Then
                            strFilePath = objC.strPath & "\"
                        Else
                            strFilePath = m_strCadFileLocation & "\"
                        End If
                        If TypeOf (objC) Is WormGearSet Then
                            objW = objC
                            strBackupFile = objW.strName & "_worm"
                            If objW.Create_Worm_and_or_Wheel = WormGearSet.CreateWormWheel.Both_models_only Or objW.Create_Worm_and_or_Wheel = WormGearSet.CreateWormWheel.Worm_Only Then
                                If objW.Create_Worm_and_or_Wheel = WormGearSet.CreateWormWheel.Both_models_only Or objW.Create_Worm_and_or_Wheel = WormGearSet.CreateWormWheel.Worm_Only Then
                                    blnExists = DetermineIfFileExists(strFilePath & strBackupFile & strPartExtension)
                                    If blnExists = True Then
                                        If strMessageE = "" Then
                                            strMessageE = "The following existing component(s) will be overwritten:" & vbCrLf & _
                                                    strFilePath & strBackupFile & strPartExtension
                                        Else
                                            strMessageE = strMessageE & vbCrLf & strFilePath & strBackupFile & strPartExtension
                                        End If
                                    Else
                                        If strMessageC = "" Then
                                            strMessageC = "The following component(s) will be created:"
                                            strMessageC = strMessageC & vbCrLf & strFilePath & strBackupFile & strPartExtension
                                        Else
                                            strMessageC = strMessageC & vbCrLf & strFilePath & strBackupFile & strPartExtension
                                        End If
                                    End If
                                End If
                                If objW.Create_Worm_and_or_Wheel = WormGearSet.CreateWormWheel.Both_models_only Or objW.Create_Worm_and_or_Wheel = WormGearSet.CreateWormWheel.Wheel_Only Then
                                    strBackupFile = objW.strName & "_wheel"
                                    blnExists = DetermineIfFileExists(strFilePath & strBackupFile & strPartExtension)
                                    If blnExists = True Then
                                        If strMessageE = "" Then
                                            strMessageE = "The following existing component(s) will be overwritten:" & vbCrLf & _
                                                    strFilePath & strBackupFile & strPartExtension
                                        Else
                                            strMessageE = strMessageE & vbCrLf & strFilePath & strBackupFile & strPartExtension
                                        End If
                                    Else
                                        If strMessageC = "" Then
                                            strMessageC = "The following component(s) will be created:"
                                            strMessageC = strMessageC & vbCrLf & strFilePath & strBackupFile & strPartExtension
                                        Else
                                            strMessageC = strMessageC & vbCrLf & strFilePath & strBackupFile & strPartExtension
                                        End If
                                    End If
                                End If
                            End If
                        ElseIf objAssemblyGearTeq.Component_Exists(objC.strName) = False Then
                            ' Only components not reported by Component_Exists are checked, under
                            ' their bare name.
                            blnExists = DetermineIfFileExists(strFilePath & objC.strname & strPartExtension)
                            If blnExists Then
                                If strMessageE = "" Then
                                    strMessageE = "The following component(s) will be overwritten:" & vbCrLf & _
                                            objC.strPath & "\" & objC.strname & strPartExtension
                                Else
                                    strMessageE = strMessageE & vbCrLf & strFilePath & objC.strname & strPartExtension
                                End If
                            Else
                                If strMessageC = "" Then
                                    strMessageC = "The following component(s) will be created:"
                                    strMessageC = strMessageC & vbCrLf & strFilePath & objC.strname & strPartExtension
                                Else
                                    strMessageC = strMessageC & vbCrLf & strFilePath & objC.strname & strPartExtension
                                End If
                            End If
                        End If
                    Next
            End Select
        End If
        ' The three lists are joined by line breaks; strMessageP stays empty, so a blank line
        ' separates the existing and created lists.
        Me.txtExistingFiles.Text = strMessageE & vbCrLf & strMessageP & vbCrLf & strMessageC
    End Sub


    ''' <summary>
    ''' Starts the whole run. CreateAll closes the form itself on its finishing paths but leaves it
    ''' open when it stops on an error.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        CreateAll()
    End Sub

    ''' <summary>
    ''' Carries out the option picked on the form. The active-model option delegates to
    ''' CreateActiveComponent, and the all-models option builds one part per distinct component
    ''' name. The full option checks for open or unsaved files, creates parts, opens them, starts a
    ''' new assembly, inserts parts and planet copies, adds mates, rebuilds and saves. Inserted
    ''' parts are found again by the pattern name-instance@assembly, so insertion names and mate
    ''' names must agree.
    ''' </summary>
    Private Sub CreateAll()
        Dim strPath As String = ""
        Dim blnA As Boolean
        Dim objSpur As Spur
        Dim objSun, objRing, objPlanet, objP2 As Spur
        Dim objAssyPos, objAP As AssyPosition
        Dim objComp As Object
        Dim strTemp As String
        Dim intNext, intP As Integer
        Dim colSheetNames As Microsoft.VisualBasic.Collection
        Dim sngCADScale As Double = 1
        Dim objSplineInternal As SplineInternal
        Dim strMessageE As String = ""
        Dim strSketchName As String
        Dim dblAngle As Double
        Dim objW As WormGearSet
        Dim objWT As WormGearSet
        Dim dblPartAngle As Double
        Dim objA As ACMEScrewThreadSet
        Dim objP As PlanetCarrier
        Dim objPC As PlanetCarrier
        Dim dblX, dblY As Double
        Dim strRingName As String
        Dim ap2 As AssyPosition
        Dim bevelGearA1, bevelGearA2 As Bevel
        Dim spurGear As Spur
        Dim strSketch, strPartAButtonName As String
        Dim ap3 As AssyPosition
        Dim obj3 As AssyPosition
        Dim obj4 As Object
        Dim blnRightHand As Boolean
        Dim dblP As Double
        Dim objWom As WormGearSet
        Dim sngWormAngle As Single
        Dim sngWormStartAngle As Single
        Dim objACME As ACMEScrewThreadSet
        Dim objSpur1, objSpur2, objSpur3 As Spur
        Dim K As Integer
        Dim intNewAssy As Integer
        Dim strFiles As String = ""
        Dim str As String
        Dim S As Short
        Dim strCADPath As String = ""
        Dim strCADPath1 As String = ""
        Dim strOpenCADFiles As String = ""
        Dim objCad As SldWorks.SldWorks
        Dim lngErrors, lngWarnings As Long
        Dim strArray(100) As String
        Dim strAssemblySimpleName As String = ""
        Dim blnIRing, blnIRingF As Boolean
        Dim blnReturnWt, blnReturnWm As Boolean
        Dim intI As Integer
        Dim strT As String
        Dim dblR1 As Double
        Dim intNT, intNR As Short
        Dim sngRingAngle As Single
        Dim objAP2 As AssyPosition
        Dim objC2 As Object
        Dim objPlanetPart As Object
        Dim dblPlanetCtrDist, dblPlanetPosX, dblPlanetPosY As Double
        Dim intPlanetSet As Short
        Dim apSunPos, apRingPos, apPlanet1Pos, apPlanet2Pos, apCarrierPos As AssyPosition
        Dim blnClosePart As Boolean

        objComp = Nothing
        ' A CAD session is fetched up front; the part-opening stage fetches it again only when
        ' this returned Nothing.
        objCad = CadRoutines.GetCAD
        ' blnCreatingModel is raised for the run and blnDoNotRecalculate is cleared; the
        ' active-model path restores both before it closes the form.
        objGearTeq.blnCreatingModel = True
        blnDoNotRecalculate = False
        If optCreateActiveModel.Checked = True Then
            ' The form-level active component and position are passed in, and strFiles is still
            ' empty here, so the name argument is an empty string.
            CreateActiveComponent(objActiveComponent, objActivePosition, strFiles)
            Close()
            objGearTeq.blnCreatingModel = False
            blnDoNotRecalculate = True
            Exit Sub
        End If

        txtMessage.Text = "Creating components and/or assembly"
        StatusStrip1.Refresh()

        blnA = False
        ' colSheetNames records component names already handled, so a component placed at several
        ' positions is built only once. In the full path it is first seeded with names whose files
        ' are open.
        colSheetNames = New Microsoft.VisualBasic.Collection

        ' All-models option: parts are built straight from the assembly positions, without the
        ' open-file, unsaved-data or folder checks of the full path, and no assembly is made.
        If optCreateAllModels.Checked = True Then
            For Each ap As AssyPosition In objAssemblyGearTeq.colAssyPositions
                objComp = ap.objComponent
                blnA = False
                ' Linear search through the handled names; a match means this position's component
                ' was already built.
                For Each str In colSheetNames
                    If str = objComp.strname Then
                        blnA = True
                        Exit For
                    End If
                Next
                If blnA = False Then
                    colSheetNames.Add(objComp.strname)
                    txtMessage.Text = "Creating " & objComp.strName
                    StatusStrip1.Refresh()

                    blnClosePart = False
                    ' Worm sets build the wheel unless Worm_Only is set and the worm unless
                    ' Wheel_Only is set. blnClosePart starts True and drops to False when a
                    ' CreatePartInCad call fails.
                    If TypeOf (objComp) Is WormGearSet Then
                        objW = objComp
                        blnClosePart = True
                        If objW.Create_Worm_and_or_Wheel <> WormGearSet.CreateWormWheel.Worm_Only Then
                            ' Cavity-cut wheels are built by CreateAdvanceWormGearRev1 in the
                            ' startup folder, and since its result is not read, blnClosePart stays
                            ' True for them.
                            If objW.Wheel_Cut_Method = WormGearSet.CutMethod.Cavity Then
                                CadRoutines.CreateAdvanceWormGearRev1(objComp, ap, "", System.Windows.Forms.Application.StartupPath)
                            Else
                                blnClosePart = CadRoutines.CreatePartInCad(objComp, ap, strFiles, 1)
                            End If
                        End If
                        If objW.Create_Worm_and_or_Wheel <> WormGearSet.CreateWormWheel.Wheel_Only Then
                            If CadRoutines.CreatePartInCad(objComp, ap, "", 2) = False Then blnClosePart = False
                        End If
                    ElseIf TypeOf (objComp) Is ACMEScrewThreadSet Then
                        ' ACME sets build the nut (mode 10) and then the screw (mode 11); only the
                        ' screw's result ends up in blnClosePart.
                        blnClosePart = CadRoutines.CreatePartInCad(objComp, ap, "", 10)
                        blnClosePart = CadRoutines.CreatePartInCad(objComp, ap, "", 11)
                    Else
                        ' Joined part sides are skipped before any CAD call. Because the name was
                        ' already added to colSheetNames, later positions with the same name are
                        ' skipped as well.
                        If ap.Mate_Type = MateType.Joined_Part_Side_1 Or ap.Mate_Type = MateType.Joined_Part_Side_2 Then
                            Continue For
                        End If
                        blnClosePart = CadRoutines.CreatePartInCad(objComp, ap, strFiles, 0)
                    End If
                    ' A failure only shows a message and the loop moves on to the next position;
                    ' joined-part positions get no message.
                    If blnClosePart = False Then
                        If ap.Mate_Type = MateType.Joined_Part_Side_1 Or ap.Mate_Type = MateType.Joined_Part_Side_2 Then
                            Continue For
                        End If
                        MessageBox.Show(objComp.strName & " was not created in CAD.", "GearTrax", MessageBoxButtons.OK)
                    End If
                End If
            Next
            ' Ends here without building or saving an assembly.
            objGearTeq.blnCreatingModel = False
            Close()
            Exit Sub
        End If

        ' With the full option and a combo index above 0, every gear's "~$" lock file is looked
        ' for first. If any exist, the run stops before anything is rebuilt and lists the open
        ' files.
        If optCreateAll.Checked = True And cboModelCreate.SelectedIndex > 0 Then
            blnA = False
            strOpenCADFiles = ""
            For Each objComp In colGears
                If m_strCadFileLocation = "" Then
                    If Microsoft.VisualBasic.Right(objComp.strPath, 1) <> "\" Then
                        strCADPath = objComp.strPath & "\"
                    Else
                        strCADPath = objComp.strPath
                    End If
                    strPath = objAssemblyGearTeq.strAssyPath
                Else
                    If Microsoft.VisualBasic.Right(m_strCadFileLocation, 1) <> "\" Then
                        strCADPath = m_strCadFileLocation & "\"
                    Else
                        strCADPath = m_strCadFileLocation
                    End If
                    strCADPath = m_strCadFileLocation & "\"
                    strPath = m_strCadFileLocation
                End If
                ' Lock files are tested under the bare component name, e.g. "~$Pinion" plus
                ' strPartExtension in the resolved folder.
                blnA = DetermineIfFileExists(strCADPath & "~$" + objComp.strName & strPartExtension)
                If blnA = True Then
                    strOpenCADFiles = strOpenCADFiles & strCADPath & objComp.strName & strPartExtension & vbCrLf
                End If
            Next
            If strOpenCADFiles <> "" Then
                MessageBox.Show("The following CAD files are open:" & vbCrLf & strOpenCADFiles & vbCrLf & "Close the files and try again.", _
                        "GearTrax", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
                objGearTeq.blnCreatingModel = False
                Exit Sub
            End If
        End If

        If optCreateAll.Checked = True Then
            ' With no positions there is nothing to place, so the run ends without a message.
            If objAssemblyGearTeq.colAssyPositions.Count = 0 Then
                objGearTeq.blnCreatingModel = False
                Exit Sub
            End If
            ' Positions 1 and 2, when present, have their mate compensation angle set to 0 before
            ' anything is placed. objAssyPos is left pointing at the last of them and is later
            ' passed to ModifyCarrierPlate.
            objAssyPos = objAssemblyGearTeq.colAssyPositions(1)
            objAssyPos.sngMateCompensateAngle = 0
            If objAssemblyGearTeq.colAssyPositions.Count > 1 Then
                objAssyPos = objAssemblyGearTeq.colAssyPositions(2)
                objAssyPos.sngMateCompensateAngle = 0
            End If

            strMessageE = ""
            ' Any gear other than the planet carrier whose IsDirty is set is listed, and the run
            ' stops until those components are saved.
            For Each objComp In colGears
                If Not TypeOf (objComp) Is PlanetCarrier Then
                    If objComp.IsDirty Then
                        strMessageE = strMessageE + objComp.strName + vbCrLf
                    End If
                End If
            Next
            If strMessageE <> "" Then
                strMessageE = "The follower GearTeq components need to be saved to file:" & vbCrLf & _
                strMessageE & vbCrLf & "Please save before creating in CAD."
                MessageBox.Show(strMessageE, "GearTrax", MessageBoxButtons.OK)
                objGearTeq.blnCreatingModel = False
                Exit Sub
            End If

            ' An assembly name without a backslash is taken as never saved. Only the message is
            ' shown, and the method falls through to Ready and Close.
            If InStr(objAssemblyGearTeq.strFullAssyName, "\") < 1 Then
                MessageBox.Show("Please save the GearTeq assembly before modeling in CAD.", "GearTrax", MessageBoxButtons.OK)
                txtMessage.Text = "Ready"
            Else
                ' The saved assembly's simple name is the base for the new CAD assembly file name.
                strAssemblySimpleName = objAssemblyGearTeq.strSimpleAssyName

                Dim blnExists As Boolean = False
                Dim strOtherFile As String = ""
                Dim objDoc As Object
                ' First pass: any part whose "~$" lock file exists is put into colSheetNames. Worm
                ' files are added with their _worm or _wheel suffix and ACME sets under the bare
                ' name, so matching names are treated as handled by the creation pass.
                For Each objAP In objAssemblyGearTeq.colAssyPositions
                    objComp = objAP.objComponent
                    ' A position with no component takes the output-folder branch for its path and
                    ' skips the lock tests.
                    If m_strCadFileLocation = "" AndAlso Not objComp Is Nothing Then
                        If Microsoft.VisualBasic.Right(objComp.strPath, 1) <> "\" Then
                            strOtherFile = objComp.strPath & "\"
                        Else
                            strOtherFile = objComp.strPath
                        End If
                        strPath = objAssemblyGearTeq.strAssyPath
                    Else
                        If Microsoft.VisualBasic.Right(m_strCadFileLocation, 1) <> "\" Then
                            strOtherFile = m_strCadFileLocation & "\"
                        Else
                            strOtherFile = m_strCadFileLocation
                        End If
                        strOtherFile = m_strCadFileLocation & "\"
                        strPath = m_strCadFileLocation
                    End If
                    If Not objComp Is Nothing Then
                        If TypeOf (objComp) Is ACMEScrewThreadSet Then
                            If DetermineIfFileExists(strOtherFile & "~$" + objComp.strName + "_nut" + strPartExtension) Then
                                colSheetNames.Add(objComp.strname)
                            End If
                        ElseIf TypeOf (objComp) Is WormGearSet Then
                            If DetermineIfFileExists(strOtherFile & "~$" + objComp.strName + "_worm" & strPartExtension) Then
                                colSheetNames.Add(objComp.strname + "_worm")
                            End If
                            If DetermineIfFileExists(strOtherFile & "~$" + objComp.strName + "_wheel" & strPartExtension) Then
                                colSheetNames.Add(objComp.strname + "_wheel")
                            End If
                        ElseIf DetermineIfFileExists(strOtherFile & "~$" + objComp.strName & strPartExtension) Then
                            colSheetNames.Add(objComp.strname)
                        End If
                    End If
                Next
                'The following code make sure the parts are created in CAD.
                Dim intX As Short
                Dim strPartFile As String
                Dim objCT As WormGearSet

                ' Second pass: each distinct component name not yet in colSheetNames is created in
                ' CAD, except the planet carrier, which ModifyCarrierPlate builds later from a
                ' template.
                For Each objAP In objAssemblyGearTeq.colAssyPositions
                    objComp = objAP.objComponent
                    blnA = False
                    For Each str In colSheetNames
                        If str = objComp.strname Then
                            blnA = True
                            Exit For
                        End If
                    Next
                    If blnA = False Then
                        colSheetNames.Add(objComp.strname)
                        ' The carrier's name is still added to colSheetNames, so it is never built
                        ' through CreatePartInCad.
                        If Not TypeOf (objComp) Is PlanetCarrier Then
                            If m_strCadFileLocation = "" Then
                                If Microsoft.VisualBasic.Right(objComp.strPath, 1) <> "\" Then
                                    strOtherFile = objComp.strPath & "\"
                                Else
                                    strOtherFile = objComp.strPath
                                End If
                                strPath = objAssemblyGearTeq.strAssyPath
                            Else
                                If Microsoft.VisualBasic.Right(m_strCadFileLocation, 1) <> "\" Then
                                    strOtherFile = m_strCadFileLocation & "\"
                                Else
                                    strOtherFile = m_strCadFileLocation
                                End If
                                strOtherFile = m_strCadFileLocation & "\"
                                strPath = m_strCadFileLocation
                            End If
                            ' Index 0, or no selection, creates only parts whose files are
                            ' missing. blnReturnWt covers the wheel, the screw or the single part,
                            ' blnReturnWm covers the worm or the nut, and intX is how many files
                            ' the component has.
                            If cboModelCreate.SelectedIndex < 1 Then
                                intX = 1
                                If TypeOf (objComp) Is WormGearSet Then
                                    objCT = objComp
                                    strPartFile = objCT.strName
                                    ' The worm-set flags are refreshed only for the files
                                    ' Create_Worm_and_or_Wheel asks for.
                                    If objCT.Create_Worm_and_or_Wheel = WormGearSet.CreateWormWheel.Both_models_only Or _
                                    objCT.Create_Worm_and_or_Wheel = WormGearSet.CreateWormWheel.Wheel_Only Then
                                        strPartFile = strPartFile & "_wheel"
                                        blnReturnWt = DetermineIfFileExists(strOtherFile & strPartFile & strPartExtension)
                                    End If
                                    If objCT.Create_Worm_and_or_Wheel = WormGearSet.CreateWormWheel.Both_models_only Or _
                                    objCT.Create_Worm_and_or_Wheel = WormGearSet.CreateWormWheel.Worm_Only Then
                                        strPartFile = objCT.strName
                                        strPartFile = strPartFile & "_worm"
                                        blnReturnWm = DetermineIfFileExists(strOtherFile & strPartFile & strPartExtension)
                                    End If
                                    intX = 2
                                ElseIf TypeOf (objComp) Is ACMEScrewThreadSet Then
                                    strPartFile = objComp.strName
                                    strPartFile = strPartFile & "_screw"
                                    blnReturnWt = DetermineIfFileExists(strOtherFile & strPartFile & strPartExtension)
                                    strPartFile = objComp.strName
                                    strPartFile = strPartFile & "_nut"
                                    blnReturnWm = DetermineIfFileExists(strOtherFile & strPartFile & strPartExtension)
                                    intX = 2
                                Else
                                    blnReturnWt = DetermineIfFileExists(strOtherFile & objComp.strName & strPartExtension)
                                    intX = 1
                                End If
                                ' Pass S = 1 handles the first file and S = 2 the second; a pass
                                ' is skipped when its file already exists.
                                For S = 1 To intX
                                    If S = 1 And blnReturnWt = True Then
                                        Continue For
                                    ElseIf S = 2 And blnReturnWm = True Then
                                        Continue For
                                    End If

                                    ' Only positions whose mate type is Belt_or_Chain, Gear, None
                                    ' or Shaft get parts built; other mate types skip creation for
                                    ' this component.
                                    Select Case objAP.Mate_Type
                                        Case MateType.Belt_or_Chain, MateType.Gear, MateType.None, MateType.Shaft
                                        Case Else
                                            Continue For
                                    End Select

                                    txtMessage.Text = "Creating " & objComp.strName
                                    StatusStrip1.Refresh()
                                    objGearTeq.blnCreatingModel = True
                                    ' Worm sets build the wheel file in pass 1 (mode 1) and the
                                    ' worm file in pass 2 (mode 2), each only when
                                    ' Create_Worm_and_or_Wheel includes it. Any failure names the
                                    ' file, clears the flag and ends the whole run.
                                    If TypeOf (objComp) Is WormGearSet Then
                                        objWT = objComp
                                        strFiles = strOtherFile & objComp.strName & "_wheel" & strPartExtension
                                        If S = 1 Then
                                            If objWT.Create_Worm_and_or_Wheel = WormGearSet.CreateWormWheel.Both_models_only Or _
                                            objWT.Create_Worm_and_or_Wheel = WormGearSet.CreateWormWheel.Wheel_Only Then
                                                If CadRoutines.CreatePartInCad(objComp, objAP, strFiles, 1) = False Then
                                                    MessageBox.Show(objComp.strName & "_wheel" & strPartExtension & " was not created or saved in CAD.", "GearTrax", MessageBoxButtons.OK)
                                                    objGearTeq.blnCreatingModel = False
                                                    Exit Sub
                                                End If
                                            End If
                                        ElseIf S = 2 Then
                                            If objWT.Create_Worm_and_or_Wheel = WormGearSet.CreateWormWheel.Both_models_only Or _
                                            objWT.Create_Worm_and_or_Wheel = WormGearSet.CreateWormWheel.Worm_Only Then
                                                strFiles = strOtherFile & objComp.strName & "_worm" & strPartExtension
                                                If CadRoutines.CreatePartInCad(objComp, objAP, strFiles, 2) = False Then
                                                    MessageBox.Show(objComp.strName & "_worm" & strPartExtension & " was not created or saved in CAD.", "GearTrax", MessageBoxButtons.OK)
                                                    objGearTeq.blnCreatingModel = False
                                                    Exit Sub
                                                End If
                                            End If
                                        End If
                                    ElseIf TypeOf (objComp) Is ACMEScrewThreadSet Then
                                        ' ACME sets build the screw in pass 1 (mode 11) and the
                                        ' nut in pass 2 (mode 10), with the same stop-on-failure
                                        ' rule.
                                        If S = 2 Then
                                            strFiles = strOtherFile & objComp.strName & "_nut" & strPartExtension
                                            If CadRoutines.CreatePartInCad(objComp, objAP, strFiles, 10) = False Then
                                                MessageBox.Show(objComp.strName & "_nut" & strPartExtension & " was not created or saved in CAD.", "GearTrax", MessageBoxButtons.OK)
                                                objGearTeq.blnCreatingModel = False
                                                Exit Sub
                                            End If
                                        ElseIf S = 1 Then
                                            strFiles = strOtherFile & objComp.strName & "_screw" & strPartExtension
                                            If CadRoutines.CreatePartInCad(objComp, objAP, strFiles, 11) = False Then
                                                MessageBox.Show(objComp.strName & "_screw" & strPartExtension & " was not created or saved in CAD.", "GearTrax", MessageBoxButtons.OK)
                                                objGearTeq.blnCreatingModel = False
                                                Exit Sub
                                            End If
                                        End If
                                    ElseIf TypeOf (objComp) Is PlanetCarrier Then
                                        'Do nothing.
                                    Else
                                        strFiles = strOtherFile & objComp.strName & strPartExtension
                                        If CadRoutines.CreatePartInCad(objComp, objAP, strFiles, 0) = False Then
                                            MessageBox.Show(objComp.strName & " was not created or saved in CAD.", "GearTrax", MessageBoxButtons.OK)
                                            objGearTeq.blnCreatingModel = False
                                            Exit Sub
                                        End If
                                    End If
                                    ' The flag is cleared after every pass and raised again at the
                                    ' start of the next one.
                                    objGearTeq.blnCreatingModel = False
                                Next
                            Else
                                ' Indexes 1 and 2 rebuild every part whether or not its file
                                ' exists, with the same mate-type filter as the index-0 path.
                                Select Case objAP.Mate_Type
                                    Case MateType.Belt_or_Chain, MateType.Gear, MateType.None, MateType.Shaft
                                    Case Else
                                        Continue For
                                End Select
                                txtMessage.Text = "Creating " & objComp.strName
                                StatusStrip1.Refresh()
                                objGearTeq.blnCreatingModel = True
                                If TypeOf (objComp) Is WormGearSet Then
                                    objWT = objComp
                                    If objWT.Create_Worm_and_or_Wheel = WormGearSet.CreateWormWheel.Both_models_only Or _
                                    objWT.Create_Worm_and_or_Wheel = WormGearSet.CreateWormWheel.Wheel_Only Then
                                        strFiles = strOtherFile & objComp.strName & "_wheel" & strPartExtension
                                        ' Cavity-cut wheels are built by CreateAdvanceWormGearRev1
                                        ' as name_wheel in the component's own strPath, and its
                                        ' result is not read.
                                        If objWT.Wheel_Cut_Method = WormGearSet.CutMethod.Cavity Then
                                            CadRoutines.CreateAdvanceWormGearRev1(objComp, objAP, objComp.strName & "_wheel", objComp.strPath)
                                        Else
                                            If CadRoutines.CreatePartInCad(objComp, objAP, strFiles, 1) = False Then
                                                MessageBox.Show(objComp.strName & "_wheel" & strPartExtension & " was not created or saved in CAD.", "GearTrax", MessageBoxButtons.OK)
                                                objGearTeq.blnCreatingModel = False
                                                Exit Sub
                                            End If
                                        End If
                                    End If
                                    If objWT.Create_Worm_and_or_Wheel = WormGearSet.CreateWormWheel.Both_models_only Or _
                                    objWT.Create_Worm_and_or_Wheel = WormGearSet.CreateWormWheel.Worm_Only Then
                                        strFiles = strOtherFile & objComp.strName & "_worm" & strPartExtension
                                        If CadRoutines.CreatePartInCad(objComp, objAP, strFiles, 2) = False Then
                                            MessageBox.Show(objComp.strName & "_worm" & strPartExtension & " was not created or saved in CAD.", "GearTrax", MessageBoxButtons.OK)
                                            objGearTeq.blnCreatingModel = False
                                            Exit Sub
                                        End If
                                    End If
                                ElseIf TypeOf (objComp) Is ACMEScrewThreadSet Then
                                    ' On this path ACME sets build the nut before the screw.
                                    strFiles = strOtherFile & objComp.strName & "_nut" & strPartExtension
                                    If CadRoutines.CreatePartInCad(objComp, objAP, strFiles, 10) = False Then
                                        MessageBox.Show(objComp.strName & "_nut" & strPartExtension & " was not created or saved in CAD.", "GearTrax", MessageBoxButtons.OK)
                                        objGearTeq.blnCreatingModel = False
                                        Exit Sub
                                    End If
                                    strFiles = strOtherFile & objComp.strName & "_screw" & strPartExtension
                                    If CadRoutines.CreatePartInCad(objComp, objAP, strFiles, 11) = False Then
                                        MessageBox.Show(objComp.strName & "_screw" & strPartExtension & " was not created or saved in CAD.", "GearTrax", MessageBoxButtons.OK)
                                        objGearTeq.blnCreatingModel = False
                                        Exit Sub
                                    End If
                                Else
                                    strFiles = strOtherFile & objComp.strName & strPartExtension
                                    If CadRoutines.CreatePartInCad(objComp, objAP, strFiles, 0) = False Then
                                        MessageBox.Show(objComp.strname & " was not created or saved in CAD.", "GearTrax", MessageBoxButtons.OK)
                                        objGearTeq.blnCreatingModel = False
                                        Exit Sub
                                    End If
                                End If

                                objGearTeq.blnCreatingModel = False
                            End If
                        End If
                    End If
                Next

                'This section of code opens all parts into CAD that will be used in the assembly.
                objDoc = Nothing

                ' The assembly stage needs strPath, which is the assembly folder or the chosen
                ' output folder, to exist; otherwise only a message is shown.
                If DetermineIfDirectoryExists(strPath) Then
                    ' Every existing part file except the carrier is opened in CAD before the
                    ' assembly starts, with the component name passed as the configuration
                    ' argument of OpenDoc6.
                    For Each objComp In colGears
                        If Not TypeOf (objComp) Is PlanetCarrier Then
                            If m_strCadFileLocation = "" Then
                                If Microsoft.VisualBasic.Right(objComp.strPath, 1) <> "\" Then
                                    strOtherFile = objComp.strPath & "\"
                                Else
                                    strOtherFile = objComp.strPath
                                End If
                                strPath = objAssemblyGearTeq.strAssyPath
                            Else
                                If Microsoft.VisualBasic.Right(m_strCadFileLocation, 1) <> "\" Then
                                    strOtherFile = m_strCadFileLocation & "\"
                                Else
                                    strOtherFile = m_strCadFileLocation
                                End If
                                strOtherFile = m_strCadFileLocation & "\"
                                strPath = m_strCadFileLocation
                            End If
                            lngErrors = 0
                            If objCad Is Nothing Then
                                objCad = CadRoutines.GetCAD
                            End If
                            ' Worm and ACME sets open each of their two files that exists; a
                            ' missing file is passed over silently.
                            If TypeOf (objComp) Is WormGearSet Then
                                strFiles = strOtherFile & objComp.strName & "_wheel" & strPartExtension
                                If DetermineIfFileExists(strFiles) Then
                                    txtMessage.Text = "Opening " & strFiles
                                    StatusStrip1.Refresh()
                                    objCad.OpenDoc6(strFiles, swDocumentTypes_e.swDocPART, 0, objComp.strName, lngErrors, lngWarnings)
                                End If

                                strFiles = strOtherFile & objComp.strName & "_worm" & strPartExtension
                                If DetermineIfFileExists(strFiles) Then
                                    txtMessage.Text = "Opening " & strFiles
                                    StatusStrip1.Refresh()
                                    objCad.OpenDoc6(strFiles, swDocumentTypes_e.swDocPART, 0, objComp.strName, lngErrors, lngWarnings)
                                End If
                            ElseIf TypeOf (objComp) Is ACMEScrewThreadSet Then
                                strFiles = strOtherFile & objComp.strName & "_nut" & strPartExtension
                                If DetermineIfFileExists(strFiles) Then
                                    txtMessage.Text = "Opening " & strFiles
                                    StatusStrip1.Refresh()
                                    objCad.OpenDoc6(strFiles, swDocumentTypes_e.swDocPART, 0, objComp.strName, lngErrors, lngWarnings)
                                End If

                                strFiles = strOtherFile & objComp.strName & "_screw" & strPartExtension
                                If DetermineIfFileExists(strFiles) Then
                                    txtMessage.Text = "Opening " & strFiles
                                    StatusStrip1.Refresh()
                                    objCad.OpenDoc6(strFiles, swDocumentTypes_e.swDocPART, 0, objComp.strName, lngErrors, lngWarnings)
                                End If
                            Else
                                strFiles = strOtherFile & objComp.strName & strPartExtension
                                blnExists = DetermineIfFileExists(strFiles)
                                If blnExists Then
                                    txtMessage.Text = "Opening " & strFiles
                                    StatusStrip1.Refresh()
                                    objDoc = objCad.OpenDoc6(strOtherFile & objComp.strName & strPartExtension, swDocumentTypes_e.swDocPART, 0, objComp.strName, lngErrors, lngWarnings)
                                End If
                            End If
                        End If
                    Next

                    'The assembly will always be created.
                    Dim vData As Object = Nothing
                    Dim sngCADScale3 As Single = 0
                    Dim vData1 As Object = Nothing
                    Dim intRegen As Short = 0
                    Dim strCarrierPlate As String = ""
                    Dim strAssyFile As String = ""

                    ' The carrier plate is made only when colGears has a second item that is a
                    ' Spur and a planet mode is set. In Figure_30 mode the third gear, if present,
                    ' decides the plate's folder instead.
                    If colGears.Count > 1 Then
                        objComp = colGears(2)
                        If TypeOf (objComp) Is Spur AndAlso objAssemblyGearTeq.PlanetMode <> Options.PlanetMode.None Then
                            objP = objAssemblyGearTeq.apPlanet_Carrier.objComponent
                            If objAssemblyGearTeq.PlanetMode = Options.PlanetMode.Figure_30 Then
                                If colGears.Count > 2 Then
                                    objComp = colGears(3)
                                End If
                            End If
                            ' 0.0254 is passed as mUnits, and strCarrierPlate receives the plate's
                            ' simple name. A Nothing result clears the flag and ends the run
                            ' before any assembly exists.
                            vData = ModifyCarrierPlate(objCad, objCadAssy, strOtherFile, objComp, objP, objAssyPos, 0.0254, strCarrierPlate)
                            If vData Is Nothing Then
                                objGearTeq.blnCreatingModel = False
                                Exit Sub
                            End If
                        End If
                    End If


                    'Create the assembly.
                    txtMessage.Text = "Creating new assembly."
                    StatusStrip1.Refresh()
                    ' The assembly takes its length units from objComp. When colGears has more
                    ' than one item, that is the second or third gear chosen above; otherwise it
                    ' is the last gear visited by the opening loop.
                    objCadAssy = CadRoutines.StartNewAssembly(objCad, objComp.LengthUnits.ToString)
                    If objCadAssy Is Nothing Then
                        MsgBox("GearTeq was not able to start the assembly.", MsgBoxStyle.Information)
                        txtMessage.Text = "User selection."
                        StatusStrip1.Refresh()
                        objGearTeq.blnCreatingModel = False
                        Exit Sub
                    End If
                    ' Unless index 2 is chosen, a free name is found by adding a counter: with
                    ' "Drive" and "Drive2" already present, the loop stops at "Drive3". Index 2
                    ' keeps the plain name and reuses an existing file name.
                    intNewAssy = 1
                    strAssyFile = strAssemblySimpleName
                    If cboModelCreate.SelectedIndex <> 2 Then
                        Do While DetermineIfFileExists(strOtherFile & strAssyFile & strAssemblyExtension) = True
                            intNewAssy = intNewAssy + 1
                            strAssyFile = strAssemblySimpleName & intNewAssy
                        Loop
                    Else
                        strAssyFile = strAssemblySimpleName
                    End If

                    ' The new assembly is saved under its final name in strOtherFile before parts
                    ' are added; an exception is caught and the run continues.
                    Try
                        CadRoutines.SaveCadAssembly(objCadAssy, strOtherFile & strAssyFile)
                    Catch ex As Exception

                    End Try

                    'Add parts to the assembly.
                    Dim intAFM As Long = 0
                    Dim objAC As Object = Nothing
                    ' One scale factor from GetCadScaling(objComp) converts every position and
                    ' distance below into CAD units.
                    sngCADScale = CadRoutines.GetCadScaling(objComp)

                    'Add the carrier plate if it exists.
                    If Not vData Is Nothing Then

                        ' The plate is inserted only when ModifyCarrierPlate returned a document
                        ' and the carrier position has a component; vData then holds the
                        ' AddCarrierPlate result, which the carrier origin mate uses.
                        objAP = objAssemblyGearTeq.apPlanet_Carrier
                        objPC = Nothing
                        If Not (objAP Is Nothing) Then
                            objPC = objAP.objComponent
                        End If
                        If Not (objPC Is Nothing) Then
                            vData = CadRoutines.AddCarrierPlate(objCad, objCadAssy, objAP, objPC, 0, sngCADScale, strOtherFile & strCarrierPlate & strPartExtension)
                        End If

                    End If

                    'Add parts to the assembly.
                    For Each objAssyPos In objAssemblyGearTeq.colAssyPositions
                        ' Third pass: each assembly position inserts its component's files into
                        ' the new assembly and then unfixes the inserted instance by name.
                        objComp = objAssyPos.objComponent

                        If m_strCadFileLocation = "" Then
                            If Microsoft.VisualBasic.Right(objComp.strPath, 1) = "\" Then
                                strOtherFile = objComp.strPath
                            Else
                                strOtherFile = objComp.strPath & "\"
                            End If

                            strPath = objAssemblyGearTeq.strAssyPath
                        Else
                            If Microsoft.VisualBasic.Right(m_strCadFileLocation, 1) = "\" Then
                                strOtherFile = m_strCadFileLocation
                            Else
                                strOtherFile = m_strCadFileLocation & "\"
                            End If

                            strPath = m_strCadFileLocation
                        End If

                        If TypeOf (objComp) Is WormGearSet Then
                            strFiles = strOtherFile & objComp.strName & "_wheel" & strPartExtension
                            txtMessage.Text = "Adding " & strFiles & " to assembly. "
                            StatusStrip1.Refresh()
                            objWT = objComp
                            If objWT.Create_Worm_and_or_Wheel = WormGearSet.CreateWormWheel.Both_models_only _
                            Or objWT.Create_Worm_and_or_Wheel = WormGearSet.CreateWormWheel.Wheel_Only Then
                                ' Worm and ACME parts are placed at (X, -Y, -Z) times the scale,
                                ' while plain parts further down use (X, Y, Z). The wheel turns
                                ' about Z by the position's compensation angle, and the worm by 0.
                                vData1 = CadRoutines.AddComponentToAssembly(objCad, objCadAssy, strFiles, "Default", objAssyPos.dblX * sngCADScale, -objAssyPos.dblY * sngCADScale, -objAssyPos.dblZ * sngCADScale, objAssyPos.sngMateCompensateAngle, "Z"c)
                                If vData1 Is Nothing Then
                                    MessageBox.Show(strFiles & "  add is nothing")
                                End If
                                ' The unfix reference has the form name_suffix-1@assembly, so only
                                ' instance 1 of a worm file is unfixed.
                                CadRoutines.UnfixPartCad(objCadAssy, objComp.strName & "_wheel-1@" & strAssyFile)
                            End If

                            strFiles = strOtherFile & objComp.strName & "_worm" & strPartExtension
                            txtMessage.Text = "Adding " & strFiles & " to assembly. "
                            StatusStrip1.Refresh()
                            If objWT.Create_Worm_and_or_Wheel = WormGearSet.CreateWormWheel.Both_models_only _
                            Or objWT.Create_Worm_and_or_Wheel = WormGearSet.CreateWormWheel.Worm_Only Then
                                vData1 = CadRoutines.AddComponentToAssembly(objCad, objCadAssy, strFiles, "Default", objAssyPos.dblX * sngCADScale, -objAssyPos.dblY * sngCADScale, -objAssyPos.dblZ * sngCADScale, 0, "Z"c)
                                If vData1 Is Nothing Then
                                    MessageBox.Show(strFiles & "  add is nothing")
                                End If
                                CadRoutines.UnfixPartCad(objCadAssy, objComp.strName & "_worm-1@" & strAssyFile)
                            End If
                        ElseIf TypeOf (objComp) Is ACMEScrewThreadSet Then
                            strFiles = strOtherFile & objComp.strName & "_nut" & strPartExtension
                            txtMessage.Text = "Adding " & strFiles & " to assembly. "
                            StatusStrip1.Refresh()
                            vData1 = CadRoutines.AddComponentToAssembly(objCad, objCadAssy, strFiles, "Default", objAssyPos.dblX * sngCADScale, -objAssyPos.dblY * sngCADScale, -objAssyPos.dblZ * sngCADScale, objAssyPos.sngMateCompensateAngle, "Z"c)
                            If vData1 Is Nothing Then
                                MessageBox.Show(strFiles & "  add is nothing")
                            End If
                            CadRoutines.UnfixPartCad(objCadAssy, objComp.strName & "_nut-1@" & strAssyFile)

                            strFiles = strOtherFile & objComp.strName & "_screw" & strPartExtension
                            txtMessage.Text = "Adding " & strFiles & " to assembly. "
                            StatusStrip1.Refresh()
                            ' The screw is given an extra quarter turn (pi/2) about Z on top of
                            ' the nut's compensation angle.
                            vData1 = CadRoutines.AddComponentToAssembly(objCad, objCadAssy, strFiles, "Default", objAssyPos.dblX * sngCADScale, -objAssyPos.dblY * sngCADScale, -objAssyPos.dblZ * sngCADScale, objAssyPos.sngMateCompensateAngle + Math.PI / 2, "Z"c)
                            If vData1 Is Nothing Then
                                MessageBox.Show(strFiles & "  add is nothing")
                            End If
                            CadRoutines.UnfixPartCad(objCadAssy, objComp.strName & "_screw-1@" & strAssyFile)
                        Else
                            If Not TypeOf (objComp) Is PlanetCarrier Then
                                txtMessage.Text = "Adding " & strOtherFile & objComp.strName & strPartExtension & " to assembly. "
                                StatusStrip1.Refresh()

                                dblAngle = 0
                                If TypeOf (objComp) Is Spur Then
                                    objSpur = objComp
                                End If
                                ' Bevel parts go through AddBevelToAssembly with the bevel shaft
                                ' angle turned from degrees into radians.
                                If TypeOf (objComp) Is Bevel Then
                                    vData1 = CadRoutines.AddBevelToAssembly(objCad, objCadAssy, strOtherFile & objComp.strName & strPartExtension, _
                                    objComp.strName, _
                                    objAssyPos.dblX * sngCADScale, objAssyPos.dblY * sngCADScale, objAssyPos.dblZ * sngCADScale, _
                                    objAssyPos.sngMateCompensateAngle, objAssyPos.dblBevelShaftAngle * (Math.PI / 180), "Z"c)
                                ElseIf TypeOf (objComp) Is SplineInternal Then
                                    objSplineInternal = objComp
                                    ' Internal splines use the same bevel insertion unless their
                                    ' mate type is Bore; in that case nothing is inserted and
                                    ' vData1 keeps its previous value for the check below.
                                    If objAssyPos.Mate_Type <> MateType.Bore Then
                                        vData1 = CadRoutines.AddBevelToAssembly(objCad, objCadAssy, strOtherFile & objComp.strName & strPartExtension, _
                                        objComp.strName, _
                                        objAssyPos.dblX * sngCADScale, objAssyPos.dblY * sngCADScale, objAssyPos.dblZ * sngCADScale, _
                                        objAssyPos.sngMateCompensateAngle, objAssyPos.dblBevelShaftAngle * (Math.PI / 180), "Z"c)
                                    End If
                                Else
                                    ' Plain components are inserted only when Component_Exists is
                                    ' False for their name. dblAngle is 0 at this point, so only
                                    ' the compensation angle turns them; an exception from the
                                    ' insert is caught and discarded.
                                    Try
                                        If objAssemblyGearTeq.Component_Exists(objComp.strName) = False Then
                                            vData1 = CadRoutines.AddComponentToAssembly(objCad, objCadAssy, strOtherFile & objComp.strName & strPartExtension, _
                                            objComp.strName, objAssyPos.dblX * sngCADScale, objAssyPos.dblY * sngCADScale, _
                                            objAssyPos.dblZ * sngCADScale, objAssyPos.sngMateCompensateAngle + dblAngle, "Z"c)
                                        End If
                                    Catch

                                    End Try

                                End If
                                ' The "add is nothing" warning is not shown for components that
                                ' Component_Exists reports.
                                If vData1 Is Nothing Then
                                    If objAssemblyGearTeq.Component_Exists(objComp.strName) = False Then
                                        MessageBox.Show(strOtherFile & objComp.strName & strPartExtension & "  add is nothing")
                                    End If
                                End If
                                ' The unfix targets name-1@assembly whatever the position's
                                ' intInstance is.
                                CadRoutines.UnfixPartCad(objCadAssy, objComp.strName & "-1@" & strAssyFile)
                            End If
                        End If
                    Next

                    'Add planets to assembly.
                    If objAssemblyGearTeq.PlanetMode > 0 Then
                        ' Up to two planet sets are copied around the carrier; a missing planet 1
                        ' or planet 2 position ends this loop.
                        For intPlanetSet = 1 To 2
                            If intPlanetSet = 1 Then
                                objAP = objAssemblyGearTeq.apPlanet_1
                                If objAP Is Nothing Then Exit For
                            Else
                                objAP = objAssemblyGearTeq.apPlanet_2
                                If objAP Is Nothing Then Exit For
                            End If

                            objPlanetPart = objAP.objComponent
                            objC2 = Nothing
                            ap2 = objAP.objParentAssyPosition
                            If Not (ap2 Is Nothing) Then
                                If Not (ap2.objComponent Is Nothing) Then
                                    objC2 = ap2.objComponent
                                End If
                            End If

                            ' Copies 2 to intPlanets are added, and copy intNext gets the suffix
                            ' -(intNext+1)@ because the original is instance 1. Both sets use
                            ' planet 1's centre distance: with 30 after scaling and
                            ' dblPlanetPosition(1) = 120 degrees, X = 30 cos 120 = -15 and Y = 30
                            ' sin 120, about 25.98.
                            For intNext = 1 To objAssemblyGearTeq.intPlanets - 1
                                intI = intNext + 1
                                strT = intI.ToString
                                strT.Replace(" ", "")
                                strT = "-" & strT & "@"
                                dblPlanetCtrDist = objAssemblyGearTeq.apPlanet_1.dblCenterDistanceActual * sngCADScale
                                dblPlanetPosX = dblPlanetCtrDist * Math.Cos(objAssemblyGearTeq.dblPlanetPosition(intNext) * (Math.PI / 180))
                                dblPlanetPosY = dblPlanetCtrDist * Math.Sin(objAssemblyGearTeq.dblPlanetPosition(intNext) * (Math.PI / 180))
                                ' Copies are made only for the revolving planet gear types; any
                                ' other type stops copying for that set at once.
                                If objAP.Gear_Type = Spur.GearType.Planet_Revolving_Follower _
                                Or objAP.Gear_Type = Spur.GearType.Revolving_Driver _
                                Or objAP.Gear_Type = Spur.GearType.Revolving_Follower Then
                                    txtMessage.Text = "Adding " & strOtherFile & objPlanetPart.strName & strPartExtension & " to assembly. "
                                    StatusStrip1.Refresh()
                                    dblAngle = 0
                                    ' Each copy is placed at -Z like the worm parts and turned
                                    ' about Z by the position's radPlanetRotation for that copy.
                                    vData1 = CadRoutines.AddComponentToAssembly(objCad, objCadAssy, strOtherFile & objPlanetPart.strName & strPartExtension, _
                                    "Default", dblPlanetPosX, dblPlanetPosY, -objAP.dblZ * sngCADScale, _
                                    objAP.radPlanetRotation(intNext), "Z"c)
                                    If vData1 Is Nothing Then
                                        MessageBox.Show(strOtherFile & objPlanetPart.strName & strPartExtension & "  add is nothing")
                                    End If

                                    CadRoutines.UnfixPartCad(objCadAssy, objPlanetPart.strName & strT & strAssyFile)

                                Else
                                    Exit For
                                End If
                            Next

                        Next
                    End If

                    ' The sun, ring, planet and carrier positions and components are captured once
                    ' for the mate stage. objRing is cleared first; the others are assigned only
                    ' when their position exists.
                    apSunPos = objAssemblyGearTeq.apSun
                    If Not (apSunPos Is Nothing) Then objSun = apSunPos.objComponent
                    apRingPos = objAssemblyGearTeq.apRing
                    objRing = Nothing
                    If Not (apRingPos Is Nothing) Then objRing = apRingPos.objComponent
                    apPlanet1Pos = objAssemblyGearTeq.apPlanet_1
                    If Not (apPlanet1Pos Is Nothing) Then objPlanet = apPlanet1Pos.objComponent
                    apPlanet2Pos = objAssemblyGearTeq.apPlanet_2
                    If Not (apPlanet2Pos Is Nothing) Then objP2 = apPlanet2Pos.objComponent
                    apCarrierPos = objAssemblyGearTeq.apPlanet_Carrier

                    'Add mates to parts in the assembly.
                    For Each ap As AssyPosition In objAssemblyGearTeq.colAssyPositions
                        ' Positions in the planet set are mated by GearType; all others are mated
                        ' by their mate type further down.
                        If ap.blnBelongsToPlanetSet = True Then
                            ' strT is built here from intP, but every case below rebuilds it
                            ' before using it.
                            intI = intP + 1
                            strT = intI.ToString
                            strT.Replace(" ", "")
                            strT = "-" & strT & "@"
                            dblR1 = 0
                            Select Case ap.GearType
                                ' A fixed sun is fixed in place and then meshed with every planet
                                ' copy: copy n of the sun name and copy n of the parent spur both
                                ' use the suffix -n@assembly. Figure_8 mode uses
                                ' AddCadSimpleGearMate, and the other modes use the Z variant.
                                Case Spur.GearType.Sun_Fixed
                                    CadRoutines.AddCadGearFixedMates(objCadAssy, ap.objComponent.strname, "-1@" & strAssyFile)
                                    objAP2 = ap.objParentAssyPosition
                                    If objAP2 Is Nothing Then
                                    Else
                                        If Not objAP2.objComponent Is Nothing Then
                                            If TypeOf (objAP2.objComponent) Is Spur Then
                                                objSpur1 = objAP2.objComponent
                                                For intP = 0 To objAssemblyGearTeq.intPlanets - 1
                                                    intI = intP + 1
                                                    strT = intI.ToString
                                                    strT.Replace(" ", "")
                                                    strT = "-" & strT & "@" & strAssyFile
                                                    If objAssemblyGearTeq.PlanetMode = Options.PlanetMode.Figure_8 Then
                                                        CadRoutines.AddCadSimpleGearMate(objCadAssy, objSun.intNumberOfTeeth, objSpur1.intNumberOfTeeth, ap.dblZ * sngCADScale, objSun.strName, strT, objSpur1.strName, strT, False)
                                                    Else
                                                        CadRoutines.AddCadSimpleGearZMate(objCadAssy, objSun.intNumberOfTeeth, objSpur1.intNumberOfTeeth, ap.dblZ * sngCADScale, objSun.strName, strT, objSpur1.strName, strT, False)
                                                    End If
                                                Next
                                            End If
                                        End If
                                    End If

                                ' A following sun, and likewise a driving sun, is mated to the
                                ' origin at the carrier's Z and then meshed with each planet copy
                                ' through the Z-variant gear mate.
                                Case Spur.GearType.Sun_Follower
                                    CadRoutines.AddCadMateToOrigin(objCadAssy, objSun, ap.objComponent.strName, "-1@" & strAssyFile, apCarrierPos.dblZ * sngCADScale)
                                    objAP2 = ap.objParentAssyPosition
                                    If objAP2 Is Nothing Then
                                    Else
                                        If Not objAP2.objComponent Is Nothing Then
                                            If TypeOf (objAP2.objComponent) Is Spur Then
                                                objSpur1 = objAP2.objComponent
                                                For intP = 0 To objAssemblyGearTeq.intPlanets - 1
                                                    intI = intP + 1
                                                    strT = intI.ToString
                                                    strT.Replace(" ", "")
                                                    strT = "-" & strT & "@"
                                                    CadRoutines.AddCadSimpleGearZMate(objCadAssy, objSun.intNumberOfTeeth, objSpur1.intNumberOfTeeth, ap.dblZ * sngCADScale, objSun.strName, strT & strAssyFile, objSpur1.strName, strT & strAssyFile, False)
                                                Next
                                            End If
                                        End If
                                    End If

                                Case Spur.GearType.Sun_Driver
                                    CadRoutines.AddCadMateToOrigin(objCadAssy, objSun, ap.objComponent.strName, "-1@" & strAssyFile, apCarrierPos.dblZ * sngCADScale)
                                    objAP2 = ap.objParentAssyPosition
                                    If objAP2 Is Nothing Then
                                    Else
                                        If Not objAP2.objComponent Is Nothing Then
                                            If TypeOf (objAP2.objComponent) Is Spur Then
                                                objSpur1 = objAP2.objComponent
                                                For intP = 0 To objAssemblyGearTeq.intPlanets - 1
                                                    intI = intP + 1
                                                    strT = intI.ToString
                                                    strT.Replace(" ", "")
                                                    strT = "-" & strT & "@"
                                                    CadRoutines.AddCadSimpleGearZMate(objCadAssy, objSun.intNumberOfTeeth, objSpur1.intNumberOfTeeth, ap.dblZ * sngCADScale, objSun.strName, strT & strAssyFile, objSpur1.strName, strT & strAssyFile, False)
                                                Next
                                            End If
                                        End If
                                    End If

                                ' Revolving driver: planet 1 is mated to the carrier, then each
                                ' planet copy n is geared to copy n of the parent gear and to the
                                ' carrier plate. The ring angle is 0 and sngCADScale3 is still 0.
                                Case Spur.GearType.Revolving_Driver
                                    CadRoutines.AddCadPlanet1ToCarrierMate(objCadAssy, 0, apPlanet1Pos, strAssyFile, apCarrierPos, "-1@" & strAssyFile)
                                    objAP2 = ap.objParentAssyPosition
                                    objSpur2 = objAP2.objComponent
                                    intNT = objSpur2.intNumberOfTeeth
                                    sngRingAngle = 0
                                    ' blnIRing tells the planet mate routine that the parent gear
                                    ' is internal.
                                    If objSpur2.External_Internal_Rack = Spur.ExternalInternalRack.Internal Then blnIRing = True

                                    For intP = 0 To objAssemblyGearTeq.intPlanets - 1
                                        intI = intP + 1
                                        strT = intI.ToString
                                        strT.Replace(" ", "")
                                        strT = "-" & strT & "@" & strAssyFile

                                        CadRoutines.AddCadPlanetToCarrierGearMate(objCadAssy, objPlanet.intNumberOfTeeth, intNT, intP, _
                                        objAssemblyGearTeq.intPlanets, sngRingAngle, _
                                        ap.dblX * sngCADScale, ap.dblY * sngCADScale, ap.dblZ * sngCADScale, _
                                        objPlanet.strName, strT, objSpur2.strName, strT, strCarrierPlate, strT, sngCADScale3, blnIRing)
                                    Next

                                ' Planet revolving follower works like the driver case, except
                                ' that the parent gear is always instance -1 while planets and
                                ' carrier use copy n, and the internal flag is blnIRingF.
                                Case Spur.GearType.Planet_Revolving_Follower
                                    CadRoutines.AddCadPlanet1ToCarrierMate(objCadAssy, 0, apPlanet1Pos, strAssyFile, apCarrierPos, "-1@" & strAssyFile)
                                    objAP2 = ap.objParentAssyPosition
                                    objSpur2 = objAP2.objComponent
                                    intNR = objSpur2.intNumberOfTeeth
                                    sngRingAngle = 0
                                    If objSpur2.External_Internal_Rack = Spur.ExternalInternalRack.Internal Then blnIRingF = True
                                    For intP = 0 To objAssemblyGearTeq.intPlanets - 1
                                        intI = intP + 1
                                        strT = intI.ToString
                                        strT.Replace(" ", "")
                                        strT = "-" & strT & "@" & strAssyFile
                                        strRingName = "-1@" & strAssyFile
                                        CadRoutines.AddCadPlanetToCarrierGearMate(objCadAssy, objPlanet.intNumberOfTeeth, intNR, intP, _
                                        objAssemblyGearTeq.intPlanets, sngRingAngle, _
                                        ap.dblX * sngCADScale, ap.dblY * sngCADScale, _
                                        ap.dblZ * sngCADScale, _
                                        objPlanet.strName, strT, objSpur2.strName, strRingName, _
                                        strCarrierPlate, strT, sngCADScale3, blnIRingF)
                                    Next
                                Case Spur.GearType.Revolving_Follower

                                    ' Revolving follower: each planet-2 copy n is shaft-mated to
                                    ' planet-1 copy n with a 1:1 ratio and zero distance, for n
                                    ' from 1 to intPlanets.
                                    For intNext = 1 To objAssemblyGearTeq.intPlanets
                                        CadRoutines.AddCadShaftMate(objCadAssy, 1, 1, 0, ap.dblZ * sngCADScale, objP2.strName, "-" & intNext.ToString & "@" & strAssyFile, objPlanet.strName, "-" & intNext.ToString & "@" & strAssyFile, False)

                                    Next
                                ' The ring cases mesh only copy 1 of the ring with copy 1 of its
                                ' parent spur and pass True as the last argument, unlike the sun
                                ' cases; a fixed ring is also fixed in place.
                                Case Spur.GearType.Ring_Gear_Fixed
                                    CadRoutines.AddCadGearFixedMates(objCadAssy, ap.objComponent.strname, "-1@" & strAssyFile)
                                    objAP2 = ap.objParentAssyPosition
                                    If objAP2 Is Nothing Then
                                    Else
                                        If Not objAP2.objComponent Is Nothing Then
                                            If TypeOf (objAP2.objComponent) Is Spur Then
                                                objSpur1 = objAP2.objComponent
                                                intP = 0
                                                intI = intP + 1
                                                strT = intI.ToString
                                                strT.Replace(" ", "")
                                                strT = "-" & strT & "@"
                                                CadRoutines.AddCadSimpleGearMate(objCadAssy, objRing.intNumberOfTeeth, objSpur1.intNumberOfTeeth, ap.dblZ * sngCADScale, objRing.strName, strT & strAssyFile, objSpur1.strName, strT & strAssyFile, True)
                                            End If
                                        End If
                                    End If

                                ' A following ring is mated to the origin at its own Z, while a
                                ' driving ring uses the carrier's Z.
                                Case Spur.GearType.Ring_Gear_Follower
                                    CadRoutines.AddCadMateToOrigin(objCadAssy, objSun, ap.objComponent.strName, "-1@" & strAssyFile, ap.dblZ * sngCADScale)
                                    objAP2 = ap.objParentAssyPosition
                                    If objAP2 Is Nothing Then
                                    Else
                                        If Not objAP2.objComponent Is Nothing Then
                                            If TypeOf (objAP2.objComponent) Is Spur Then
                                                objSpur1 = objAP2.objComponent
                                                intP = 0
                                                intI = intP + 1
                                                strT = intI.ToString
                                                strT.Replace(" ", "")
                                                strT = "-" & strT & "@"
                                                CadRoutines.AddCadSimpleGearMate(objCadAssy, objRing.intNumberOfTeeth, objSpur1.intNumberOfTeeth, ap.dblZ * sngCADScale, objRing.strName, strT & strAssyFile, objSpur1.strName, strT & strAssyFile, True)
                                            End If
                                        End If
                                    End If

                                Case Spur.GearType.Ring_Gear_Driver
                                    CadRoutines.AddCadMateToOrigin(objCadAssy, objSun, ap.objComponent.strName, "-1@" & strAssyFile, apCarrierPos.dblZ * sngCADScale)
                                    objAP2 = ap.objParentAssyPosition
                                    If objAP2 Is Nothing Then
                                    Else
                                        If Not objAP2.objComponent Is Nothing Then
                                            If TypeOf (objAP2.objComponent) Is Spur Then
                                                objSpur1 = objAP2.objComponent
                                                intP = 0
                                                intI = intP + 1
                                                strT = intI.ToString
                                                strT.Replace(" ", "")
                                                strT = "-" & strT & "@"
                                                CadRoutines.AddCadSimpleGearMate(objCadAssy, objRing.intNumberOfTeeth, objSpur1.intNumberOfTeeth, ap.dblZ * sngCADScale, objRing.strName, strT & strAssyFile, objSpur1.strName, strT & strAssyFile, True)
                                            End If
                                        End If
                                    End If

                                ' Carrier driver or follower: the inserted plate, held in vData
                                ' from AddCarrierPlate, is mated to the origin under its simple
                                ' name at the carrier's Z.
                                Case Spur.GearType.Planet_Carrier_Driver, Spur.GearType.Planet_Carrier_Follower

                                    CadRoutines.AddCadMateToOrigin(objCadAssy, vData, strCarrierPlate, "-1@" & strAssyFile, apCarrierPos.dblZ * sngCADScale)

                                ' Fixed planets and cycloid types get no mates in this stage.
                                Case Spur.GearType.Planet_Fixed, Spur.GearType.Cycloid

                            End Select

                        ElseIf ap.blnBelongsToPlanetSet = False Then
                            'Add the mates for the parts.
                            objComp = ap.objComponent
                            ' obj3 is the parent position and obj4 its component; obj4 stays
                            ' Nothing when either is missing, and several branches below test it
                            ' and skip the position.
                            obj4 = Nothing
                            obj3 = ap.objParentAssyPosition
                            If Not obj3 Is Nothing Then
                                If Not obj3.objComponent Is Nothing Then
                                    obj4 = obj3.objComponent
                                End If
                            End If

                            If m_strCadFileLocation = "" Then
                                If Microsoft.VisualBasic.Right(objComp.strPath, 1) <> "\" Then
                                    strOtherFile = objComp.strPath & "\"
                                Else
                                    strOtherFile = objComp.strPath
                                End If

                                strPath = objAssemblyGearTeq.strAssyPath
                            Else
                                If Microsoft.VisualBasic.Right(m_strCadFileLocation, 1) <> "\" Then
                                    strOtherFile = m_strCadFileLocation & "\"
                                Else
                                    strOtherFile = m_strCadFileLocation
                                End If

                                strOtherFile = m_strCadFileLocation & "\"
                                strPath = m_strCadFileLocation
                            End If

                            txtMessage.Text = "Adding mates to " & strOtherFile & objComp.strName & strPartExtension & " to assembly. "
                            StatusStrip1.Refresh()

                            ' The mate is chosen first by intMateType and then by component type.
                            Select Case ap.intMateType
                                ' Belt or chain: both parts are referenced as instance -1, with
                                ' their tooth counts and the scaled position.
                                Case MateType.Belt_or_Chain
                                    CadRoutines.AddCadBeltOrChainMates(objCadAssy, objComp.intNumberOfTeeth, obj4.intNumberOfTeeth, ap.dblX * sngCADScale, ap.dblY * sngCADScale, ap.dblZ * sngCADScale, objComp.strName, "-1@" & strAssyFile, obj4.strName, "-1@" & strAssyFile)

                                Case MateType.Gear
                                    ' A bevel gear meshes only with a bevel parent, and anything
                                    ' else skips the position. The instance suffixes come from
                                    ' this position's and the parent position's intInstance.
                                    If TypeOf (objComp) Is Bevel Then
                                        bevelGearA1 = objComp
                                        bevelGearA2 = Nothing
                                        If TypeOf (obj4) Is Bevel Then bevelGearA2 = obj4
                                        If bevelGearA1 Is Nothing Or bevelGearA2 Is Nothing Then
                                            Continue For
                                        End If

                                        CadRoutines.AddCadBevelGearMates(objCadAssy, bevelGearA1.intNumberOfTeeth, bevelGearA2.intNumberOfTeeth, ap.dblSumofPitchAngles, bevelGearA1.strName & "-" & ap.intInstance.ToString & "@" & strAssyFile, bevelGearA2.strName & "-" & ap.objParentAssyPosition.intInstance.ToString & "@" & strAssyFile, "", "")
                                    ElseIf TypeOf (objComp) Is Spur Then
                                        spurGear = objComp
                                        ' A rack meshes with the parent gear using the parent's
                                        ' pitch diameter and its sketch "Arc1@AuxiliarySketch"
                                        ' plus the parent name, half the rack's circular pitch
                                        ' (scaled), the actual centre distance and Z.
                                        If spurGear.External_Internal_Rack = Spur.ExternalInternalRack.Rack Then
                                            If obj4 Is Nothing Then Continue For
                                            Select Case ap.intMateType
                                                Case MateType.Gear
                                                    If spurGear.External_Internal_Rack = Spur.ExternalInternalRack.Rack Then
                                                        strSketchName = "Arc1@AuxiliarySketch" + obj4.strName
                                                        dblP = obj4.dblpitchdiameter
                                                    Else
                                                        dblP = spurGear.dblPitchDiameter
                                                        strSketchName = "Arc1@AuxiliarySketch" & spurGear.strName
                                                    End If
                                                    CadRoutines.AddCadRackToGearMates(objCadAssy, dblP, ap.dblCenterDistanceActual * sngCADScale, ap.dblZ * sngCADScale, spurGear.dblCirclePitch / 2 * sngCADScale, spurGear.strName & "-1@" & strAssyFile, obj4.strName & "-1@" & strAssyFile, strSketchName)
                                            End Select
                                        Else
                                            If obj4 Is Nothing Then Continue For
                                            strSketch = ""
                                            strPartAButtonName = ""
                                            ' When the parent position is a joined part side that
                                            ' has its own parent, the zero-shaft-angle mate below
                                            ' targets obj3.objComponentParent by name and passes
                                            ' obj3's component name as the sketch argument.
                                            If obj3.Mate_Type = MateType.Joined_Part_Side_1 Or obj3.Mate_Type = MateType.Joined_Part_Side_2 Then
                                                ap3 = obj3.objParentAssyPosition
                                                If Not ap3 Is Nothing Then
                                                    strPartAButtonName = obj3.objComponentParent.strname
                                                    strSketch = obj3.objComponent.strname
                                                End If
                                            End If
                                            'See if the shaft angle is non-zero.
                                            If TypeOf (obj4) Is WormGearSet Then
                                                ' A spur whose parent is a worm set gets a
                                                ' helical-to-worm mate against name_worm, with the
                                                ' hand taken from Direction_Gear.
                                                objWom = obj4
                                                If spurGear.Crowning_Type = Spur.Crowning.None Then
                                                    ' Uncrowned: dblPartAngle = atan(tan(helix) x
                                                    ' faceWidth/2 / (pitchDiameter/2)). Helix 45
                                                    ' degrees, face width 20 and pitch diameter 40 give
                                                    ' atan(10/20), about 0.464 rad; crowned gears use pi
                                                    ' divided by the worm set's tooth count.
                                                    dblPartAngle = Math.Tan(objWom.dblWormHelixAngle * (Math.PI / 180)) * objWom.dblGearFaceWidth / 2
                                                    dblPartAngle = Math.Atan(dblPartAngle / (objWom.dblPitchDiameter / 2))
                                                Else
                                                    dblPartAngle = Math.PI / objWom.intNumberOfTeeth
                                                End If
                                                blnRightHand = False
                                                If objWom.Direction_Gear = WormGearSet.Direction.Right_Hand Then blnRightHand = True
                                                CadRoutines.AddCadHelicalToWormMates(objCadAssy, spurGear.intNumberOfTeeth, objWom.intThreads, ap.dblY * sngCADScale, dblPartAngle, spurGear.strName, ap.intInstance, obj4.strName + "_worm", obj3.intInstance, "", strAssyFile, blnRightHand)
                                            ElseIf ap.dblSpurShaftAngle = 0 Then
                                                ' Parallel axes: a plain gear mate whose Z offset is
                                                ' the parent's Z minus this Z; joined parents use
                                                ' the part name and sketch found above.
                                                If strSketch = "" Then
                                                    CadRoutines.AddCadGearMates(objCadAssy, spurGear.intNumberOfTeeth, obj4.intNumberOfTeeth, ap.dblX * sngCADScale, ap.dblY * sngCADScale, (obj3.dblZ - ap.dblZ) * sngCADScale, ap.sngMateCompensateAngle, spurGear.strName, ap.intInstance, obj4.strName, obj3.intInstance, "", strAssyFile)
                                                Else
                                                    CadRoutines.AddCadGearMates(objCadAssy, spurGear.intNumberOfTeeth, obj4.intNumberOfTeeth, ap.dblX * sngCADScale, ap.dblY * sngCADScale, (obj3.dblZ - ap.dblZ) * sngCADScale, ap.sngMateCompensateAngle, spurGear.strName, ap.intInstance, strPartAButtonName, obj3.intInstance, strSketch, strAssyFile)
                                                End If
                                            Else
                                                ' A non-zero spur shaft angle gives a face-gear mate
                                                ' that uses X and Z, with 0 for the third offset.
                                                CadRoutines.AddCadFaceGearMates(objCadAssy, spurGear.intNumberOfTeeth, obj4.intNumberOfTeeth, ap.dblX * sngCADScale, ap.dblZ * sngCADScale, 0, ap.sngMateCompensateAngle, spurGear.strName, ap.intInstance, obj4.strName, obj3.intInstance, strAssyFile)
                                            End If
                                        End If
                                    ElseIf TypeOf (objComp) Is WormGearSet Then
                                        ' A worm set as the mated component: the worm is anchored
                                        ' by AddCadNoneMate, and the wheel is geared to it at the
                                        ' scaled centre distance.
                                        CadRoutines.AddCadNoneMate(objCadAssy, ap.dblZ * sngCADScale, objComp.strName, "_worm-1@" & strAssyFile)
                                        objWT = objComp
                                        ' Start angle = (wormLength/2 / gearLead) / teeth x 2pi;
                                        ' length 40, lead 10 and 20 teeth give 2/20 x 2pi, about
                                        ' 0.628 rad.
                                        sngWormAngle = (objWT.dblWormLength / 2 / objWT.dblGearLead + 0) / objWT.intNumberOfTeeth * Math.PI * 2
                                        CadRoutines.AddCadWormsMates(objCadAssy, objWT.intNumberOfTeeth, objWT.intThreads, objWT.Direction_Gear, objWT.dblCenterDistance * sngCADScale, sngWormAngle, objComp.strName & "_wheel-1@" & strAssyFile, objComp.strName & "_worm-1@" & strAssyFile)
                                    ElseIf TypeOf (objComp) Is ACMEScrewThreadSet Then
                                        objACME = objComp
                                        ' ACME sets mate screw instance 1 to nut instance 1
                                        ' through AddCadAcmeNutMates.
                                        CadRoutines.AddCadAcmeNutMates(objCadAssy, objACME, objACME.strName & "_screw-1@" & strAssyFile, objACME.strName & "_nut-1@" & strAssyFile)
                                    Else
                                        If obj4 Is Nothing Then Continue For
                                        ' Any other type meshes instance 1 with the parent's
                                        ' instance 1 and passes this position's own Z instead of a
                                        ' difference.
                                        CadRoutines.AddCadGearMates(objCadAssy, objComp.intNumberOfTeeth, obj4.intNumberOfTeeth, ap.dblX * sngCADScale, ap.dblY * sngCADScale, ap.dblZ * sngCADScale, ap.sngMateCompensateAngle, objComp.strName, 1, obj4.strName, 1, "", strAssyFile)
                                    End If

                                ' Joined part sides add no mates of their own; a gear whose parent
                                ' is a joined side takes them into account instead.
                                Case MateType.Joined_Part_Side_1

                                Case MateType.Joined_Part_Side_2

                                ' Mate type None anchors the part at its scaled Z with
                                ' AddCadNoneMate; spurs and plain parts use the position's
                                ' instance number.
                                Case MateType.None
                                    If TypeOf (objComp) Is Spur Then
                                        objSpur3 = objComp
                                        CadRoutines.AddCadNoneMate(objCadAssy, ap.dblZ * sngCADScale, objComp.strName, "-" & ap.intInstance.ToString & "@" & strAssyFile)
                                    ElseIf TypeOf (objComp) Is WormGearSet Then
                                        CadRoutines.AddCadNoneMate(objCadAssy, ap.dblZ * sngCADScale, objComp.strName, "_worm-1@" & strAssyFile)
                                        objWT = objComp
                                        intX = CShort(objWT.dblWormLength / 2 / objWT.dblWormLead + 1)
                                        ' The worm start angle comes from a fixed table keyed by
                                        ' thread count; counts outside 1 to 10 match no case and
                                        ' leave the variable as it was.
                                        Select Case objWT.intThreads
                                            Case 1
                                                sngWormStartAngle = 180 * Math.PI / 180
                                            Case 2
                                                sngWormStartAngle = 360 * Math.PI / 180
                                            Case 3
                                                sngWormStartAngle = 270 * Math.PI / 180
                                            Case 4
                                                sngWormStartAngle = 45 * Math.PI / 180
                                            Case 5
                                                sngWormStartAngle = 202.5 * Math.PI / 180
                                            Case 6
                                                sngWormStartAngle = 0 * Math.PI / 180
                                            Case 7
                                                sngWormStartAngle = 11.25 * Math.PI / 180
                                            Case 8
                                                sngWormStartAngle = 22.5 * Math.PI / 180
                                            Case 9
                                                sngWormStartAngle = 30 * Math.PI / 180
                                            Case 10
                                                sngWormStartAngle = 0 * Math.PI / 180
                                        End Select
                                        ' The wheel-to-worm mate is added only when
                                        ' Both_models_only is set, since otherwise one of the two
                                        ' parts was never inserted.
                                        If objWT.Create_Worm_and_or_Wheel = WormGearSet.CreateWormWheel.Both_models_only Then
                                            CadRoutines.AddCadWormsMates(objCadAssy, objWT.intNumberOfTeeth, objWT.intThreads, objWT.Direction_Gear, objWT.dblCenterDistance * sngCADScale, sngWormStartAngle, objComp.strName & "_wheel-1@" & strAssyFile, objComp.strName & "_worm-1@" & strAssyFile)
                                        End If
                                    ElseIf TypeOf (objComp) Is ACMEScrewThreadSet Then
                                        ' An ACME set with no mate anchors the screw at its Z and
                                        ' then mates the nut to it.
                                        objA = objComp
                                        CadRoutines.AddCadNoneMate(objCadAssy, ap.dblZ * sngCADScale, objA.strName, "_screw-1@" & strAssyFile)
                                        CadRoutines.AddCadAcmeNutMates(objCadAssy, objA, objA.strName & "_screw-1@" & strAssyFile, objA.strName & "_nut-1@" & strAssyFile)
                                    ElseIf TypeOf (objComp) Is PlanetCarrier Then
                                    Else
                                        CadRoutines.AddCadNoneMate(objCadAssy, ap.dblZ * sngCADScale, objComp.strName, "-" & ap.intInstance.ToString & "@" & strAssyFile)
                                    End If

                                ' Shaft mate type: spurs and plain parts are coupled 1:1, while
                                ' splines use their tooth counts.
                                Case MateType.Shaft
                                    If TypeOf (objComp) Is Spur Then
                                        objSpur1 = objComp
                                        ' A Follower spur in a planet mode gets no shaft mate;
                                        ' instead copies 2 to intPlanets are inserted at the
                                        ' planet angles and unfixed.
                                        If ap.Gear_Type = Spur.GearType.Follower And objAssemblyGearTeq.Mode_Planet <> Options.PlanetMode.None Then
                                            strTemp = ""
                                            For K = 0 To objAssemblyGearTeq.intPlanets - 1
                                                intI = K + 1
                                                strTemp = intI.ToString
                                                strTemp.Replace(" ", "")
                                                strTemp = "-" & strTemp & "@"
                                                If K > 0 Then
                                                    ' The radius is the position's own X: X 30 at 240
                                                    ' degrees gives (-15, about -25.98) before scaling.
                                                    dblX = ap.dblX * sngCADScale * Math.Cos(objAssemblyGearTeq.dblPlanetPosition(K) * (Math.PI / 180))
                                                    dblY = ap.dblX * sngCADScale * Math.Sin(objAssemblyGearTeq.dblPlanetPosition(K) * (Math.PI / 180))
                                                    txtMessage.Text = "Adding " & strOtherFile & objComp.strName & strPartExtension & " to assembly. "
                                                    StatusStrip1.Refresh()
                                                    vData1 = CadRoutines.AddComponentToAssembly(objCad, objCadAssy, strOtherFile & objComp.strName & strPartExtension, "Default", dblX, dblY, -ap.dblZ * sngCADScale, 0, "Z"c)
                                                    If vData1 Is Nothing Then
                                                        MessageBox.Show(strOtherFile & objComp.strName & strPartExtension & "  add is nothing")
                                                    End If
                                                    CadRoutines.UnfixPartCad(objCadAssy, objComp.strName & strTemp & strAssyFile)

                                                End If
                                            Next

                                        ElseIf Not (obj4 Is Nothing) Then
                                            ' Other spurs with a parent are shaft-mated to parent
                                            ' instance 1 at the actual centre distance.
                                            CadRoutines.AddCadShaftMate(objCadAssy, 1, 1, ap.dblCenterDistanceActual * sngCADScale, ap.dblZ * sngCADScale, objComp.strName, "-" & ap.intInstance.ToString & "@" & strAssyFile, obj4.strName, "-1@" & strAssyFile, False)
                                        Else
                                            ' A spur without a parent is anchored the same way as
                                            ' mate type None.
                                            CadRoutines.AddCadNoneMate(objCadAssy, ap.dblZ * sngCADScale, objComp.strName, "-" & ap.intInstance.ToString & "@" & strAssyFile)
                                        End If
                                    ElseIf TypeOf (objComp) Is SplineInternal Or TypeOf (objComp) Is SplineExternal Then
                                        ' Splines pass their own tooth count as both ratio
                                        ' arguments and True as the last argument.
                                        CadRoutines.AddCadShaftMate(objCadAssy, CDbl(objComp.intNumberOfTeeth), CDbl(objComp.intNumberOfTeeth), ap.dblCenterDistanceActual * sngCADScale, ap.dblZ * sngCADScale, objComp.strName, "-" & ap.intInstance.ToString & "@" & strAssyFile, obj4.strName, "-1@" & strAssyFile, True)
                                    ElseIf Not (obj4 Is Nothing) Then
                                        ' Remaining types mate to the parent's intInstance rather
                                        ' than instance 1 and pass True.
                                        CadRoutines.AddCadShaftMate(objCadAssy, 1, 1, ap.dblCenterDistanceActual * sngCADScale, ap.dblZ * sngCADScale, objComp.strName, "-" & ap.intInstance.ToString & "@" & strAssyFile, obj4.strName, "-" & obj3.intInstance.ToString & "@" & strAssyFile, True)
                                    End If
                            End Select

                        End If
                    Next

                    ' The selection is cleared and the assembly rebuilt; an exception here is
                    ' caught so the final save still runs.
                    Try
                        objCadAssy.ClearSelection2(True)
                        objCadAssy.EditRebuild()
                    Catch ex As Exception

                    End Try

                    'Save the assembly.
                    Try
                        ' The final save goes to strOtherFile, which by now holds the folder last
                        ' resolved in the loops above.
                        CadRoutines.SaveCadAssembly(objCadAssy, strOtherFile & strAssyFile)
                    Catch ex As Exception

                    End Try


                Else
                    ' Parts may already have been built by this point, but none are opened and no
                    ' assembly is made.
                    MessageBox.Show("The folder no longer exists.  Save the GearTeq assembly in a new folder.", "GearTrax", MessageBoxButtons.OK)
                End If
            End If
        End If

        ' Reached after a finished assembly and after the unsaved-assembly message; resets the
        ' status and closes the form.
        txtMessage.Text = "Ready"
        StatusStrip1.Refresh()
        Close()
    End Sub


    ''' <summary>
    ''' Builds the CAD part or parts for objGearTeq.ActiveObject, which replaces the objC argument.
    ''' Returns False when no component is active, or after a message when any CreatePartInCad call
    ''' fails; strName is passed on only for single-part components.
    ''' </summary>
    Public Function CreateActiveComponent(ByVal objC As Object, ByVal myAP As AssyPosition, ByVal strName As String) As Boolean
        objC = objGearTeq.ActiveObject
        ' Any state other than ComponentActive returns False without a message.
        If ComponentActive() <> ComponentActiveType.ComponentActive Then Return False

        txtMessage.Text = "Creating " & objC.strName
        StatusStrip1.Refresh()

        objGearTeq.blnCreatingModel = True
        Dim strSketchName As String
        If TypeOf (objC) Is WormGearSet Then
            Dim objW As WormGearSet
            objW = objC
            If objW.Create_Worm_and_or_Wheel = WormGearSet.CreateWormWheel.Both_models_only _
            Or objW.Create_Worm_and_or_Wheel = WormGearSet.CreateWormWheel.Wheel_Only Then
                ' For cavity-cut wheels the "~$WormWheel" lock file in the startup folder is
                ' checked; the message only waits for OK, and creation continues either way.
                If objW.Wheel_Cut_Method = WormGearSet.CutMethod.Cavity Then
                    strSketchName = System.Windows.Forms.Application.StartupPath & "\~$WormWheel" & strPartExtension
                    If System.IO.File.Exists(strSketchName) Then
                        MessageBox.Show("The WormWheel part file is open in SOLIDWORKS.  Please close then click OK.", "GearTrax", MessageBoxButtons.OK)
                    End If
                    CadRoutines.CreateAdvanceWormGearRev1(objC, myAP, "", System.Windows.Forms.Application.StartupPath)
                Else
                    ' Other wheels use mode 1 with an empty name; a wheel failure returns before
                    ' the worm (mode 2) is tried.
                    If CadRoutines.CreatePartInCad(objC, myAP, "", 1) = False Then
                        MessageBox.Show(objC.strName & " was not created or saved in CAD.", "GearTrax", MessageBoxButtons.OK)
                        objGearTeq.blnCreatingModel = False
                        Return False
                    End If
                End If
            End If
            If objW.Create_Worm_and_or_Wheel = WormGearSet.CreateWormWheel.Both_models_only _
             Or objW.Create_Worm_and_or_Wheel = WormGearSet.CreateWormWheel.Worm_Only Then
                If CadRoutines.CreatePartInCad(objC, myAP, "", 2) = False Then
                    MessageBox.Show(objC.strName & " was not created or saved in CAD.", "GearTrax", MessageBoxButtons.OK)
                    objGearTeq.blnCreatingModel = False
                    Return False
                End If
            End If
        ElseIf TypeOf (objC) Is ACMEScrewThreadSet Then
            ' ACME sets run mode 10 and then mode 11, stopping at the first failure.
            If CadRoutines.CreatePartInCad(objC, myAP, "", 10) = False Then
                MessageBox.Show(objC.strName & " was not created or saved in CAD.", "GearTrax", MessageBoxButtons.OK)
                objGearTeq.blnCreatingModel = False
                Return False
            End If
            If CadRoutines.CreatePartInCad(objC, myAP, "", 11) = False Then
                MessageBox.Show(objC.strName & " was not created or saved in CAD.", "GearTrax", MessageBoxButtons.OK)
                objGearTeq.blnCreatingModel = False
                Return False
            End If
        Else
            If CadRoutines.CreatePartInCad(objC, myAP, strName, 0) = False Then
                MessageBox.Show(objC.strName & " was not created or saved in CAD.", "GearTrax", MessageBoxButtons.OK)
                objGearTeq.blnCreatingModel = False
                Return False
            End If
        End If
        ' Reached only when every requested part succeeded; each failure path clears the flag
        ' before returning.
        objGearTeq.blnCreatingModel = False
        Return True
    End Function

    ''' <summary>
    ''' Setting DialogResult to Cancel before closing lets a caller using ShowDialog see the cancel.
    ''' </summary>
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub ProgressBar1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub cboModelCreate_DropDown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboModelCreate.DropDown

    End Sub

    ''' <summary>
    ''' Places the dialog 50 pixels right of and below the main form, defaults the combo, builds the
    ''' file preview and sets the button captions.
    ''' </summary>
    Private Sub frmCreateModels_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Location = New Point(50 + objGearTeq.Location.X, 50 + objGearTeq.Location.Y)
        ' A combo with no selection is set to index 0, the create-missing-and-reuse-existing
        ' behaviour, before the preview is built.
        If Me.cboModelCreate.SelectedIndex < 0 Then
            cboModelCreate.SelectedIndex = 0
        End If
        UpdateList(cboModelCreate.SelectedIndex)

        Dim obj As Object = objGearTeq.ActiveObject
        Me.cmdSketch.Text = "Insert Tooth Cut Entities"
        ToolTip1.SetToolTip(Me.cmdSketch, "Draws the tooth cut entites for the current part in an open CAD sketch.")
        ' The OK caption names the CAD version from objOptions. Last_Session gives a fixed
        ' caption; any other member name is shown with underscores turned into spaces, so a member
        ' named X_Y reads "Create in X Y".
        If objOptions.CAD_Version = Options.SWVersion.Last_Session Then
            btnOK.Text = "Create in SOLIDWORKS"
        Else
            btnOK.Text = "Create in " & Replace(objOptions.CAD_Version.ToString, "_", " ")
        End If
    End Sub

    Private Sub optCreateAllModels_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optCreateAllModels.CheckedChanged

    End Sub


    Private Sub cboModelCreate_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboModelCreate.SelectedIndexChanged

    End Sub

    Private Sub optCreateAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optCreateAll.CheckedChanged

    End Sub

    Private Sub optCreateActiveModel_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optCreateActiveModel.CheckedChanged

    End Sub

    ''' <summary>
    ''' The button text is the command; CreateToothOnly acts only on text starting with "Insert",
    ''' which the load handler sets.
    ''' </summary>
    Private Sub cmdSketch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSketch.Click
        CreateToothOnly(cmdSketch.Text)
    End Sub

    ''' <summary>
    ''' Draws tooth-cut entities into the open CAD sketch for the active component through
    ''' CreateToothEntitiesOnly, then reports the return code in a message. For a spur gear with a
    ''' positive shrinkage rate, the user can have the gear data scaled for shrinkage just for this
    ''' call.
    ''' </summary>
    Public Sub CreateToothOnly(ByVal strCommand As String)

        ' Nothing happens unless a component is active.
        If ComponentActive() <> ComponentActiveType.ComponentActive Then Exit Sub

        If Microsoft.VisualBasic.Left(strCommand, 6) = "Insert" Then
            Dim intReturn As Short
            If TypeOf (objActiveComponent) Is Spur Then
                Dim s As Spur = objActiveComponent
                ' The shrinkage question is asked only for spur gears with a rate above 0; a No
                ' answer, and every other component type, draws with the data as it stands.
                If s.sngShrinkageRate > 0 Then
                    Dim intResult As DialogResult
                    intResult = MessageBox.Show("The shrinkage rate is greater than 0." & vbCrLf & "Should the tooth cut be created with consideration of the shrinkage rate?", "GearTrax", MessageBoxButtons.YesNo)
                    If intResult = DialogResult.Yes Then
                        MessageBox.Show("GearTeq does not adjust the major diameter of the CAD model.  You will need to be adjusted manually.", "GearTrax", MessageBoxButtons.OK)
                        Dim dbl1, dbl2, dbl3 As Double
                        Dim obj As Spur.Standards
                        Dim strName As String
                        dbl1 = s.dblDiametralPitch
                        dbl2 = s.dblPressureAngle
                        dbl3 = s.dblMajorDiameter
                        obj = s.Gear_Standard
                        strName = s.strName
                        ' The name gets the rate added with four decimals, so "G1" at rate 0.01
                        ' becomes "G1-0.0100", and the active position's component name follows it
                        ' for this call.
                        s.strName = strName & "-" & Format(s.sngShrinkageRate, "0.0000")
                        objActivePosition.strComponentName = s.strName
                        ' The standard is switched to Free_Form while the changed values are in
                        ' place.
                        s.Gear_Standard = Spur.Standards.Free_Form
                        ' With rate 0.01, a pressure angle of 20 degrees becomes acos(cos 20 x
                        ' 1.01), about 18.36 degrees; diametral pitch 10 becomes 9.9, major
                        ' diameter 2.2 becomes 2.222, and the addendum grows by 0.022.
                        s.dblPressureAngle = ArcCos(Math.Cos(s.dblPressureAngle * (Math.PI / 180)) * (1 + s.sngShrinkageRate)) / (Math.PI / 180)
                        s.dblDiametralPitch = dbl1 * (1 - s.sngShrinkageRate)
                        s.dblMajorDiameter = dbl3 * (1 + s.sngShrinkageRate)
                        s.dblAddendum = s.dblAddendum + dbl3 * s.sngShrinkageRate
                        intReturn = CadRoutines.CreateToothEntitiesOnly(objActivePosition, 0, "", False, True)
                        ' The standard, diametral pitch, pressure angle and name are put back from
                        ' the copies taken before the change, and the position's component name is
                        ' reset to match.
                        s.Gear_Standard = obj
                        s.dblDiametralPitch = dbl1
                        s.dblPressureAngle = dbl2
                        s.strName = strName
                        objActivePosition.strComponentName = s.strName
                    Else
                        intReturn = CadRoutines.CreateToothEntitiesOnly(objActivePosition, 0, "", False, True)
                    End If
                Else
                    intReturn = CadRoutines.CreateToothEntitiesOnly(objActivePosition, 0, "", False, True)
                End If
            Else
                intReturn = CadRoutines.CreateToothEntitiesOnly(objActivePosition, 0, "", False, True)
            End If

            ' Codes 0 to 5 each have their own message, 91 shows nothing, and any other code
            ' reports an unknown error.
            Select Case intReturn
                Case 0
                    MessageBox.Show("The tooth cut entities were created.", "GearTrax", MessageBoxButtons.OK)
                Case 1
                    MessageBox.Show("The CAD document must have an active sketch to create the tooth cut entities.", "GearTrax", MessageBoxButtons.OK)
                Case 2
                    MessageBox.Show("The active CAD document is not a part document.", "GearTrax", MessageBoxButtons.OK)
                Case 3
                    MessageBox.Show("The active GearTrax component is not a spur gear.", "GearTrax", MessageBoxButtons.OK)
                Case 4
                    MessageBox.Show("The CAD document has a configuration with the GearTeq component name." & _
                    "  Delete the configuration or rename the component.", "GearTrax", MessageBoxButtons.OK)
                Case 5
                    MessageBox.Show("The CAD program is not running.", "GearTrax", MessageBoxButtons.OK)
                Case 91
                Case Else
                    MessageBox.Show("An unknown error occured creating the tooth sketch.", "GearTrax", MessageBoxButtons.OK)
            End Select
        End If


    End Sub

    ''' <summary>
    ''' Every status text change repaints the status strip, so messages set between long CAD calls
    ''' become visible.
    ''' </summary>
    Private Sub txtMessage_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMessage.TextChanged
        StatusStrip1.Refresh()
    End Sub

    ''' <summary>
    ''' A chosen folder replaces every component's own folder for part, lock-file and assembly
    ''' paths, and the preview is rebuilt; cancelling the dialog keeps the previous folder.
    ''' </summary>
    Private Sub btnBrowseCadFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowseCadFolder.Click
        If Me.FolderBrowserDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            m_strCadFileLocation = Me.FolderBrowserDialog1.SelectedPath
            UpdateList(cboModelCreate.SelectedIndex)
        End If
    End Sub

    Private Sub txtExistingFiles_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtExistingFiles.TextChanged

    End Sub
End Class
