' Turns a "create in CAD" button press into calls on CreateModelsGTX, or on CadRoutines for bevel
' tooth cuts, and also collapses the form's expanded layout. CreateInCAD is keyed by the name of
' the pressed button. For each gear family it reads a creation mode, usually by parsing a combo
' box's text into an enum. That mode selects one of three builds: full models plus assembly,
' single active components, or tooth entities only. Before a full build it either lists the target
' files that already exist and asks before overwriting, or shows a fixed warning. Around these
' calls it updates shared form state (CreatingNewComponent, blnCreateActiveModel, colGears), and
' several branches finish with frmGearTrax.colGearsRedo, while Retract separately resets the
' expansion flags, width and grid.
Imports GearTrax.DefaultGTX
Imports GearTrax.Default1
Imports GearTrax.CreateModelsGTX
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "External Procedures"
    ''' <summary>
    ''' Dispatches on the pressed button's name, and a name matching no Case falls through the outer
    ''' Select and does nothing. Enum.Parse throws ArgumentException when the combo text names no
    ''' enum member, and nothing here catches it, so an unmatched display item aborts before any
    ''' creation call. The sprocket, gear belt, pulley and worm branches end without calling
    ''' frmGearTrax.colGearsRedo. The spur, bevel, spline, cycloidal and elliptical branches all
    ''' call it.
    ''' </summary>
    Private Sub CreateInCAD(ByVal strButton As String)
        Select Case strButton
            Case "btnSpurCreateInCAD"
                ' The combo text is parsed unchanged, so the shown item must already spell the
                ' enum member with underscores, such as "Pinion_only". Every later family replaces
                ' spaces with underscores before parsing.
                Dim enmSpurCreate As SpurCreateInCAD = [Enum].Parse(GetType(SpurCreateInCAD), cboSpurCreate.Text)

                Select Case enmSpurCreate
                    Case SpurCreateInCAD.Both_models_and_assembly
                        ' Removes ".gtx" from the stored assembly name to get the CAD assembly
                        ' title; for example "SpurSet.gtx" becomes "SpurSet", and that title is
                        ' both the assembly file stem and the name handed to CreateAll.
                        Dim strAssyName As String = Replace(objAssemblyGearTeq.Name_Assembly, ".gtx", "")
                        Dim strPinFileName As String
                        Dim strGearFileName As String
                        Dim strAssyCADFileName As String
                        ' With no assembly path, all three targets go to the user's Documents
                        ' folder joined by an explicit backslash. Otherwise Path_Assembly is
                        ' concatenated straight onto the file name, so it must already end in a
                        ' separator. In that case the assembly file is built from strAssyPath, the
                        ' same value later passed to CreateAll.
                        If objAssemblyGearTeq.Path_Assembly = "" Then
                            strPinFileName = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\" & objSpurGear1.Name_Component & strPartExtension
                            strGearFileName = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\" & objSpurGear2.Name_Component & strPartExtension
                            strAssyCADFileName = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\" & strAssyName & strAssemblyExtension
                        Else
                            strPinFileName = objAssemblyGearTeq.Path_Assembly & objSpurGear1.Name_Component & strPartExtension
                            strGearFileName = objAssemblyGearTeq.Path_Assembly & objSpurGear2.Name_Component & strPartExtension
                            strAssyCADFileName = objAssemblyGearTeq.strAssyPath & strAssyName & strAssemblyExtension
                        End If
                        ' Collects each target that already exists, one per line with a two-space
                        ' indent. The prompt therefore names only real conflicts, and an empty
                        ' string means nothing would be overwritten; if just the gear file exists,
                        ' the list is the single line "  " plus its path.
                        Dim strListOfDocumentsThatExist As String = ""
                        If DetermineIfFileExists(strPinFileName) = True Then
                            strListOfDocumentsThatExist = "  " & strPinFileName
                        End If
                        If DetermineIfFileExists(strGearFileName) = True Then
                            If strListOfDocumentsThatExist = "" Then
                                strListOfDocumentsThatExist = "  " & strGearFileName
                            Else
                                strListOfDocumentsThatExist = strListOfDocumentsThatExist & vbNewLine & "  " & strGearFileName
                            End If
                        End If
                        If DetermineIfFileExists(strAssyCADFileName) = True Then
                            If strListOfDocumentsThatExist = "" Then
                                strListOfDocumentsThatExist = "  " & strAssyCADFileName
                            Else
                                strListOfDocumentsThatExist = strListOfDocumentsThatExist & vbNewLine & "  " & strAssyCADFileName
                            End If
                        End If
                        ' With no conflicts the build starts at once with no prompt. Otherwise
                        ' CreateAll runs only when the user presses OK; Cancel leaves the existing
                        ' files and the CAD session untouched.
                        If strListOfDocumentsThatExist = "" Then
                            CreateModelsGTX.CreateAll(objAssemblyGearTeq.strAssyPath, strAssyName)
                        Else
                            strListOfDocumentsThatExist = "The following file(s) will be overwritten:" & vbNewLine & strListOfDocumentsThatExist & vbNewLine & "Press OK to continue."
                            Dim dsrMessageResult As DialogResult = MessageBox.Show(strListOfDocumentsThatExist, "GearTrax", MessageBoxButtons.OKCancel)
                            If dsrMessageResult = System.Windows.Forms.DialogResult.OK Then
                                CreateModelsGTX.CreateAll(objAssemblyGearTeq.strAssyPath, strAssyName)
                            End If
                        End If
                    ' With chkSpurJoinedParts checked, only objSpurGear1 is created. Unchecked,
                    ' objSpurGear1 and then objSpurGear2 are created by two separate calls, each
                    ' with its own parameter object and component name.
                    Case SpurCreateInCAD.Both_models_only
                        If chkSpurJoinedParts.Checked = True Then
                            CreateModelsGTX.CreateActiveComponent(objSpurGear1, objAPSpurGear1, objSpurGear1.Name_Component)
                        Else
                            CreateModelsGTX.CreateActiveComponent(objSpurGear1, objAPSpurGear1, objSpurGear1.Name_Component)
                            CreateModelsGTX.CreateActiveComponent(objSpurGear2, objAPSpurGear2, objSpurGear2.Name_Component)
                        End If
                    Case SpurCreateInCAD.Pinion_only
                        CreateModelsGTX.CreateActiveComponent(objSpurGear1, objAPSpurGear1, objSpurGear1.Name_Component)
                    Case SpurCreateInCAD.Gear_only
                        ' When joined parts is checked, Gear_only also creates objSpurGear1. In
                        ' that state Pinion_only, Gear_only and Both_models_only all make the same
                        ' single call.
                        If chkSpurJoinedParts.Checked = True Then
                            CreateModelsGTX.CreateActiveComponent(objSpurGear1, objAPSpurGear1, objSpurGear1.Name_Component)
                        Else
                            CreateModelsGTX.CreateActiveComponent(objSpurGear2, objAPSpurGear2, objSpurGear2.Name_Component)
                        End If
                    ' Tooth-entity modes pass only the parameter object (objAP...) to
                    ' CreateToothOnly; neither the gear object nor a component name is supplied.
                    Case SpurCreateInCAD.Pinion_Tooth_Entities
                        CreateModelsGTX.CreateToothOnly(objAPSpurGear1)
                    Case SpurCreateInCAD.Gear_Tooth_Entities
                        CreateModelsGTX.CreateToothOnly(objAPSpurGear2)
                End Select
                ' Cleared after whichever mode ran, including when the overwrite prompt was
                ' cancelled. colGearsRedo then runs unconditionally.
                CreatingNewComponent = False
                frmGearTrax.colGearsRedo()
            Case "btnBevelCreateInCAD"
                ' Both flags are raised before any creation call. CreatingNewComponent is lowered
                ' again after the inner Select, so it is True only while the bevel creation calls
                ' run.
                CreatingNewComponent = True
                blnCreateActiveModel = True
                ' colGears is emptied and refilled with objBevel01 and then objBevel02 before any
                ' mode runs. The shared collection therefore holds exactly this pair, pinion
                ' first, during creation and during colGearsRedo.
                colGears.Clear()
                colGears.Add(objBevel01)
                colGears.Add(objBevel02)
                ' Spaces in the combo text become underscores before parsing, so a shown item
                ' "Pinion only" parses to BevelCreateInCAD.Pinion_only.
                Dim enmBevelCreate As BevelCreateInCAD = [Enum].Parse(GetType(BevelCreateInCAD), Replace(cboBevelCreate.Text, " ", "_"))
                Select Case enmBevelCreate
                    Case BevelCreateInCAD.Both_models_and_assembly
                        ' No file-existence check happens here. Instead a fixed warning always
                        ' appears, naming both bevel components and the bevel assembly and asking
                        ' for those documents to be closed.
                        Dim strMsg As String = "If " & objBevel01.Name_Component & ", " & objBevel02.Name_Component & " or " & objBevelAssy.Name_Assembly & " documents are open in CAD, please close them." & vbNewLine

                        ' The location sentence is chosen by testing strAssyPath. The path text
                        ' placed in the non-empty wording comes from Path_Assembly.
                        If objAssemblyGearTeq.strAssyPath = "" Then
                            strMsg = strMsg & "If those CAD files are present in MyDocuments, they will be over written." & vbNewLine
                        Else
                            strMsg = strMsg & "If those CAD files are present in " & objAssemblyGearTeq.Path_Assembly & ", they will be over written." & vbNewLine
                        End If
                        strMsg = strMsg & "To create the CAD models and assembly, press OK."
                        Dim dsrMessageResult As DialogResult = MessageBox.Show(strMsg, "GearTrax", MessageBoxButtons.OKCancel)
                        ' The title is derived whether or not OK was pressed but is used only on
                        ' OK. Cancel skips creation while still clearing CreatingNewComponent and
                        ' calling colGearsRedo below.
                        Dim strAssyName As String = Replace(objAssemblyGearTeq.Name_Assembly, ".gtx", "")
                        If dsrMessageResult = System.Windows.Forms.DialogResult.OK Then
                            CreateModelsGTX.CreateAll(objAssemblyGearTeq.strAssyPath, strAssyName)
                        End If
                    Case BevelCreateInCAD.Both_models_only
                        CreateModelsGTX.CreateActiveComponent(objBevel01, objAPBevel01, objBevel01.Name_Component)
                        CreateModelsGTX.CreateActiveComponent(objBevel02, objAPBevel02, objBevel02.Name_Component)
                    Case BevelCreateInCAD.Pinion_only
                        CreateModelsGTX.CreateActiveComponent(objBevel01, objAPBevel01, objBevel01.Name_Component)
                    Case BevelCreateInCAD.Gear_only
                        CreateModelsGTX.CreateActiveComponent(objBevel02, objAPBevel02, objBevel02.Name_Component)
                    ' Tooth-cut modes bypass CreateModelsGTX and call
                    ' CadRoutines.CreateBevelToothCut. It receives both the gear object and its
                    ' parameter object, and no component name.
                    Case BevelCreateInCAD.Pinion_Tooth_Cut_on_Active_Part
                        CadRoutines.CreateBevelToothCut(objBevel01, objAPBevel01)
                    Case BevelCreateInCAD.Gear_Tooth_Cut_on_Active_Part
                        CadRoutines.CreateBevelToothCut(objBevel02, objAPBevel02)
                End Select
                CreatingNewComponent = False
                frmGearTrax.colGearsRedo()
            Case "btnSprocketCreateInCAD"
                CreatingNewComponent = True
                blnCreateActiveModel = True
                ' Only two sprocket modes are handled. Any other parsed value matches no Case and
                ' creates nothing, yet the flags are still set and reset.
                Dim enmSprocketCreate As SprocketCreateInCAD = [Enum].Parse(GetType(SprocketCreateInCAD), Replace(cboSprocketCreate.Text, " ", "_"))
                Select Case enmSprocketCreate
                    Case SprocketCreateInCAD.Sprocket_Model
                        CreateModelsGTX.CreateActiveComponent(objSprocket01, objAPSprocket01, objSprocket01.Name_Component)
                    Case SprocketCreateInCAD.Sprocket_Tooth_Entities
                        CreateModelsGTX.CreateToothOnly(objAPSprocket01)
                End Select
                CreatingNewComponent = False
            Case "btnGearBeltCreateInCAD"
                CreatingNewComponent = True
                blnCreateActiveModel = True
                ' The gear belt and belt pulley have no mode selection: each press creates exactly
                ' one active component, framed by the same flag set and reset.
                CreateModelsGTX.CreateActiveComponent(objGearBelt01, objAPGearBelt01, objGearBelt01.Name_Component)
                CreatingNewComponent = False
            Case "btnBeltPulleyCreateInCAD"
                CreatingNewComponent = True
                blnCreateActiveModel = True
                CreateModelsGTX.CreateActiveComponent(objPulley01, objAPPulley01, objPulley01.Name_Component)
                CreatingNewComponent = False
            Case "btnWormGearSetCreateInCAD"
                CreatingNewComponent = True
                blnCreateActiveModel = True
                ' The mode enum is nested in WormGearSet. Case Else below treats every mode other
                ' than Both_models_and_assembly as a single-component build of objWorm01.
                Dim enmWormGearSetCreateInCAD As WormGearSet.CreateWormWheel = [Enum].Parse(GetType(WormGearSet.CreateWormWheel), Replace(cboWormGearSetCreateInCAD.Text, " ", "_"))
                Select Case enmWormGearSetCreateInCAD
                    Case WormGearSet.CreateWormWheel.Both_models_and_assembly
                        ' The warning names the worm and wheel documents as Name_Component plus
                        ' "_worm" and "_wheel"; a component named "Worm01" gives "Worm01_worm" and
                        ' "Worm01_wheel".
                        Dim strMsg As String = "If " & objWorm01.Name_Component & "_worm, " & objWorm01.Name_Component & "_wheel or " & objWormAssy.Name_Assembly & " documents are open in CAD, please close them." & vbNewLine
                        If objAssemblyGearTeq.strAssyPath = "" Then
                            strMsg = strMsg & "If those CAD files are present in MyDocuments, they will be over written." & vbNewLine
                        Else
                            strMsg = strMsg & "If those CAD files are present in " & objAssemblyGearTeq.Path_Assembly & ", they will be over written." & vbNewLine
                        End If
                        strMsg = strMsg & "To create the CAD models and assembly, press OK."
                        Dim dsrMessageResult As DialogResult = MessageBox.Show(strMsg, "GearTrax", MessageBoxButtons.OKCancel)
                        Dim strAssyName As String = Replace(objAssemblyGearTeq.Name_Assembly, ".gtx", "")
                        If dsrMessageResult = System.Windows.Forms.DialogResult.OK Then
                            CreateModelsGTX.CreateAll(objAssemblyGearTeq.strAssyPath, strAssyName)
                        End If
                    Case Else
                        ' A cavity wheel cut asks for confirmation first, and Cancel skips
                        ' creation. Any other cut method builds immediately with no prompt. The
                        ' prompt's document names are fixed text and do not follow Name_Component.
                        If objWorm01.Wheel_Cut_Method = WormGearSet.CutMethod.Cavity Then
                            Dim dsrResult As DialogResult = MessageBox.Show("If Worm01_wheel, Worm01_worm or WormAssembly documents are open in CAD, please close them.  If those CAD files are present in MyDocuments, they will be over written. To continue press OK.", "GearTrax", MessageBoxButtons.OKCancel)
                            If (dsrResult = DialogResult.OK) Then
                                CreateModelsGTX.CreateActiveComponent(objWorm01, objAPWorm01, objWorm01.Name_Component)
                            End If
                        Else
                            CreateModelsGTX.CreateActiveComponent(objWorm01, objAPWorm01, objWorm01.Name_Component)
                        End If
                End Select
                CreatingNewComponent = False
            Case "btnSplineCreateInCAD"
                CreatingNewComponent = True
                blnCreateActiveModel = True
                ' colGears is refilled with the external spline and then the internal spline,
                ' mirroring the bevel branch's pair ordering.
                colGears.Clear()
                colGears.Add(objSplineEXT)
                colGears.Add(objSplineINT)
                Dim enmSplineCreateInCAD As SplineCreateInCAD = [Enum].Parse(GetType(SplineCreateInCAD), Replace(cboSplineCreateInCAD.Text, " ", "_"))
                Select Case enmSplineCreateInCAD
                    Case SplineCreateInCAD.Both_models_and_assembly
                        ' Same fixed-warning flow as the bevel branch, built from the external,
                        ' internal and spline assembly names. The strAssyPath test again picks the
                        ' Documents or path-specific wording.
                        Dim strMsg As String = "If " & objSplineEXT.Name_Component & ", " & objSplineINT.Name_Component & " or " & objSplineAssy.Name_Assembly & " documents are open in SOLIDWORKS, please close them." & vbNewLine
                        If objAssemblyGearTeq.strAssyPath = "" Then
                            strMsg = strMsg & "If those SOLIDWORKS files are present in MyDocuments, they will be over written." & vbNewLine
                        Else
                            strMsg = strMsg & "If those SOLIDWORKS files are present in " & objAssemblyGearTeq.Path_Assembly & ", they will be over written." & vbNewLine
                        End If
                        strMsg = strMsg & "To create the CAD models and assembly, press OK."
                        Dim dsrMessageResult As DialogResult = MessageBox.Show(strMsg, "GearTrax", MessageBoxButtons.OKCancel)

                        Dim strAssyName As String = Replace(objAssemblyGearTeq.Name_Assembly, ".gtx", "")
                        If dsrMessageResult = System.Windows.Forms.DialogResult.OK Then
                            CreateModelsGTX.CreateAll(objAssemblyGearTeq.strAssyPath, strAssyName)
                        End If
                    Case SplineCreateInCAD.Both_models_only
                        CreateModelsGTX.CreateActiveComponent(objSplineEXT, objAPSplineEXT, objSplineEXT.Name_Component)
                        CreateModelsGTX.CreateActiveComponent(objSplineINT, objAPSplineINT, objSplineINT.Name_Component)
                    ' Internal_only and External_only each build one spline; Both_models_only
                    ' builds external first, then internal.
                    Case SplineCreateInCAD.Internal_only
                        CreateModelsGTX.CreateActiveComponent(objSplineINT, objAPSplineINT, objSplineINT.Name_Component)
                    Case SplineCreateInCAD.External_only
                        CreateModelsGTX.CreateActiveComponent(objSplineEXT, objAPSplineEXT, objSplineEXT.Name_Component)
                    ' Tooth-entity modes pass only the matching spline's parameter object to
                    ' CreateToothOnly.
                    Case SplineCreateInCAD.Internal_tooth_entities
                        CreateModelsGTX.CreateToothOnly(objAPSplineINT)
                    Case SplineCreateInCAD.External_tooth_entities
                        CreateModelsGTX.CreateToothOnly(objAPSplineEXT)
                End Select
                CreatingNewComponent = False
                frmGearTrax.colGearsRedo()
            Case "btnCycloidalCreateInCAD"
                ' colGears is refilled with the single cycloidal set object before the mode is
                ' parsed, so it holds one entry during creation and colGearsRedo.
                colGears.Clear()
                colGears.Add(objCycloidalSet)
                Dim enmCycloidalCreateInCAD As CycloidalCreation = [Enum].Parse(GetType(CycloidalCreation), Replace(cboCycloidalCreateInCAD.Text, " ", "_"))
                Select Case enmCycloidalCreateInCAD
                    Case CycloidalCreation.Models_and_Assembly
                        Dim strAssyName As String = Replace(objAssemblyGearTeq.Name_Assembly, ".gtx", "")
                        Dim strPartFileName1 As String
                        Dim strPartFileName2 As String
                        Dim strAssemblyCADFileName As String
                        ' Part file names depend on the set type. With a Name_Component of "Cyc1",
                        ' Cycloidal_Parallel checks for "Cyc1Pins" and "Cyc1Lobes", and
                        ' Dual_Cycloidal checks for "Cyc1EXT" and "Cyc1INT". Any other set type
                        ' matches neither branch, so Models_and_Assembly then creates nothing.
                        If objCycloidalSet.Type_of_Set = CycloidalSet.TypeOfSet.Cycloidal_Parallel Then
                            ' Same Documents fallback and separator rule as the spur branch. Here
                            ' the part names carry the "Pins" and "Lobes" suffixes, and the
                            ' assembly file again uses strAssyPath.
                            If objAssemblyGearTeq.Path_Assembly = "" Then
                                strPartFileName1 = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\" & objCycloidalSet.Name_Component & "Pins" & strPartExtension
                                strPartFileName2 = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\" & objCycloidalSet.Name_Component & "Lobes" & strPartExtension
                                strAssemblyCADFileName = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\" & strAssyName & strAssemblyExtension
                            Else
                                strPartFileName1 = objAssemblyGearTeq.Path_Assembly & objCycloidalSet.Name_Component & "Pins" & strPartExtension
                                strPartFileName2 = objAssemblyGearTeq.Path_Assembly & objCycloidalSet.Name_Component & "Lobes" & strPartExtension
                                strAssemblyCADFileName = objAssemblyGearTeq.strAssyPath & strAssyName & strAssemblyExtension
                            End If
                            ' Lists the existing targets one per indented line. An empty list
                            ' builds at once; otherwise the overwrite prompt must be confirmed
                            ' with OK.
                            Dim strListOfDocumentsThatExist As String = ""
                            If DetermineIfFileExists(strPartFileName1) = True Then
                                strListOfDocumentsThatExist = "  " & strPartFileName1
                            End If
                            If DetermineIfFileExists(strPartFileName2) = True Then
                                If strListOfDocumentsThatExist = "" Then
                                    strListOfDocumentsThatExist = "  " & strPartFileName2
                                Else
                                    strListOfDocumentsThatExist = strListOfDocumentsThatExist & vbNewLine & "  " & strPartFileName2
                                End If
                            End If
                            If DetermineIfFileExists(strAssemblyCADFileName) = True Then
                                If strListOfDocumentsThatExist = "" Then
                                    strListOfDocumentsThatExist = "  " & strAssemblyCADFileName
                                Else
                                    strListOfDocumentsThatExist = strListOfDocumentsThatExist & vbNewLine & "  " & strAssemblyCADFileName
                                End If
                            End If
                            If strListOfDocumentsThatExist = "" Then
                                CreateModelsGTX.CreateAll(objAssemblyGearTeq.strAssyPath, strAssyName)
                            Else
                                strListOfDocumentsThatExist = "The following file(s) will be overwritten:" & vbNewLine & strListOfDocumentsThatExist & vbNewLine & "Press OK to continue."
                                Dim dsrMessageResult As DialogResult = MessageBox.Show(strListOfDocumentsThatExist, "GearTrax", MessageBoxButtons.OKCancel)
                                If dsrMessageResult = System.Windows.Forms.DialogResult.OK Then
                                    CreateModelsGTX.CreateAll(objAssemblyGearTeq.strAssyPath, strAssyName)
                                End If
                            End If
                        ElseIf objCycloidalSet.Type_of_Set = CycloidalSet.TypeOfSet.Dual_Cycloidal Then
                            ' Mirrors the parallel case step for step; the only difference is the
                            ' "EXT" and "INT" suffixes on the two part files.
                            If objAssemblyGearTeq.Path_Assembly = "" Then
                                strPartFileName1 = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\" & objCycloidalSet.Name_Component & "EXT" & strPartExtension
                                strPartFileName2 = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\" & objCycloidalSet.Name_Component & "INT" & strPartExtension
                                strAssemblyCADFileName = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\" & strAssyName & strAssemblyExtension
                            Else
                                strPartFileName1 = objAssemblyGearTeq.Path_Assembly & objCycloidalSet.Name_Component & "EXT" & strPartExtension
                                strPartFileName2 = objAssemblyGearTeq.Path_Assembly & objCycloidalSet.Name_Component & "INT" & strPartExtension
                                strAssemblyCADFileName = objAssemblyGearTeq.strAssyPath & strAssyName & strAssemblyExtension
                            End If
                            Dim strListOfDocumentsThatExist As String = ""
                            If DetermineIfFileExists(strPartFileName1) = True Then
                                strListOfDocumentsThatExist = "  " & strPartFileName1
                            End If
                            If DetermineIfFileExists(strPartFileName2) = True Then
                                If strListOfDocumentsThatExist = "" Then
                                    strListOfDocumentsThatExist = "  " & strPartFileName2
                                Else
                                    strListOfDocumentsThatExist = strListOfDocumentsThatExist & vbNewLine & "  " & strPartFileName2
                                End If
                            End If
                            If DetermineIfFileExists(strAssemblyCADFileName) = True Then
                                If strListOfDocumentsThatExist = "" Then
                                    strListOfDocumentsThatExist = "  " & strAssemblyCADFileName
                                Else
                                    strListOfDocumentsThatExist = strListOfDocumentsThatExist & vbNewLine & "  " & strAssemblyCADFileName
                                End If
                            End If
                            If strListOfDocumentsThatExist = "" Then
                                CreateModelsGTX.CreateAll(objAssemblyGearTeq.strAssyPath, strAssyName)
                            Else
                                strListOfDocumentsThatExist = "The following file(s) will be overwritten:" & vbNewLine & strListOfDocumentsThatExist & vbNewLine & "Press OK to continue."
                                Dim dsrMessageResult As DialogResult = MessageBox.Show(strListOfDocumentsThatExist, "GearTrax", MessageBoxButtons.OKCancel)
                                If dsrMessageResult = System.Windows.Forms.DialogResult.OK Then
                                    CreateModelsGTX.CreateAll(objAssemblyGearTeq.strAssyPath, strAssyName)
                                End If
                            End If
                        End If
                    ' Every mode other than Models_and_Assembly builds the whole cycloidal set as
                    ' one active component, with no file check or prompt.
                    Case Else
                        CreateModelsGTX.CreateActiveComponent(objCycloidalSet, objAPCycloidal, objCycloidalSet.Name_Component)
                End Select
                CreatingNewComponent = False
                frmGearTrax.colGearsRedo()
            Case "btnEllipticalCreateInCAD"
                CreatingNewComponent = True
                blnCreateActiveModel = True
                colGears.Clear()
                colGears.Add(objEllipticalGear)
                ' The mode comes from the gear object's Create_in_CAD property rather than a combo
                ' box, so this branch has no string parsing and no Enum.Parse failure.
                Dim enmEllipticalCreateInCAD As EllipticalCreation = objEllipticalGear.Create_in_CAD

                Select Case enmEllipticalCreateInCAD
                    Case EllipticalCreation.Models_and_Assembly
                        Dim strAssemblyTitle As String = Replace(objAssemblyGearTeq.Name_Assembly, ".gtx", "")
                        Dim strModelPath As String
                        Dim strAssyCADFileName As String
                        ' Only objEllipticalGear's part file and the assembly file are checked,
                        ' with the same Documents fallback and separator rule as the spur branch.
                        ' The assembly file uses strAssyPath.
                        If objAssemblyGearTeq.Path_Assembly = "" Then
                            strModelPath = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\" & objEllipticalGear.Name_Component & strPartExtension
                            strAssyCADFileName = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\" & strAssemblyTitle & strAssemblyExtension
                        Else
                            strModelPath = objAssemblyGearTeq.Path_Assembly & objEllipticalGear.Name_Component & strPartExtension
                            strAssyCADFileName = objAssemblyGearTeq.strAssyPath & strAssemblyTitle & strAssemblyExtension
                        End If
                        ' Same conflict list as the other families, but at most two lines long,
                        ' since only two targets are checked.
                        Dim strListOfDocumentsThatExist As String = ""
                        If DetermineIfFileExists(strModelPath) = True Then
                            strListOfDocumentsThatExist = "  " & strModelPath
                        End If
                        If DetermineIfFileExists(strAssyCADFileName) = True Then
                            If strListOfDocumentsThatExist = "" Then
                                strListOfDocumentsThatExist = "  " & strAssyCADFileName
                            Else
                                strListOfDocumentsThatExist = strListOfDocumentsThatExist & vbNewLine & "  " & strAssyCADFileName
                            End If
                        End If
                        If strListOfDocumentsThatExist = "" Then
                            CreateModelsGTX.CreateAll(objAssemblyGearTeq.strAssyPath, strAssemblyTitle)
                        Else
                            strListOfDocumentsThatExist = "The following file(s) will be overwritten:" & vbNewLine & strListOfDocumentsThatExist & vbNewLine & "Press OK to continue."
                            Dim dsrMessageResult As DialogResult = MessageBox.Show(strListOfDocumentsThatExist, "GearTrax", MessageBoxButtons.OKCancel)
                            If dsrMessageResult = System.Windows.Forms.DialogResult.OK Then
                                CreateModelsGTX.CreateAll(objAssemblyGearTeq.strAssyPath, strAssemblyTitle)
                            End If
                        End If
                    ' Gear mode builds one active component. An EllipticalCreation value other
                    ' than these two matches no Case and creates nothing.
                    Case EllipticalCreation.Gear
                        CreateModelsGTX.CreateActiveComponent(objEllipticalGear, objAPElliptical1, objEllipticalGear.Name_Component)
                End Select
                ' colGearsRedo runs whatever the mode, and also after a cancelled overwrite
                ' prompt.
                frmGearTrax.colGearsRedo()
        End Select
    End Sub
    ''' <summary>
    ''' Collapses the expanded layout. Only tab index 0 shifts its spur controls back to the left,
    ''' but every tab gets the same resets of the expansion collection, the spur panel flags, the
    ''' last-button marker, the form width and the data grid.
    ''' </summary>
    Private Sub Retract()
        ' The selected tab index is held as an Int16 for the Select below. Any index other than 0
        ' skips the control shift but still reaches every reset after it.
        Dim shtSelectedIndex As Int16 = tabGearTraxSelectedIndex
        Select Case shtSelectedIndex
            Case 0
                Call ShiftControlsLeft(colControlsSpur, True)
        End Select
        ' Emptying colExpandedCollection and clearing IsExpanded together leave the form in its
        ' collapsed state, whichever panel was open.
        colExpandedCollection.Clear()
        IsExpanded = False
        blnSpurActiveCAD = False
        blnSpurActivePlanet = False
        blnSpurActiveHub = False
        blnSpurActiveBalance = False
        blnSpurActiveInspect = False
        blnSpurActiveSizing = False
        blnSpurActiveOptions = False
        ' Set to the literal text "nothing", not the VB Nothing reference, so the marker stays a
        ' non-null string for later comparisons.
        btnLastExpansionButtonPushed = "nothing"
        ' Restores the fixed collapsed width of 800 pixels, independent of how wide the form was
        ' while expanded.
        Me.Width = 800
        ' The grid is both hidden and disabled, so it neither shows nor takes input until
        ' something shows it again.
        grdData.Visible = False
        grdData.Enabled = False
        frmSizingIsHandleCreated = False
    End Sub
#End Region
End Class
