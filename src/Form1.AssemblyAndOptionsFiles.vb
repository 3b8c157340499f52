Imports System.Math
Imports System.IO
Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Formatters
Imports System.Runtime.Serialization.Formatters.Soap
Imports GearTrax.FormControls

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "code block - save assembly"
    ''' <summary>
    ''' Writes the current assembly to its .gtx file as SOAP. The dialog's file name is first set
    ''' from the active tab's assembly name. An assembly without a path is handed to Save As
    ''' instead. Otherwise the assembly and its components are renamed after the file, and then the
    ''' whole objAssemblyGearTeq graph is written.
    ''' </summary>
    Private Sub mnuFileSaveAssembly_Click(sender As Object, e As EventArgs) Handles mnuFileSaveAssembly.Click
        Dim frmTemp As frmGearTrax = frmGearTrax
        Dim objSoapFormatter As New System.Runtime.Serialization.Formatters.Soap.SoapFormatter(Nothing, New System.Runtime.Serialization.StreamingContext(StreamingContextStates.File))
        Dim strAssemblyName As String

        ' Tab indices 0 to 8 follow the same order as the screens in OpenAssembly; any other index
        ' leaves the dialog's file name unchanged.
        Select Case DefaultGTX.tabGearTraxSelectedIndex
            Case 0 : frmTemp.SaveFileDialog1.FileName = DefaultGTX.objSpurAssy.Name_Assembly
            Case 1 : frmTemp.SaveFileDialog1.FileName = DefaultGTX.objBevelAssy.Name_Assembly
            Case 2 : frmTemp.SaveFileDialog1.FileName = DefaultGTX.objSprocketAssy.Name_Assembly
            Case 3 : frmTemp.SaveFileDialog1.FileName = DefaultGTX.objGearBeltAssy.Name_Assembly
            Case 4 : frmTemp.SaveFileDialog1.FileName = DefaultGTX.objPulleyAssy.Name_Assembly
            Case 5 : frmTemp.SaveFileDialog1.FileName = DefaultGTX.objWormAssy.Name_Assembly
            Case 6 : frmTemp.SaveFileDialog1.FileName = DefaultGTX.objSplineAssy.Name_Assembly
            Case 7 : frmTemp.SaveFileDialog1.FileName = DefaultGTX.objCycloidalAssy.Name_Assembly
            Case 8 : frmTemp.SaveFileDialog1.FileName = DefaultGTX.objEllipticalAssy.Name_Assembly
        End Select
        ' An empty path means the assembly has never been saved, so Save As runs and nothing else
        ' here does.
        If objAssemblyGearTeq.strAssyPath = "" Then
            mnuFileSaveAsAssembly_Click(sender, e)
            Exit Sub
        End If

        ' Replace is case-sensitive and removes every ".gtx" in the name: "Drive.gtx" gives
        ' "Drive", while "Drive.GTX" keeps its extension.
        strAssemblyName = System.IO.Path.GetFileName(objAssemblyGearTeq.strFullAssyName).ToString
        strAssemblyName = Replace(strAssemblyName, ".gtx", "")

        ' Components take their names from the assembly name: "Drive" gives "DriveGear" and
        ' "DrivePinion" for spur gears, while worm and cycloidal components take the bare name.
        Select Case DefaultGTX.tabGearTraxSelectedIndex
            Case 0 : DefaultGTX.objSpurAssy.Name_Assembly = strAssemblyName
                DefaultGTX.objSpurGear2.Name_Component = strAssemblyName & "Gear"
                DefaultGTX.objSpurGear1.Name_Component = strAssemblyName & "Pinion"
            Case 1 : DefaultGTX.objBevelAssy.Name_Assembly = strAssemblyName
                DefaultGTX.objBevel01.Name_Component = strAssemblyName & "Pinion"
                DefaultGTX.objBevel02.Name_Component = strAssemblyName & "Gear"
            Case 2 : DefaultGTX.objSprocketAssy.Name_Assembly = strAssemblyName
                DefaultGTX.objSprocket01.Name_Component = strAssemblyName & "Sprocket"
            Case 3 : DefaultGTX.objGearBeltAssy.Name_Assembly = strAssemblyName
                DefaultGTX.objGearBelt01.Name_Component = strAssemblyName & "Pulley"
            Case 4 : DefaultGTX.objPulleyAssy.Name_Assembly = strAssemblyName
                DefaultGTX.objPulley01.Name_Component = strAssemblyName & "Pulley"
            Case 5 : DefaultGTX.objWormAssy.Name_Assembly = strAssemblyName
                DefaultGTX.objWorm01.Name_Component = strAssemblyName
            Case 6 : DefaultGTX.objSplineAssy.Name_Assembly = strAssemblyName
                DefaultGTX.objSplineEXT.Name_Component = strAssemblyName & "EXT"
                DefaultGTX.objSplineINT.Name_Component = strAssemblyName & "INT"
            Case 7 : DefaultGTX.objCycloidalAssy.Name_Assembly = strAssemblyName
                DefaultGTX.objCycloidalSet.Name_Component = strAssemblyName
            Case 8 : DefaultGTX.objEllipticalAssy.Name_Assembly = strAssemblyName
                DefaultGTX.objEllipticalGear.Name_Component = strAssemblyName & "Gear"
        End Select
        ' The directory is checked first because a FileStream cannot be created in a missing
        ' folder. FileMode.Create overwrites any existing file of that name.
        If DetermineIfDirectoryExists(objAssemblyGearTeq.strAssyPath) = True Then
            Dim objFileStream As New System.IO.FileStream(objAssemblyGearTeq.strFullAssyName, System.IO.FileMode.Create)
            objSoapFormatter.Serialize(objFileStream, objAssemblyGearTeq)
            objFileStream.Close()
            ' The dirty flag is cleared only after the stream has been written and closed.
            objAssemblyGearTeq.IsDirty = False

            objOptions.AddRecentFile(objAssemblyGearTeq.strFullAssyName)
        Else
            MessageBox.Show("GearTrax File not saved, msg267995. Path not found: " & objAssemblyGearTeq.strAssyPath)
        End If
        ' The tabs are refreshed whether or not the file was written.
        UpdateTABs()
        frmTemp = Nothing
    End Sub

#End Region

#Region "Code block - Open Assembly"
    ''' <summary>
    ''' Asks for a .gtx file, starting from the current assembly's name, and opens it through
    ''' OpenAssembly; a cancel only turns redrawing back on. Either way the graphics window is
    ''' zoomed to fit afterwards.
    ''' </summary>
    Private Sub mnuFileOpenAssembly_Click(sender As Object, e As EventArgs) Handles mnuFileOpenAssembly.Click
        Dim frmTemp As frmGearTrax = frmGearTrax
        Me.Cursor = Cursors.AppStarting
        With frmTemp.OpenFileDialog1
            .CheckFileExists = True
            .ShowReadOnly = False
            .Filter = "GearTrax Files *.gtx|*.gtx"
            .FilterIndex = 2
            .FileName = objAssemblyGearTeq.strFullAssyName
            Me.Cursor = Cursors.WaitCursor
            If .ShowDialog = System.Windows.Forms.DialogResult.OK Then
                ' The chosen name is stored before opening, so it stays even if the open fails.
                objAssemblyGearTeq.strFullAssyName = .FileName
                OpenAssembly(objAssemblyGearTeq.strFullAssyName)
            Else
                ' On cancel, redraw is re-enabled here, since OpenAssembly does not run to do it.
                frmTemp.blnRedraw = True
                Me.Cursor = Cursors.Arrow
            End If
        End With
        'redraw
        frmTemp.subZoomToFit()
        Me.Cursor = Cursors.Default
        frmTemp = Nothing
    End Sub

    ''' <summary>
    ''' Loads a .gtx file. The file first goes through ConvertFile and is then deserialized as SOAP
    ''' into objAssemblyGearTeq; if that fails, a legacy reader is tried. The type of the first
    ''' component picks which tab's assembly, positions and components are set. After that the
    ''' shared controls, values and drawing are refreshed. Redrawing is held off from just before
    ''' deserializing until the end.
    ''' </summary>
    Public Sub OpenAssembly(ByVal strPath As String)
        Dim oSerializer As New System.Runtime.Serialization.Formatters.Soap.SoapFormatter(Nothing, New System.Runtime.Serialization.StreamingContext(StreamingContextStates.File))
        ' The binder decides which types the stored type names are read as.
        oSerializer.Binder = New SoapTypeBinder
        Dim oFilestream As FileStream = Nothing
        Dim objResult As Object

        ' A missing file shows a message and returns before redraw is switched off.
        If DetermineIfFileExists(strPath) Then
            ConvertFile(strPath)
            oFilestream = New FileStream(strPath, FileMode.Open)
        Else
            MessageBox.Show("The GearTrax file could not be located.", "GearTrax", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
            objGearTeq.Cursor = Cursors.Arrow
            Exit Sub
        End If

        ' Redraw stays off while the objects the window draws are being replaced.
        frmGearTrax.blnRedraw = False

        Try
            ' A file holding anything other than an AssemblyGTX fails the cast and is handled like
            ' a read failure.
            objAssemblyGearTeq = CType(oSerializer.Deserialize(oFilestream), AssemblyGTX)
        Catch ex As System.Exception
            ' The stream is closed before the legacy reader opens the same path.
            oFilestream.Close()
            DefaultGTX.objGearTeq.Cursor = Cursors.Arrow
            frmGearTrax.blnRedraw = True
            Try
                ' A legacy file that opens returns here without the tab setup below. An exception
                ' from the legacy reader is ignored, and the original error is shown instead.
                If OpenGearTraxFile(strPath) Then
                    MessageBox.Show("A legacy GearTrax file was opened.", "GearTrax")
                    Exit Sub
                End If
            Catch e As System.Exception

            End Try
            MessageBox.Show("An error occurred opening the file." & ex.Message, "GearTrax")
            Exit Sub
        End Try
        oFilestream.Close()

        'Set Assembly OBJECT

        objResult = objAssemblyGearTeq.colAssyComponents(1)

        ' The first component's type alone decides the tab. If it matches none of the types below,
        ' no tab fields are set, but the shared refresh still runs.
        If TypeOf (objResult) Is Spur Then
            'Set cboGearTraxTabs index
            cboGearTraxTabs.Text = enmGearTraxTabs.Spur_Helical.ToString
            ' The loaded assembly becomes the spur assembly and takes the path it was opened from.
            DefaultGTX.objSpurAssy = objAssemblyGearTeq
            DefaultGTX.objSpurAssy.strFullAssyName = strPath
            DefaultGTX.objAPSpurGear1 = DefaultGTX.objSpurAssy.colAssyPositions(1)
            DefaultGTX.objAPSpurGear2 = objSpurAssy.colAssyPositions(2)
            DefaultGTX.objSpurGear1 = objSpurAssy.colAssyComponents(1)
            DefaultGTX.objSpurGear2 = objSpurAssy.colAssyComponents(2)
            ' Gears 3 and 4 are read only when the file holds more than two or three components;
            ' otherwise the previous third and fourth gear objects stay.
            If objSpurAssy.colAssyComponents.Count > 2 Then
                DefaultGTX.objAPSpurGear3 = objSpurAssy.colAssyPositions(3)
                DefaultGTX.objSpurGear3 = objSpurAssy.colAssyComponents(3)
            End If
            If objSpurAssy.colAssyComponents.Count > 3 Then
                DefaultGTX.objAPSpurGear4 = objSpurAssy.colAssyPositions(4)
                DefaultGTX.objSpurGear4 = objSpurAssy.colAssyComponents(4)
            End If
            ' The screen index matches the tab order used when saving.
            SwitchComponentScreen(0)
            ' Column visibility and gear labels follow the planetary mode stored in the assembly.
            SetUpPlanetaryAlso(Default1.objAssemblyGearTeq.Mode_Planet)
        ElseIf TypeOf (objResult) Is Bevel Then
            cboGearTraxTabs.Text = enmGearTraxTabs.Bevel_Gears.ToString
            DefaultGTX.objBevelAssy = objAssemblyGearTeq
            DefaultGTX.objBevelAssy.strFullAssyName = strPath
            DefaultGTX.objAPBevel01 = objAssemblyGearTeq.colAssyPositions(1)
            DefaultGTX.objAPBevel02 = objAssemblyGearTeq.colAssyPositions(2)
            ' After loading, the second bevel's mating position is set to the first bevel's name.
            DefaultGTX.objAPBevel02.Mating_Assembly_Position = DefaultGTX.objAPBevel01.strName
            DefaultGTX.objBevel01 = objAssemblyGearTeq.colAssyComponents(1)
            DefaultGTX.objBevel02 = objAssemblyGearTeq.colAssyComponents(2)
            SwitchComponentScreen(1)
        ElseIf TypeOf (objResult) Is Sprocket Then
            cboGearTraxTabs.Text = enmGearTraxTabs.Sprockets.ToString
            DefaultGTX.objSprocketAssy = objAssemblyGearTeq
            DefaultGTX.objSprocketAssy.strFullAssyName = strPath
            DefaultGTX.objAPSprocket01 = objAssemblyGearTeq.colAssyPositions(1)
            DefaultGTX.objSprocket01 = objAssemblyGearTeq.colAssyComponents(1)
            SwitchComponentScreen(2)
        ElseIf TypeOf (objResult) Is GearBelt Then
            cboGearTraxTabs.Text = enmGearTraxTabs.Synchronous_Belt_Pulleys.ToString
            DefaultGTX.objGearBeltAssy = objAssemblyGearTeq
            DefaultGTX.objGearBeltAssy.strFullAssyName = strPath
            DefaultGTX.objAPGearBelt01 = objAssemblyGearTeq.colAssyPositions(1)
            DefaultGTX.objGearBelt01 = objAssemblyGearTeq.colAssyComponents(1)
            SwitchComponentScreen(3)
        ElseIf TypeOf (objResult) Is BeltPulley Then
            cboGearTraxTabs.Text = enmGearTraxTabs.Belt_Pulleys.ToString
            DefaultGTX.objPulleyAssy = objAssemblyGearTeq
            DefaultGTX.objPulleyAssy.strFullAssyName = strPath
            DefaultGTX.objAPPulley01 = objAssemblyGearTeq.colAssyPositions(1)
            DefaultGTX.objPulley01 = objAssemblyGearTeq.colAssyComponents(1)
            SwitchComponentScreen(4)
        ElseIf TypeOf (objResult) Is WormGearSet Then
            cboGearTraxTabs.Text = enmGearTraxTabs.Worm_Gears.ToString
            DefaultGTX.objWormAssy = objAssemblyGearTeq
            DefaultGTX.objWormAssy.strFullAssyName = strPath
            DefaultGTX.objAPWorm01 = objAssemblyGearTeq.colAssyPositions(1)
            DefaultGTX.objWorm01 = objAssemblyGearTeq.colAssyComponents(1)
            SwitchComponentScreen(5)
        ElseIf TypeOf (objResult) Is SplineExternal Or TypeOf (objResult) Is SplineInternal Then
            cboGearTraxTabs.Text = enmGearTraxTabs.Splines.ToString
            DefaultGTX.objSplineAssy = objAssemblyGearTeq
            DefaultGTX.objSplineAssy.strFullAssyName = strPath
            DefaultGTX.objAPSplineEXT = objAssemblyGearTeq.colAssyPositions(1)
            DefaultGTX.objAPSplineINT = objAssemblyGearTeq.colAssyPositions(2)
            DefaultGTX.objSplineEXT = objAssemblyGearTeq.colAssyComponents(1)
            DefaultGTX.objSplineINT = objAssemblyGearTeq.colAssyComponents(2)
            SwitchComponentScreen(6)
        ElseIf TypeOf (objResult) Is CycloidalSet Then
            cboGearTraxTabs.Text = enmGearTraxTabs.Cycloidal.ToString
            DefaultGTX.objCycloidalAssy = objAssemblyGearTeq
            DefaultGTX.objCycloidalAssy.strFullAssyName = strPath
            DefaultGTX.objAPCycloidal = objAssemblyGearTeq.colAssyPositions(1)
            DefaultGTX.objCycloidalSet = objAssemblyGearTeq.colAssyComponents(1)
            SwitchComponentScreen(7)
        ElseIf TypeOf (objResult) Is Elliptical Then
            cboGearTraxTabs.Text = enmGearTraxTabs.Elliptical.ToString
            DefaultGTX.objEllipticalAssy = objAssemblyGearTeq
            DefaultGTX.objEllipticalAssy.strFullAssyName = strPath
            DefaultGTX.objAPElliptical1 = objAssemblyGearTeq.colAssyPositions(1)
            DefaultGTX.objAPElliptical2 = objAssemblyGearTeq.colAssyPositions(2)
            DefaultGTX.objEllipticalGear = objAssemblyGearTeq.colAssyComponents(1)
            ' Of all the types, only the elliptical gear is recalculated after loading.
            objEllipticalGear.Recalculate()
            SwitchComponentScreen(8)
        End If


        ' Shared refresh, in this order: rebuild the gear collection, tabs, control bindings and
        ' values, then re-enable and fit the drawing.
        frmGearTrax.colGearsRedo()
        UpdateTABs()
        ReassignComponentsToControlsKC()
        ResetValuesAll()


        frmGearTrax.blnRedraw = True

        frmGearTrax.subZoomToFit()

        ' The picture box may not exist yet, so Refresh is guarded.
        If frmGearTrax.picScreen IsNot Nothing Then frmGearTrax.picScreen.Refresh()
        DefaultGTX.objGearTeq.Cursor = Cursors.Arrow
        ' Only a file that loaded through this path is added to the recent list.
        objOptions.AddRecentFile(strPath)
    End Sub
#End Region
    ''' <summary>
    ''' Sets which spur-screen columns are shown and what the gear labels read for the planetary
    ''' figure. Cases are tried in order, so Figure_1, Figure_2 and Figure_30 hide columns 3 and 4
    ''' before the range tests apply. Other figures up to Figure_8 show both columns, those up to
    ''' Figure_12 show column 3 only, and higher ones leave visibility as it was.
    ''' </summary>
    Public Sub SetUpPlanetaryAlso(iPlanetFigure As Options.PlanetMode)

        Select Case iPlanetFigure
            Case Options.PlanetMode.Figure_1, Options.PlanetMode.Figure_2, Options.PlanetMode.Figure_30
                For Each myc In colControlsSpur
                    If myc.column = 3 Or myc.column = 4 Then myc.visible = False
                Next
            Case Is <= Options.PlanetMode.Figure_8
                For Each myc In colControlsSpur
                    If myc.column = 3 Or myc.column = 4 Then myc.visible = True
                Next
            Case Is <= Options.PlanetMode.Figure_12
                For Each myc In colControlsSpur
                    If myc.column = 3 Then
                        myc.visible = True
                    ElseIf myc.column = 4 Then
                        myc.visible = False
                    End If
                Next

        End Select
        ' Two-gear figures set labels 1 and 2, and four-gear figures set all four. Labels that are
        ' not set keep their previous text, and Figure_3 and Figure_4 change none.
        Select Case iPlanetFigure
            Case Options.PlanetMode.Figure_1
                lblSpurGear1.Text = "Sun"
                lblSpurGear2.Text = "Planet"
            Case Options.PlanetMode.Figure_2
                lblSpurGear1.Text = "Ring"
                lblSpurGear2.Text = "Planet"
            Case Options.PlanetMode.Figure_5
                lblSpurGear1.Text = "Sun"
                lblSpurGear2.Text = "Planet_1"
                lblSpurGear3.Text = "Planet_2"
                lblSpurGear4.Text = "Ring"
            Case Options.PlanetMode.Figure_6
                lblSpurGear1.Text = "Sun"
                lblSpurGear2.Text = "Planet_1"
                lblSpurGear3.Text = "Planet_2"
                lblSpurGear4.Text = "Ring"
            Case Options.PlanetMode.Figure_7
                lblSpurGear1.Text = "Sun"
                lblSpurGear2.Text = "Planet_1"
                lblSpurGear3.Text = "Planet_2"
                lblSpurGear4.Text = "Ring"
            Case Options.PlanetMode.Figure_8
                lblSpurGear1.Text = "Ring"
                lblSpurGear2.Text = "Planet_1"
                lblSpurGear3.Text = "Planet_2"
                lblSpurGear4.Text = "Sun"
            Case Options.PlanetMode.Figure_9
                lblSpurGear1.Text = "Ring"
                lblSpurGear2.Text = "Planet_1"
                lblSpurGear3.Text = "Sun"
            Case Options.PlanetMode.Figure_10
                lblSpurGear1.Text = "Ring"
                lblSpurGear2.Text = "Planet_1"
                lblSpurGear3.Text = "Sun"
            Case Options.PlanetMode.Figure_11
                lblSpurGear1.Text = "Ring"
                lblSpurGear2.Text = "Planet_1"
                lblSpurGear3.Text = "Sun"
            Case Options.PlanetMode.Figure_12
                lblSpurGear1.Text = "Ring"
                lblSpurGear2.Text = "Planet_1"
                lblSpurGear3.Text = "Sun"
            Case Options.PlanetMode.Figure_30
                lblSpurGear1.Text = "Ring"
                lblSpurGear2.Text = "Cycloid"
            Case Options.PlanetMode.Figure_3, Options.PlanetMode.Figure_4

        End Select

    End Sub

    Private Sub ExitToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExitToolStripMenuItem.Click
        Close()
    End Sub

#Region "code block - options file save/load"
    ''' <summary>
    ''' Only the major version enters the name, so major version N reads "GearTraxNOptions.dat".
    ''' Minor versions share one options file, and a new major version reads a different one.
    ''' </summary>
    Public Function OptionsFileName() As String
        Dim strFileVersion As String

        strFileVersion = My.Application.Info.Version.Major.ToString
        Return "GearTrax" & strFileVersion & "Options.dat"
    End Function
    ''' <summary>
    ''' Reads objOptions from the SOAP options file in the options folder. A file that cannot be
    ''' opened is passed over silently, and one that cannot be read shows its error. If objOptions
    ''' is still Nothing afterwards, a default Options is created, so later code has one.
    ''' </summary>
    Public Sub LoadOptionsGTX_1ST()
        'Called only once AT Start up
        Dim strSoapFile As String
        Dim soapFormatter As New System.Runtime.Serialization.Formatters.Soap.SoapFormatter(Nothing, New System.Runtime.Serialization.StreamingContext(StreamingContextStates.File))
        Dim oFilestream As FileStream = Nothing

        ' The loading flag is raised for the duration of the load and lowered at the end.
        frmGearTrax.m_blnLoadingOptions = True

        strSoapFile = Path_Options() & "\" & OptionsFileName()

        If Formulas.DetermineIfFileExists(strSoapFile) Then
            ' The file goes through ConvertFile before it is opened.
            ConvertFile(strSoapFile)
            Try
                ' An open failure leaves the stream Nothing, which skips deserialization.
                oFilestream = New FileStream(strSoapFile, FileMode.Open)
            Catch ex As Exception

            End Try
            If oFilestream IsNot Nothing Then
                Try
                    objOptions = CType(soapFormatter.Deserialize(oFilestream), Options)
                Catch ex As System.Exception
                    MessageBox.Show(ex.Message, "GearTrax")
                End Try
                ' The stream is closed whether or not deserialization succeeded.
                oFilestream.Close()
            End If
        End If
        ' A failed read leaves objOptions as it was, so only a Nothing value is replaced by
        ' defaults.
        If objOptions Is Nothing Then
            'attempt at new default file
            objOptions = New Options()
        End If
        frmGearTrax.m_blnLoadingOptions = False
    End Sub
    ''' <summary>
    ''' Pushes the loaded options into the options page controls and the component objects. It reads
    ''' objOptions, so it must run after LoadOptionsGTX_1ST. The loading flag is held up for the
    ''' whole pass.
    ''' </summary>
    Public Sub LoadOptionsGTX_2ND()
        frmGearTrax.m_blnLoadingOptions = True

        chkShowLineofAction.Checked = objOptions.Show_Line_of_Action
        chkShowOverUnderPins.Checked = objOptions.Show_Over_Under_Pins
        cboLineWeight.Text = objOptions.Line_Weight.ToString
        cboImageQuality.Text = objOptions.Image_Quality.ToString
        cboDecimalPlaces.Text = objOptions.Decimal_Places.ToString
        cboDefaultUnits.Text = objOptions.Default_Units.ToString
        cboInvolutePrecision.Text = objOptions.Involute_Precision.ToString
        txtAssemblyTemplateFile.Text = objOptions.strTemplateFileAssembly
        txtPartTemplateFile.Text = objOptions.strTemplateFilePart
        cboSplineToothThickness.Text = objOptions.Component_Creation_External_Tooth_Thickness.ToString
        cboMajorDiameterEXT.Text = objOptions.Component_Creation_Major_Diameter_Ext.ToString
        cboMinorDiameterEXT.Text = objOptions.Component_Creation_Minor_Diameter_Ext.ToString
        txtSplineSpaceWidth.Text = objOptions.Component_Creation_Internal_Space_Width.ToString
        cboMajorDiameterINT.Text = objOptions.Component_Creation_Major_Diameter_Int.ToString
        cboMinorDiameterINT.Text = objOptions.Component_Creation_Minor_Diameter_Int.ToString

        mnuPROShowAlertReadout.Checked = objOptions.Show_Assembly_Readout
        objOptions.ShowRecentFiles()

        ' Each of the components listed here starts in the default units.
        objSpurGear1.Units = objOptions.Default_Units
        objSpurGear2.Units = objOptions.Default_Units
        objSprocket01.Units = objOptions.Default_Units
        objGearBelt01.Units = objOptions.Default_Units
        objPulley01.Units = objOptions.Default_Units
        objWorm01.Units = objOptions.Default_Units
        objBevel01.Units = objOptions.Default_Units
        objBevel02.Units = objOptions.Default_Units
        objSplineEXT.Units = objOptions.Default_Units
        objSplineINT.Units = objOptions.Default_Units
        objCycloidalSet.Units = objOptions.Default_Units
        objEllipticalGear.Units = objOptions.Default_Units

        SetComponentColors()

        cboLanguages.Text = objOptions.Language.myLang.ToString
        cboCADVersion.Text = objOptions.CAD_Version.ToString
        ' The language is loaded after its combo has been set and before the tabs are refreshed.
        OpenLanguage()
        UpdateTABs()

        objOptions.Tether_Graphics_Form = objOptions.Tether_Graphics_Form
        ' Untethered, the graphics window starts where the untether button leaves it, below this one.
        frmGearTrax.Top = Me.Top + Me.Height + 20
        ' Tether gets the saved setting after Top has been placed, and the checkbox is then set to
        ' match.
        Tether(objOptions.Tether_Graphics_Form)
        chkTetherGraphicsForm.Checked = objOptions.Tether_Graphics_Form
        mnuPROShowMinimumToothThicknessChecked = objOptions.blnShowMinimumToothThickness
        SetGradientSlider()

        ' The two sizing objects are marked, one as pinion and one as gear.
        objSpurSizingp.blnPinion = True
        objSpurSizingg.blnPinion = False

        cboToothCreation.Text = objOptions.Tooth_Creation.ToString
        frmGearTrax.m_blnLoadingOptions = False
    End Sub
    ''' <summary>
    ''' Gives each component its colour from the style. Single components and the first of a pair
    ''' use component colour 1. The second spur gear, the second bevel and the internal spline use
    ''' colour 2.
    ''' </summary>
    Private Sub SetComponentColors()
        With objOptions.Style
            DefaultGTX.objSpurGear1.Part_Color = .Color_Component_1
            DefaultGTX.objSpurGear2.Part_Color = .Color_Component_2
            DefaultGTX.objSprocket01.Part_Color = .Color_Component_1
            DefaultGTX.objGearBelt01.Part_Color = .Color_Component_1
            DefaultGTX.objPulley01.Part_Color = .Color_Component_1
            DefaultGTX.objWorm01.Part_Color = .Color_Component_1
            DefaultGTX.objBevel01.Part_Color = .Color_Component_1
            DefaultGTX.objBevel02.Part_Color = .Color_Component_2
            DefaultGTX.objSplineEXT.Part_Color = .Color_Component_1
            DefaultGTX.objSplineINT.Part_Color = .Color_Component_2
            DefaultGTX.objCycloidalSet.Part_Color = .Color_Component_1
            DefaultGTX.objEllipticalGear.Part_Color = .Color_Component_1
        End With
    End Sub
#End Region

End Class
