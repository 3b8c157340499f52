' Writes a value typed by the user into the design objects behind the active TextBoxKC, using
' reflection to find the property whose name matches the box's PropertyName. TextboxKC_LostFocus
' first drops out when the text equals myTextAtStart. It then picks a branch by the runtime type
' of the box's first component, which is the primary object; items 2 onward are secondary objects
' that get the same text. Nearly every branch records the old value and all component references
' in an UndoRedoItem on a per-type undo collection, then sets the primary, reads its value back
' into the box, and copies the text to the secondaries. Only the spur branch calls
' Default1.RecalculateALL and disables Text1 at the end, while the planetary branch writes to the
' form field objPlanetarySetup and keeps no undo record.
Imports System.Math
Imports GearTrax.HelperModule
Imports HASP_Net_DN


Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' senderText is the new text. The box being edited is not passed in but read from
    ''' objActiveControl, so that field must refer to the TextBoxKC being committed whenever this
    ''' runs, or the cast below fails.
    ''' </summary>
    Private Sub TextboxKC_LostFocus(ByVal senderText As String)

        ' Unchanged text means nothing to commit, so no undo record is made and no object is
        ' touched; Text1 is only hidden and disabled.
        If myTextAtStart = senderText Then
            Text1.Visible = False
            Text1.Enabled = False
            Exit Sub
        End If

        Dim objTextBoxKC As TextBoxKC = CType(objActiveControl, TextBoxKC)
        ' Inside this With, a leading dot refers to the box: its PropertyName, IsReadOnly,
        ' OnlyOnce, Text and its 1-based Components list, where item 1 is the primary object.
        With objTextBoxKC

            'warn if trying to write PRO feature and in standard mode
            If .IsPROFeature And Not DefaultGTX.PROMode Then
                ' The PRO check runs before any branch, so a box flagged IsPROFeature rejects the
                ' edit in standard mode whatever its component type. Unlike the unchanged-text
                ' exit, this exit leaves Text1 visible and enabled.
                MessageBox.Show(strPROFeature, "GearTrax", MessageBoxButtons.OK)
                Exit Sub
            End If

            'SPUR GEAR
            If TypeOf .Components(1) Is Spur Then
                ' Branches are tested in order against item 1 only. If the type matches none of
                ' them, control falls through every ElseIf and the edit is dropped without a
                ' message.
                Dim ObjSpur As Spur = CType(.Components.Item(1), Spur)
                ' GetProperties returns the public properties of Spur. If no property name equals
                ' the box's PropertyName, the loop ends without reaching Return and nothing is
                ' written.
                Dim objAllProperties() As Reflection.PropertyInfo = GetType(Spur).GetProperties

                For Each objProperty As Reflection.PropertyInfo In objAllProperties

                    If objProperty.Name = .PropertyName Then

                        ' Both checks sit inside the match, so they apply only once the property
                        ' is found. In this branch a disabled Text1 stops the whole edit; the
                        ' later branches only skip the undo record and still write the value.
                        If .IsReadOnly Then Exit Sub
                        If Not Text1.Enabled Then Exit Sub

                        'Save Undo Information
                        Dim objUndoRedoItem As New UndoRedoItem
                        ' Inside this nested With the dot now means the undo item, so the box has
                        ' to be reached through its variable name objTextBoxKC.
                        With objUndoRedoItem
                            .strPropertyName = objTextBoxKC.PropertyName
                            ' GetValue runs before SetValue below, so the undo record holds the
                            ' old value of the primary object only, not a separate value for each
                            ' secondary.
                            .strPropertyValue = objProperty.GetValue(ObjSpur, Nothing)
                            'SAVE COMPONENT REFERENCES (SHAFT, GEAR, MATING GEAR)
                            For Each objComponent In objTextBoxKC.Components
                                ' Every component reference, primary and secondaries alike, goes
                                ' into the undo item, so an undo can reach the same objects later.
                                ' The trailing Nothing arguments give no key and no position.
                                .Components.Add(objComponent, Nothing, Nothing, Nothing)
                            Next
                        End With
                        ' Spur edits go onto colUndoSpur. Each later branch has its own
                        ' collection, except that CompanyStandard and SpurSizing share
                        ' colUndoOptions with Options, and both spline branches share
                        ' colUndoSplines.
                        colUndoSpur.Add(objUndoRedoItem, Nothing, Nothing, Nothing)

                        ' With OnlyOnce set, Text1 is disabled before the write. Any later commit
                        ' of this box while Text1 stays disabled exits at the Text1.Enabled check
                        ' above without writing.
                        If .OnlyOnce = True Then Text1.Enabled = False

                        'OBJ VALUE IS A MUST
                        objProperty.SetValue(ObjSpur, senderText, Nothing)
                        ' The text is passed as a String, so the matched property must accept a
                        ' String value. RecalculateALL runs before the read-back below, so the box
                        ' shows the value as it stands after recalculation.
                        Default1.RecalculateALL()

                        'PRIMARY COMPONENT
                        Dim strHold As String = .Text
                        ' strHold keeps the box's text from before this read-back, and the
                        ' comparison below decides whether the secondaries get the edit. For
                        ' example, the box shows 20 and 25 is entered. If the Spur now returns 25,
                        ' the texts differ and the secondaries are set. If it still returns 20,
                        ' they match and the secondaries stay untouched.
                        .Text = objProperty.GetValue(ObjSpur, Nothing)

                        'SECONDARY COMPONENTS
                        If .Text <> strHold Then
                            If .Components.Count > 1 Then
                                ' Secondary items run from 2 to Count, so a box with one component
                                ' skips this loop. Each item is assigned to a Spur variable, so
                                ' every secondary here must be a Spur. The primary's PropertyInfo
                                ' is reused on each one.
                                For intComponent As Int16 = 2 To .Components.Count
                                    ObjSpur = .Components.Item(intComponent)
                                    objProperty.SetValue(ObjSpur, senderText, Nothing)
                                    ' Recalculation repeats after each secondary write. With three
                                    ' components, RecalculateALL runs three times in all: once
                                    ' after the primary and once for each of the two secondaries.
                                    Default1.RecalculateALL()
                                Next
                            End If
                        End If

                        ' Text1 is disabled after every committed spur edit, whether or not the
                        ' secondaries changed.
                        Text1.Enabled = False

                        ' Return leaves the sub at the first matching property, so the remaining
                        ' properties are not scanned.
                        Return
                    End If
                Next

                'ASSEMBLY POSITION
            ElseIf TypeOf .Components.Item(1) Is AssyPosition Then
                ' Assembly positions follow the same sequence without recalculation. Undo is kept
                ' only while Text1 is enabled and the selected tab index is 0.
                Dim ObjAssyPosition As AssyPosition = CType(.Components.Item(1), AssyPosition)
                Dim objAllProperties() As Reflection.PropertyInfo = GetType(AssyPosition).GetProperties

                For Each objProperty As Reflection.PropertyInfo In objAllProperties

                    If objProperty.Name = .PropertyName Then

                        ' This checks the box's own IsReadOnly flag. The property's CanWrite is
                        ' checked separately below, so a writable-looking box bound to a
                        ' getter-only property still reaches the read-back with no write.
                        If .IsReadOnly Then Exit Sub 'Not Settable

                        ' A disabled Text1 only skips the undo record here; unlike the spur
                        ' branch, the value below is still written.
                        If Text1.Enabled = True Then

                            'Save Undo Information
                            Dim objUndoRedoItem As New UndoRedoItem
                            With objUndoRedoItem
                                .strPropertyName = objTextBoxKC.PropertyName
                                .strPropertyValue = objProperty.GetValue(ObjAssyPosition, Nothing)
                                'SAVE COMPONENT REFERENCES (SPINDLE AND BEARING)
                                For Each objComponent In objTextBoxKC.Components
                                    .Components.Add(objComponent, Nothing, Nothing, Nothing)
                                Next
                            End With
                            ' The undo item is built whatever the tab, but it is stored only when
                            ' tabGearTraxSelectedIndex is 0, and then in colUndoSpur. On any other
                            ' tab it is discarded.
                            Select Case tabGearTraxSelectedIndex
                                Case 0
                                    colUndoSpur.Add(objUndoRedoItem, Nothing, Nothing, Nothing)
                            End Select
                        End If

                        'OBJ VALUE IS A MUST
                        If objProperty.CanWrite = True Then
                            ' SetValue rejects a property with no setter, so CanWrite guards the
                            ' call. When CanWrite is False the primary keeps its value, and the
                            ' read-back below shows that current value.
                            objProperty.SetValue(ObjAssyPosition, senderText, Nothing)
                        End If

                        'PRIMARY COMPONENT
                        .Text = objProperty.GetValue(ObjAssyPosition, Nothing)

                        'SECONDARY COMPONENTS
                        If .Components.Count > 1 Then
                            For intComponent As Int16 = 2 To .Components.Count
                                ' Each secondary is assigned to an AssyPosition variable, so each
                                ' must be one. It gets the same CanWrite guard and no
                                ' recalculation.
                                ObjAssyPosition = .Components.Item(intComponent)
                                If objProperty.CanWrite = True Then 'Not read only
                                    objProperty.SetValue(ObjAssyPosition, senderText, Nothing)
                                End If
                            Next
                        End If

                        Return
                    End If
                Next

                'BEVEL PINION (SPUR GEAR)
            ElseIf TypeOf .Components.Item(1) Is Bevel Then
                ' Bevel edits follow the general pattern: undo goes into colUndoBevel while
                ' Text1is enabled, then the primary write, read-back and copy to secondaries, with
                ' no recalculation.
                Dim ObjBevel As Bevel = CType(.Components.Item(1), Bevel)
                Dim objAllProperties() As Reflection.PropertyInfo = GetType(Bevel).GetProperties

                For Each objProperty As Reflection.PropertyInfo In objAllProperties

                    If objProperty.Name = .PropertyName Then

                        If .IsReadOnly Then Exit Sub

                        ' Me.Text1 is the same control as Text1 elsewhere; its Enabled state here
                        ' only decides whether an undo record is kept.
                        If Me.Text1.Enabled = True Then
                            'Save Undo Information
                            Dim objUndoRedoItem As New UndoRedoItem
                            With objUndoRedoItem
                                .strPropertyName = objTextBoxKC.PropertyName
                                .strPropertyValue = objProperty.GetValue(ObjBevel, Nothing)
                                'SAVE COMPONENT REFERENCES (SHAFT, GEAR, MATING GEAR)
                                For Each objComponent In objTextBoxKC.Components
                                    .Components.Add(objComponent, Nothing, Nothing, Nothing)
                                Next
                            End With
                            colUndoBevel.Add(objUndoRedoItem, Nothing, Nothing, Nothing)
                        End If

                        'OBJ VALUE IS A MUST
                        objProperty.SetValue(ObjBevel, senderText, Nothing)

                        'PRIMARY COMPONENT
                        .Text = objProperty.GetValue(ObjBevel, Nothing)

                        'SECONDARY COMPONENTS
                        If .Components.Count > 1 Then
                            ' There is no text comparison as in the spur branch, so every
                            ' secondary gets senderText even when the primary read back a
                            ' different value.
                            For intComponent As Int16 = 2 To .Components.Count
                                ObjBevel = .Components.Item(intComponent)
                                objProperty.SetValue(ObjBevel, senderText, Nothing)
                            Next
                        End If

                        Return
                    End If

                Next

                'SPROCKET
            ElseIf TypeOf .Components.Item(1) Is Sprocket Then
                ' Sprocket edits repeat the bevel pattern with colUndoSprockets. Item 1 must be a
                ' Sprocket, and each secondary is converted back to Sprocket in the loop.
                Dim ObjSprocket As Sprocket = CType(.Components.Item(1), Sprocket)
                Dim objAllProperties() As Reflection.PropertyInfo = GetType(Sprocket).GetProperties

                For Each objProperty As Reflection.PropertyInfo In objAllProperties

                    If objProperty.Name = .PropertyName Then

                        'If Not readonly process
                        If .IsReadOnly Then Exit Sub

                        ' If Text1 is disabled the edit still goes through, just without an undo
                        ' entry.
                        If Text1.Enabled = True Then
                            'Save Undo Information
                            Dim objUndoRedoItem As New UndoRedoItem
                            With objUndoRedoItem
                                .strPropertyName = objTextBoxKC.PropertyName
                                .strPropertyValue = objProperty.GetValue(ObjSprocket, Nothing)
                                'SAVE COMPONENT REFERENCES (SHAFT, GEAR, MATING GEAR)
                                For Each objComponent In objTextBoxKC.Components
                                    .Components.Add(objComponent, Nothing, Nothing, Nothing)
                                Next
                            End With
                            colUndoSprockets.Add(objUndoRedoItem, Nothing, Nothing, Nothing)
                        End If

                        'OBJ VALUE IS A MUST
                        objProperty.SetValue(ObjSprocket, senderText, Nothing)

                        'PRIMARY COMPONENT
                        .Text = objProperty.GetValue(ObjSprocket, Nothing)

                        'SECONDARY COMPONENTS
                        If .Components.Count > 1 Then
                            ' The loop runs from 2 to Count inclusive, so a box with two
                            ' components writes exactly one secondary.
                            For intComponent As Int16 = 2 To .Components.Count
                                ObjSprocket = .Components.Item(intComponent)
                                objProperty.SetValue(ObjSprocket, senderText, Nothing)
                            Next
                        End If

                        Return
                    End If

                Next

                'GEAR BELT
            ElseIf TypeOf .Components.Item(1) Is GearBelt Then
                ' Gear belts use the same sequence with colUndoGearBelt as their undo collection.
                Dim ObjGearBelt As GearBelt = CType(.Components.Item(1), GearBelt)
                Dim objAllProperties() As Reflection.PropertyInfo = GetType(GearBelt).GetProperties

                For Each objProperty As Reflection.PropertyInfo In objAllProperties

                    If objProperty.Name = .PropertyName Then

                        'If Not readonly process
                        If .IsReadOnly Then Exit Sub

                        If Me.Text1.Enabled = True Then
                            'Save Undo Information
                            Dim objUndoRedoItem As New UndoRedoItem
                            With objUndoRedoItem
                                .strPropertyName = objTextBoxKC.PropertyName
                                .strPropertyValue = objProperty.GetValue(ObjGearBelt, Nothing)
                                'SAVE COMPONENT REFERENCES (SHAFT, GEAR, MATING GEAR)
                                For Each objComponent In objTextBoxKC.Components
                                    .Components.Add(objComponent, Nothing, Nothing, Nothing)
                                Next

                            End With
                            ' Each committed edit adds one UndoRedoItem, so repeated edits of the
                            ' same property pile up as separate entries.
                            colUndoGearBelt.Add(objUndoRedoItem, Nothing, Nothing, Nothing)
                        End If

                        'OBJ VALUE IS A MUST
                        objProperty.SetValue(ObjGearBelt, senderText, Nothing)

                        'PRIMARY COMPONENT
                        .Text = objProperty.GetValue(ObjGearBelt, Nothing)

                        'SECONDARY COMPONENTS
                        If .Components.Count > 1 Then
                            ' Secondaries receive the raw senderText, not the primary's read-back
                            ' value.
                            For intComponent As Int16 = 2 To .Components.Count
                                ObjGearBelt = .Components.Item(intComponent)
                                objProperty.SetValue(ObjGearBelt, senderText, Nothing)
                            Next
                        End If

                        Return
                    End If

                Next

                'BELT PULLEY
            ElseIf TypeOf .Components.Item(1) Is BeltPulley Then
                ' Belt pulleys use colUndoBeltPulleys; apart from the types and the collection,
                ' this branch matches the gear belt branch.
                Dim ObjBeltPulley As BeltPulley = CType(.Components.Item(1), BeltPulley)
                Dim objAllProperties() As Reflection.PropertyInfo = GetType(BeltPulley).GetProperties

                For Each objProperty As Reflection.PropertyInfo In objAllProperties

                    If objProperty.Name = .PropertyName Then

                        'If Not readonly process
                        If .IsReadOnly Then Exit Sub

                        If Me.Text1.Enabled = True Then
                            'Save Undo Information
                            Dim objUndoRedoItem As New UndoRedoItem
                            With objUndoRedoItem
                                .strPropertyName = objTextBoxKC.PropertyName
                                .strPropertyValue = objProperty.GetValue(ObjBeltPulley, Nothing)
                                'SAVE COMPONENT REFERENCES (SHAFT, GEAR, MATING GEAR)
                                For Each objComponent In objTextBoxKC.Components
                                    .Components.Add(objComponent, Nothing, Nothing, Nothing)
                                Next
                            End With
                            colUndoBeltPulleys.Add(objUndoRedoItem, Nothing, Nothing, Nothing)
                        End If

                        'OBJ VALUE IS A MUST
                        objProperty.SetValue(ObjBeltPulley, senderText, Nothing)

                        'PRIMARY COMPONENT
                        .Text = objProperty.GetValue(ObjBeltPulley, Nothing)

                        'SECONDARY COMPONENTS
                        If .Components.Count > 1 Then
                            ' Each secondary is assigned through ObjBeltPulley, so every secondary
                            ' in this box must be a BeltPulley.
                            For intComponent As Int16 = 2 To .Components.Count
                                ObjBeltPulley = .Components.Item(intComponent)
                                objProperty.SetValue(ObjBeltPulley, senderText, Nothing)
                            Next
                        End If

                        Return
                    End If

                Next

                'WORM GEAR SET
            ElseIf TypeOf .Components.Item(1) Is WormGearSet Then
                ' Worm gear sets record undo in colUndoWGS and otherwise follow the shared steps.
                Dim ObjWormGearSet As WormGearSet = CType(.Components.Item(1), WormGearSet)
                Dim objAllProperties() As Reflection.PropertyInfo = GetType(WormGearSet).GetProperties

                For Each objProperty As Reflection.PropertyInfo In objAllProperties

                    If objProperty.Name = .PropertyName Then

                        'If Not readonly process
                        If .IsReadOnly Then Exit Sub

                        If Me.Text1.Enabled = True Then
                            'Save Undo Information
                            Dim objUndoRedoItem As New UndoRedoItem
                            With objUndoRedoItem
                                .strPropertyName = objTextBoxKC.PropertyName
                                .strPropertyValue = objProperty.GetValue(ObjWormGearSet, Nothing)
                                'SAVE COMPONENT REFERENCES (SHAFT, GEAR, MATING GEAR)
                                For Each objComponent In objTextBoxKC.Components
                                    .Components.Add(objComponent, Nothing, Nothing, Nothing)
                                Next
                            End With
                            colUndoWGS.Add(objUndoRedoItem, Nothing, Nothing, Nothing)
                        End If

                        'OBJ VALUE IS A MUST
                        objProperty.SetValue(ObjWormGearSet, senderText, Nothing)

                        'PRIMARY COMPONENT
                        .Text = objProperty.GetValue(ObjWormGearSet, Nothing)

                        'SECONDARY COMPONENTS
                        If .Components.Count > 1 Then
                            For intComponent As Int16 = 2 To .Components.Count
                                ObjWormGearSet = .Components.Item(intComponent)
                                objProperty.SetValue(ObjWormGearSet, senderText, Nothing)
                            Next
                        End If

                        Return
                    End If

                Next

                'SPLINE EXTERNAL
            ElseIf TypeOf .Components.Item(1) Is SplineExternal Then
                ' External splines differ only in their secondaries: a secondary may be a
                ' SplineInternal, which is written through a property of the same name taken from
                ' its own type.
                Dim ObjSplineExternal As SplineExternal = CType(.Components.Item(1), SplineExternal)
                Dim objAllProperties() As Reflection.PropertyInfo = GetType(SplineExternal).GetProperties

                For Each objProperty As Reflection.PropertyInfo In objAllProperties

                    If objProperty.Name = .PropertyName Then

                        'If Not readonly process
                        If .IsReadOnly Then Exit Sub

                        If Me.Text1.Enabled = True Then
                            'Save Undo Information
                            Dim objUndoRedoItem As New UndoRedoItem
                            With objUndoRedoItem
                                .strPropertyName = objTextBoxKC.PropertyName
                                .strPropertyValue = objProperty.GetValue(ObjSplineExternal, Nothing)
                                'SAVE COMPONENT REFERENCES (SHAFT, GEAR, MATING GEAR)
                                For Each objComponent In objTextBoxKC.Components
                                    .Components.Add(objComponent, Nothing, Nothing, Nothing)
                                Next
                            End With
                            ' Both spline branches push onto colUndoSplines, so external and
                            ' internal spline edits share one undo collection.
                            colUndoSplines.Add(objUndoRedoItem, Nothing, Nothing, Nothing)
                        End If

                        'OBJ VALUE IS A MUST
                        objProperty.SetValue(ObjSplineExternal, senderText, Nothing)

                        'PRIMARY COMPONENT
                        .Text = objProperty.GetValue(ObjSplineExternal, Nothing)

                        'SECONDARY COMPONENTS
                        If .Components.Count > 1 Then
                            For intComponent As Int16 = 2 To .Components.Count
                                ' Each secondary's runtime type is tested separately, so after the
                                ' primary the box may hold a mix of internal and external splines.
                                If TypeOf .Components.Item(intComponent) Is SplineInternal Then
                                    Dim ObjSplineInternal2 As SplineInternal = CType(.Components.Item(intComponent), SplineInternal)
                                    ' objProperty belongs to SplineExternal, so the name is
                                    ' matched again against SplineInternal's own properties.
                                    Dim objAllProperties2() As Reflection.PropertyInfo = GetType(SplineInternal).GetProperties
                                    For Each objProperty2 As Reflection.PropertyInfo In objAllProperties2
                                        ' Inside the outer With, .PropertyName still refers to the
                                        ' box. If SplineInternal has no property with that name,
                                        ' this secondary is left unchanged and no error is raised.
                                        If objProperty2.Name = .PropertyName Then
                                            objProperty2.SetValue(.Components.Item(intComponent), senderText, Nothing)
                                        End If
                                    Next
                                Else
                                    ' Any secondary that is not a SplineInternal is converted to
                                    ' SplineExternal and written with the primary's PropertyInfo.
                                    ObjSplineExternal = .Components.Item(intComponent)
                                    objProperty.SetValue(.Components.Item(intComponent), senderText, Nothing)
                                End If
                            Next
                        End If

                        Return
                    End If

                Next

                'SPLINE INTERNAL
            ElseIf TypeOf .Components.Item(1) Is SplineInternal Then
                ' With an internal spline as primary there is no per-type test: each secondary is
                ' converted to SplineInternal and written with the primary's PropertyInfo.
                Dim ObjSplineInternal As SplineInternal = CType(.Components.Item(1), SplineInternal)
                Dim objAllProperties() As Reflection.PropertyInfo = GetType(SplineInternal).GetProperties

                For Each objProperty As Reflection.PropertyInfo In objAllProperties

                    If objProperty.Name = .PropertyName Then

                        'If Not readonly process
                        If .IsReadOnly Then Exit Sub

                        If Me.Text1.Enabled = True Then
                            'Save Undo Information
                            Dim objUndoRedoItem As New UndoRedoItem
                            With objUndoRedoItem
                                .strPropertyName = objTextBoxKC.PropertyName
                                .strPropertyValue = objProperty.GetValue(ObjSplineInternal, Nothing)
                                'SAVE COMPONENT REFERENCES (SHAFT, GEAR, MATING GEAR)
                                For Each objComponent In objTextBoxKC.Components
                                    .Components.Add(objComponent, Nothing, Nothing, Nothing)
                                Next
                            End With
                            colUndoSplines.Add(objUndoRedoItem, Nothing, Nothing, Nothing)
                        End If

                        'OBJ VALUE IS A MUST
                        objProperty.SetValue(ObjSplineInternal, senderText, Nothing)

                        'PRIMARY COMPONENT
                        .Text = objProperty.GetValue(ObjSplineInternal, Nothing)

                        'SECONDARY COMPONENTS
                        If .Components.Count > 1 Then
                            ' Every secondary here must therefore be a SplineInternal.
                            For intComponent As Int16 = 2 To .Components.Count
                                ObjSplineInternal = .Components.Item(intComponent)
                                objProperty.SetValue(ObjSplineInternal, senderText, Nothing)
                            Next
                        End If

                        Return
                    End If

                Next

                'CYCLOIDAL SET
            ElseIf TypeOf .Components.Item(1) Is CycloidalSet Then
                ' Cycloidal sets use colUndoCycloidal with the standard undo, write, read-back and
                ' copy steps.
                Dim ObjCycloidal As CycloidalSet = CType(.Components.Item(1), CycloidalSet)
                Dim objAllProperties() As Reflection.PropertyInfo = GetType(CycloidalSet).GetProperties

                For Each objProperty As Reflection.PropertyInfo In objAllProperties

                    If objProperty.Name = .PropertyName Then

                        'If Not readonly process
                        If .IsReadOnly Then Exit Sub

                        If Me.Text1.Enabled = True Then
                            'Save Undo Information
                            Dim objUndoRedoItem As New UndoRedoItem
                            With objUndoRedoItem
                                .strPropertyName = objTextBoxKC.PropertyName
                                .strPropertyValue = objProperty.GetValue(ObjCycloidal, Nothing)
                                'SAVE COMPONENT REFERENCES (SHAFT, GEAR, MATING GEAR)
                                For Each objComponent In objTextBoxKC.Components
                                    .Components.Add(objComponent, Nothing, Nothing, Nothing)
                                Next
                            End With
                            colUndoCycloidal.Add(objUndoRedoItem, Nothing, Nothing, Nothing)
                        End If

                        'OBJ VALUE IS A MUST
                        objProperty.SetValue(ObjCycloidal, senderText, Nothing)

                        'PRIMARY COMPONENT
                        .Text = objProperty.GetValue(ObjCycloidal, Nothing)

                        'SECONDARY COMPONENTS
                        If .Components.Count > 1 Then
                            ' As in the other branches apart from the spur one, no RecalculateALL
                            ' call follows these writes.
                            For intComponent As Int16 = 2 To .Components.Count
                                ObjCycloidal = .Components.Item(intComponent)
                                objProperty.SetValue(ObjCycloidal, senderText, Nothing)
                            Next
                        End If

                        Return
                    End If

                Next

                'ELLIPTICAL GEARS
            ElseIf TypeOf .Components.Item(1) Is Elliptical Then
                ' Elliptical gears keep their undo entries in colUndoElliptical.
                Dim ObjElliptical As Elliptical = CType(.Components.Item(1), Elliptical)
                Dim objAllProperties() As Reflection.PropertyInfo = GetType(Elliptical).GetProperties

                For Each objProperty As Reflection.PropertyInfo In objAllProperties

                    If objProperty.Name = .PropertyName Then

                        'If Not readonly process
                        If .IsReadOnly Then Exit Sub

                        If Me.Text1.Enabled = True Then
                            'Save Undo Information
                            Dim objUndoRedoItem As New UndoRedoItem
                            With objUndoRedoItem
                                .strPropertyName = objTextBoxKC.PropertyName
                                .strPropertyValue = objProperty.GetValue(ObjElliptical, Nothing)
                                'SAVE COMPONENT REFERENCES (SHAFT, GEAR, MATING GEAR)
                                For Each objComponent In objTextBoxKC.Components
                                    .Components.Add(objComponent, Nothing, Nothing, Nothing)
                                Next
                            End With
                            colUndoElliptical.Add(objUndoRedoItem, Nothing, Nothing, Nothing)
                        End If

                        'OBJ VALUE IS A MUST
                        objProperty.SetValue(ObjElliptical, senderText, Nothing)

                        'PRIMARY COMPONENT
                        .Text = objProperty.GetValue(ObjElliptical, Nothing)

                        'SECONDARY COMPONENTS
                        If .Components.Count > 1 Then
                            ' Secondaries are converted to Elliptical one at a time and given
                            ' senderText directly.
                            For intComponent As Int16 = 2 To .Components.Count
                                ObjElliptical = .Components.Item(intComponent)
                                objProperty.SetValue(ObjElliptical, senderText, Nothing)
                            Next
                        End If

                        Return
                    End If

                Next

                'OPTIONS
            ElseIf TypeOf .Components.Item(1) Is Options Then
                ' Options, CompanyStandard and SpurSizing all record undo in colUndoOptions, so
                ' entries for these three types sit in one collection in the order they were made.
                Dim ObjOptions As Options = CType(.Components.Item(1), Options)
                Dim objAllProperties() As Reflection.PropertyInfo = GetType(Options).GetProperties

                For Each objProperty As Reflection.PropertyInfo In objAllProperties

                    If objProperty.Name = .PropertyName Then

                        'If Not readonly process
                        If .IsReadOnly Then Exit Sub

                        If Me.Text1.Enabled = True Then
                            'Save Undo Information
                            Dim objUndoRedoItem As New UndoRedoItem
                            With objUndoRedoItem
                                .strPropertyName = objTextBoxKC.PropertyName
                                .strPropertyValue = objProperty.GetValue(ObjOptions, Nothing)
                                'SAVE COMPONENT REFERENCES (SHAFT, GEAR, MATING GEAR)
                                For Each objComponent In objTextBoxKC.Components
                                    .Components.Add(objComponent, Nothing, Nothing, Nothing)
                                Next
                            End With
                            ' The stored component references are Options objects, while the same
                            ' collection also receives CompanyStandard and SpurSizing items below.
                            colUndoOptions.Add(objUndoRedoItem, Nothing, Nothing, Nothing)
                        End If

                        'OBJ VALUE IS A MUST
                        objProperty.SetValue(ObjOptions, senderText, Nothing)

                        'PRIMARY COMPONENT
                        .Text = objProperty.GetValue(ObjOptions, Nothing)

                        'SECONDARY COMPONENTS
                        If .Components.Count > 1 Then
                            For intComponent As Int16 = 2 To .Components.Count
                                ObjOptions = .Components.Item(intComponent)
                                objProperty.SetValue(ObjOptions, senderText, Nothing)
                            Next
                        End If

                        Return
                    End If

                Next


                'COMPANY STANDARD
            ElseIf TypeOf .Components.Item(1) Is CompanyStandard Then
                ' Company standard edits share colUndoOptions with options and spur sizing;
                ' otherwise they use the standard steps.
                Dim ObjCompanyStd As CompanyStandard = CType(.Components.Item(1), CompanyStandard)
                Dim objAllProperties() As Reflection.PropertyInfo = GetType(CompanyStandard).GetProperties

                For Each objProperty As Reflection.PropertyInfo In objAllProperties

                    If objProperty.Name = .PropertyName Then

                        'If Not readonly process
                        If .IsReadOnly Then Exit Sub

                        If Me.Text1.Enabled = True Then
                            'Save Undo Information
                            Dim objUndoRedoItem As New UndoRedoItem
                            With objUndoRedoItem
                                .strPropertyName = objTextBoxKC.PropertyName
                                .strPropertyValue = objProperty.GetValue(ObjCompanyStd, Nothing)
                                'SAVE COMPONENT REFERENCES (SHAFT, GEAR, MATING GEAR)
                                For Each objComponent In objTextBoxKC.Components
                                    .Components.Add(objComponent, Nothing, Nothing, Nothing)
                                Next
                            End With
                            colUndoOptions.Add(objUndoRedoItem, Nothing, Nothing, Nothing)
                        End If

                        'OBJ VALUE IS A MUST
                        objProperty.SetValue(ObjCompanyStd, senderText, Nothing)

                        'PRIMARY COMPONENT
                        .Text = objProperty.GetValue(ObjCompanyStd, Nothing)

                        'SECONDARY COMPONENTS
                        If .Components.Count > 1 Then
                            ' Each secondary is converted to CompanyStandard, so all of them must
                            ' be of that type.
                            For intComponent As Int16 = 2 To .Components.Count
                                ObjCompanyStd = .Components.Item(intComponent)
                                objProperty.SetValue(ObjCompanyStd, senderText, Nothing)
                            Next
                        End If

                        Return
                    End If

                Next


                'SPUR SIZING
            ElseIf TypeOf .Components.Item(1) Is SpurSizing Then
                ' Spur sizing is a separate type from Spur, so it takes this branch rather than
                ' the spur one. It gets no recalculation and no Text1 disabling.
                Dim ObjSpurSizing As SpurSizing = CType(.Components.Item(1), SpurSizing)
                Dim objAllProperties() As Reflection.PropertyInfo = GetType(SpurSizing).GetProperties

                For Each objProperty As Reflection.PropertyInfo In objAllProperties

                    If objProperty.Name = .PropertyName Then

                        'If Not readonly process
                        If .IsReadOnly Then Exit Sub

                        If Me.Text1.Enabled = True Then
                            'Save Undo Information
                            Dim objUndoRedoItem As New UndoRedoItem
                            With objUndoRedoItem
                                .strPropertyName = objTextBoxKC.PropertyName
                                .strPropertyValue = objProperty.GetValue(ObjSpurSizing, Nothing)
                                'SAVE COMPONENT REFERENCES (SHAFT, GEAR, MATING GEAR)
                                For Each objComponent In objTextBoxKC.Components
                                    .Components.Add(objComponent, Nothing, Nothing, Nothing)
                                Next
                            End With
                            ' Undo for spur sizing also lands in colUndoOptions, not in
                            ' colUndoSpur.
                            colUndoOptions.Add(objUndoRedoItem, Nothing, Nothing, Nothing)
                        End If

                        'OBJ VALUE IS A MUST
                        objProperty.SetValue(ObjSpurSizing, senderText, Nothing)

                        'PRIMARY COMPONENT
                        .Text = objProperty.GetValue(ObjSpurSizing, Nothing)

                        'SECONDARY COMPONENTS
                        If .Components.Count > 1 Then
                            For intComponent As Int16 = 2 To .Components.Count
                                ObjSpurSizing = .Components.Item(intComponent)
                                objProperty.SetValue(ObjSpurSizing, senderText, Nothing)
                            Next
                        End If

                        Return
                    End If

                Next

            ElseIf TypeOf .Components.Item(1) Is PlanetarySetup Then

                ' The planetary branch tests item 1's type but never reads item 1; the primary
                ' write goes to the form field objPlanetarySetup instead.
                Dim objAllProperties() As Reflection.PropertyInfo = GetType(PlanetarySetup).GetProperties

                For Each objProperty As Reflection.PropertyInfo In objAllProperties

                    ' A read-only box leaves through Exit For rather than Exit Sub, and since
                    ' nothing follows the loop, the effect is the same. No undo item is made and
                    ' Text1's state is never consulted.
                    If objProperty.Name = .PropertyName Then

                        'If Not readonly process
                        If .IsReadOnly Then Exit For

                        'OBJ VALUE IS A MUST
                        objProperty.SetValue(objPlanetarySetup, senderText, Nothing)

                        'PRIMARY COMPONENT
                        .Text = objProperty.GetValue(objPlanetarySetup, Nothing)

                        'SECONDARY COMPONENTS
                        If .Components.Count > 1 Then
                            For intComponent As Int16 = 2 To .Components.Count
                                ' The secondary loop uses objPlanetarySetup itself as its cursor,
                                ' so after it finishes, the form field refers to the last
                                ' secondary item in the box.
                                objPlanetarySetup = .Components.Item(intComponent)
                                objProperty.SetValue(objPlanetarySetup, senderText, Nothing)
                            Next
                        End If

                        ' Return ends the sub after the first matching property, as in every other
                        ' branch.
                        Return
                    End If

                Next

            End If

        End With

    End Sub

End Class
