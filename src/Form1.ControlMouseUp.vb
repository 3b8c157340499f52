' Handles a mouse release on the form's custom-drawn controls by branching on the type of
' objActiveControl and carrying out that control's action. These actions are toolbar button
' selection, showing the menu, a drop-down list for combos, window buttons, undo/redo, the options
' screen, tethering and notes. MSX and MSY supply the pointer position. The single Text1 box is
' shared state: it is moved, sized and filled over whichever label, text box or notes button was
' clicked so it can be edited in place. ShiftControlsLeft positions the spur-screen controls
' relative to their stored LeftOrigin, using an offset chosen from the planet mode.
Imports GearTrax.FormControls

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub FormControls_MouseUp()
        ' ALL MOUSE EVENTS ARE ROUTED THROUGH HERE 

        Dim myPropInfoList As System.Reflection.PropertyInfo() = GetType(FormControls).GetProperties
        Dim pc As Object

        For Each pc In myPropInfoList

            ' Select Case True takes the first Case whose TypeOf test holds; text box and check
            ' box types match but do nothing here.
            Select Case True
                Case TypeOf objActiveControl Is TextBoxKC

                Case TypeOf objActiveControl Is ToolBarsKC

                    Dim TB As ToolBarsKC
                    TB = objActiveControl
                    ' Only a release inside the toolbar's bounds that is not the end of a resize
                    ' changes the active button.
                    If (MSX > TB.Left And MSX < TB.Left + TB.Width) _
                    AndAlso (MSY > TB.Top And MSY < TB.Top + TB.Height And Not Resizing) Then
                        Dim intI As Int16
                        ' Assigning to Int16 rounds to the nearest whole number, so subtracting
                        ' 0.5 acts close to a floor of the slot count. With Spacing 20 and an
                        ' offset of 150, 7.5 - 0.5 gives 7, and the next line makes it 8.
                        intI = (MSX - TB.Left) / TB.Spacing - 0.5
                        intI = intI + 1
                        ' Only slots 7 to 14, except 9, are selectable; any other slot, such as 2
                        ' from an offset of 30, resets the active button to 0.
                        If intI <> 9 And (intI > 6 And intI < 15) Then
                            TB.ActiveButton = intI
                        Else
                            TB.ActiveButton = 0
                        End If
                    End If
                    TB = Nothing
                Case TypeOf objActiveControl Is CheckBoxKC

                Case TypeOf objActiveControl Is ButtonImgKC
                    With CType(objActiveControl, ButtonImgKC)

                        ' A picture button captioned Menu opens the menu strip.
                        If .Text = "Menu" Then
                            MenuStrip1.Visible = True
                        End If

                    End With

                Case TypeOf objActiveControl Is ComboBoxKC
                    With CType(objActiveControl, ComboBoxKC)

                        ' A combo whose PropertyName is Menu opens the menu strip in the style's
                        ' mouse-over colour instead of a list.
                        If .PropertyName = "Menu" Then
                            MenuStrip1.Visible = True
                            MenuStrip1.BackColor = objOptions.Style.Color_Mouse_Over

                        Else

                            ' List1 is the drop-down for every ordinary combo, so it is emptied
                            ' and refilled from the clicked combo each time.
                            With List1
                                .Items.Clear()
                                Dim intIndex As Int16 = 0
                                ' The combo's items are read from 1 to Count while List1 is
                                ' zero-based, hence I - 1 when matching the combo's current text
                                ' to find its position.
                                For I As Int16 = 1 To CType(objActiveControl, ComboBoxKC).Items.Count
                                    .Items.Add(CType(objActiveControl, ComboBoxKC).Items(I))
                                    If CType(objActiveControl, ComboBoxKC).Text = .Items(I - 1).ToString Then
                                        intIndex = I - 1
                                    End If
                                Next

                                If intIndex > .Items.Count Then
                                    .SelectedIndex = intIndex
                                End If

                                ' The list opens directly under the combo and matches its width.
                                .Left = CType(objActiveControl, ComboBoxKC).Left
                                .Top = CType(objActiveControl, ComboBoxKC).Top + CType(objActiveControl, ComboBoxKC).Height
                                ' Height is the whole list plus one spare row if that fits above
                                ' the form's bottom; otherwise it is 150 or the remaining space,
                                ' whichever is smaller. With ItemHeight 15 and 12 items the list
                                ' wants 195, so 400 pixels of room give 195, 180 give 150 and 100
                                ' give 100.
                                Dim intH As Int16 = Me.Height - List1.Top
                                Dim intL As Int16 = List1.ItemHeight * (List1.Items.Count + 1)
                                If intH > intL Then
                                    .Height = intL
                                ElseIf intH > 150 Then
                                    .Height = 150
                                Else
                                    .Height = intH
                                End If
                                .Width = CType(objActiveControl, ComboBoxKC).Width
                                .Visible = True

                                ' The drop-down text is drawn two sizes smaller than the combo's
                                ' FontSize (0 takes the style's text box size, as FontKC does).
                                .Font = New Font(Me.List1.Font.FontFamily, FontKC(objOptions.Style.FontTextbox, CType(objActiveControl, ComboBoxKC).FontSize, List1.Font.Style).Size - 2, List1.Font.Style, GraphicsUnit.Pixel)

                            End With
                            ' Leaving here skips the PIX refresh at the end of the method, which
                            ' the other branches reach.
                            Exit Sub
                        End If

                    End With

                Case TypeOf objActiveControl Is ExitButton
                    ' blnStop is set on the graphics form before it closes, then this form closes
                    ' as well.
                    frmGearTrax.blnStop = True
                    frmGearTrax.Close()
                    Close()

                Case TypeOf objActiveControl Is MaxButton

                    If Me.WindowState = FormWindowState.Maximized Then
                        Me.WindowState = FormWindowState.Normal
                    Else
                        Me.WindowState = FormWindowState.Maximized
                    End If
                    Exit For

                Case TypeOf objActiveControl Is MinButton
                    ' The window location is stored before minimizing, and the graphics form is
                    ' hidden along with it.
                    myLocationAtMinimize = Me.Location
                    frmGearTrax.Visible = False
                    Me.WindowState = FormWindowState.Minimized
                    Exit For

                Case TypeOf objActiveControl Is OptionsButton
                    Retract()
                    ' Index 9 is the options screen. A second press returns to the tab saved in
                    ' tabGearTraxLastSelectedIndex. The first press saves the current tab,
                    ' prepares the gradient slider and makes colControlsOptions the active control
                    ' set.
                    If tabGearTraxSelectedIndex = 9 Then
                        tabGearTraxSelectedIndex = tabGearTraxLastSelectedIndex
                        SwitchComponentScreen(tabGearTraxSelectedIndex)
                    Else
                        tabGearTraxLastSelectedIndex = tabGearTraxSelectedIndex
                        SetGradientSlider()
                        colActive = colControlsOptions
                        tabGearTraxSelectedIndex = 9
                    End If
                    ' The numeric index is converted to its enmGearTraxTabs name so the tab combo
                    ' shows the screen now selected.
                    cboGearTraxTabs.Text = CType(System.Enum.Parse(GetType(enmGearTraxTabs), tabGearTraxSelectedIndex), enmGearTraxTabs).ToString
                    Exit For

                Case TypeOf objActiveControl Is UndoButton
                    Undo()
                    objActiveControl = Nothing
                    ' The graphics picture is redrawn so the restored state appears at once.
                    frmGearTrax.picScreen.Refresh()

                Case TypeOf objActiveControl Is RedoButton
                    Redo()
                    objActiveControl = Nothing
                    frmGearTrax.picScreen.Refresh()

                Case TypeOf objActiveControl Is SideRetactor
                    Retract()
                    Exit For

                Case TypeOf objActiveControl Is TetherButtonKC

                    ' The checkbox, the stored option and Tether are kept in step; untethering
                    ' also moves the graphics form down 20 pixels. SaveOptionsGTX then writes out
                    ' the new setting.
                    If chkTetherGraphicsForm.Checked Then
                        chkTetherGraphicsForm.Checked = False
                        objOptions.Tether_Graphics_Form = False
                        Tether(False)
                        frmGearTrax.Top = frmGearTrax.Top + 20
                    Else
                        chkTetherGraphicsForm.Checked = True
                        objOptions.Tether_Graphics_Form = True
                        Tether(True)
                    End If

                    SaveOptionsGTX()
                    Exit For

                Case TypeOf objActiveControl Is NotesButtonKC
                    With btnNotesButton

                        ' The notes editor is a 400 by 200 multiline Text1, centred on the notes
                        ' button's left edge and placed two button heights below its top. It is
                        ' filled with the active component's notes.
                        Text1.Width = 400
                        Text1.Height = 200

                        Text1.Left = .Left - Text1.Width / 2
                        Text1.Top = .Top + .Height * 2
                        Text1.Text = objActiveComponent.strNotes
                        Text1.ReadOnly = False
                        Text1.Visible = True
                        Text1.Enabled = True
                        Text1.TextAlign = HorizontalAlignment.Left
                        Text1.Multiline = True
                        Text1.BorderStyle = BorderStyle.FixedSingle
                    End With
                    Exit For
            End Select

        Next

        ' Redraws the control surface after the action.
        PIX.Refresh()
    End Sub

    ''' <summary>
    ''' Opens Text1 over a label for in-place editing: yellow, borderless, single line, 200 wide, as
    ''' tall as the label, focused and holding the label's text.
    ''' </summary>
    Private Sub LabelKC_MouseUP(myLB As LabelKC)
        With myLB
            ' Left-aligned labels start the editor at their own left edge. Centred and other
            ' alignments start it one and a half label widths further left, and only centred ones
            ' centre the text.
            If myLB.Text_Alignment = TextAlignment.Left Then
                Text1.Left = .Left
                Text1.TextAlign = HorizontalAlignment.Left
            ElseIf myLB.Text_Alignment = TextAlignment.Center Then
                Text1.Left = .Left - .Width * 1.5
                Text1.TextAlign = HorizontalAlignment.Center
            Else
                Text1.Left = .Left - .Width * 1.5
                Text1.TextAlign = HorizontalAlignment.Left
            End If

            Text1.Top = .Top
            Text1.Text = .Text
            Text1.Width = 200
            Text1.Height = .Height
            Text1.ReadOnly = False
            Text1.BackColor = Color.Yellow
            Text1.Visible = True
            Text1.Enabled = True
            Text1.Focus()
            Text1.BorderStyle = BorderStyle.None
            Text1.Multiline = False
        End With
    End Sub

    ''' <summary>
    ''' Overlays Text1 exactly on the text box, copying its text, read-only and multiline settings,
    ''' and focuses it so typing goes into the overlay.
    ''' </summary>
    Private Sub TextBoxKC_MouseUp(myTB As TextBoxKC)
        With myTB
            Text1.Left = .Left
            Text1.Top = .Top
            Text1.Text = .Text
            Text1.Width = .Width
            Text1.Height = .Height
            Text1.ReadOnly = myTB.IsReadOnly
            Text1.Visible = True
            Text1.Enabled = True
            Text1.Focus()
            Text1.BorderStyle = BorderStyle.None
            Text1.Multiline = myTB.blnMultiLine
        End With
    End Sub

#Region "Drag"

    ''' <summary>
    ''' Positions are always set from each control's stored LeftOrigin, so repeated calls do not add
    ''' up. Restore returns every control in colControlsSpur to its origin.
    ''' </summary>
    Public Function ShiftControlsLeft(myCOL As Collection, Restore As Boolean)
        ' c is untyped, so Left, LeftOrigin and Alignment are resolved at run time on each
        ' control.
        Dim c
        If Restore Then
            For Each c In colControlsSpur
                c.Left = c.LeftOrigin
            Next
        Else
            Dim shiftL1 As Int16 = 130
            Dim shiftL2 As Int16 = 50
            ' The planet mode picks the offset. None and Figures 1, 2 and 30 return horizontal
            ' side buttons to their origin and leave other controls in place. The study modes and
            ' Figures 3 and 31 to 36 move controls 130 pixels left, and Scenario_Write moves them
            ' 50. Side buttons with vertical text keep their position here, and other modes change
            ' nothing.
            Select Case objAssemblyGearTeq.Mode_Planet
                Case Options.PlanetMode.None, Options.PlanetMode.Figure_1, Options.PlanetMode.Figure_2, Options.PlanetMode.Figure_30
                    For Each c In colControlsSpur
                        If TypeOf c Is SideButtonKC Then
                            If c.Alignment <> StringFormatFlags.DirectionVertical Then
                                c.Left = c.LeftOrigin
                            End If
                        End If
                    Next

                Case Options.PlanetMode.Study_2D, Options.PlanetMode.Study_2D_Planet, Options.PlanetMode.Study_3D, Options.PlanetMode.Figure_3, Options.PlanetMode.Figure_31, Options.PlanetMode.Figure_32, Options.PlanetMode.Figure_33, Options.PlanetMode.Figure_34, Options.PlanetMode.Figure_35, Options.PlanetMode.Figure_36

                    For Each c In colControlsSpur
                        If TypeOf c Is SideButtonKC Then
                            If c.Alignment <> StringFormatFlags.DirectionVertical Then
                                c.Left = c.LeftOrigin - shiftL1
                            End If
                        Else
                            c.Left = c.LeftOrigin - shiftL1
                        End If
                    Next
                Case Options.PlanetMode.Scenario_Write
                    For Each c In colControlsSpur
                        If TypeOf c Is SideButtonKC Then
                            If c.Alignment <> StringFormatFlags.DirectionVertical Then
                                c.Left = c.LeftOrigin - shiftL2
                            End If
                        Else
                            c.Left = c.LeftOrigin - shiftL2
                        End If
                    Next
            End Select

        End If
    End Function


#End Region

End Class
