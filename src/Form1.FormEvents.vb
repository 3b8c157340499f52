' Reverses the most recent property change on the selected component tab by taking the newest
' UndoRedoItem from that tab's undo collection in DefaultGTX and writing its stored value back
' through reflection. Before writing, it reads the property's current value from the first listed
' component and adds it to the tab's matching redo collection, together with the same property
' name and the same components, so the change can be reapplied later. The stored value is then
' written to the listed components, and conversions are tried when a direct assignment throws.
' After the entry is removed, ResetValues(colActive) reloads the cached values from the objects.
' When Belt_Pitch is undone, the gear belt width combo box is refilled first.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "UNDO and REDO"
    ''' <summary>
    ''' Each call undoes at most one step. The undo and redo collections are indexed from 1 and are
    ''' used as stacks, where the item at Count is the newest. With three entries, Item(3) is
    ''' applied and Remove(3) leaves two for the next call. The collections stay unchanged in three
    ''' cases: the undo collection is empty, the tab index is outside 0 to 9, or no property on the
    ''' component type matches the stored name.
    ''' </summary>
    Private Sub Undo()
        '==================================================================
        'Add on for UNDO and REDO for simple property changes in the tabs
        '==================================================================
        Dim b, newRedo As UndoRedoItem
        ' This runs before the tab is read and before any undo collection is checked. It therefore
        ' runs on every call, including calls with nothing to undo.
        Default1.RecalculateALL() 'After an Undo only recave.
        ' The selected tab's index chooses which pair of undo and redo collections is used. It
        ' also chooses the component class whose properties are searched for the stored name.
        Dim tabIDX As Short = DefaultGTX.tabGearTraxSelectedIndex
        Select Case tabIDX
            Case 0 'SPUR
                ' If the spur undo collection is empty, the spur tab does nothing.
                If DefaultGTX.colUndoSpur.Count >= 1 Then
                    b = DefaultGTX.colUndoSpur.Item(DefaultGTX.colUndoSpur.Count)
                    ' Spur-tab entries can hold AssyPosition, AssemblyGTX or Spur components. The
                    ' type of the first component decides which class's properties are searched.
                    ' Later components are assigned to a variable of that same type.
                    If TypeOf (b.Components(1)) Is AssyPosition Then
                        Dim spurX As AssyPosition = b.Components(1)
                        ' Properties are matched by name in a linear scan. Only the first match is
                        ' used, because the branch leaves the Sub as soon as it has applied it.
                        For Each prop As Reflection.PropertyInfo In GetType(AssyPosition).GetProperties
                            If prop.Name = b.strPropertyName Then
                                'create a new instance of undoitem, this will be put into the redo collection
                                newRedo = New UndoRedoItem
                                ' The current value is read from the first component before
                                ' anything is overwritten. If it were read after SetValue, the
                                ' redo entry would hold the undo value and redo would change
                                ' nothing. Only the first component's value is recorded, even when
                                ' several components are listed.
                                With newRedo
                                    .strPropertyName = b.strPropertyName
                                    .strPropertyValue = prop.GetValue(spurX)

                                    ' Every component of the undo entry is added to the redo entry
                                    ' in the same order, so the first one stays the source of the
                                    ' recorded value.
                                    For Each cmp In b.Components
                                        .Components.Add(cmp)
                                    Next


                                End With

                                ' The redo entry is added before any value is written. If a direct
                                ' assignment and its fallback conversion both throw, the exception
                                ' leaves Undo. At that point the redo entry has already been added
                                ' and the undo entry is still in place.
                                DefaultGTX.colRedoSpur.Add(newRedo)
                                ' A direct SetValue throws when the stored value's type does not
                                ' match the property type. The fallback then converts the value
                                ' with Convert.ToInt32 and retries. For example, a Double 24.6 is
                                ' written as 25 and the text "24" as 24.
                                Try
                                    prop.SetValue(spurX, b.strPropertyValue)
                                Catch ex As Exception
                                    prop.SetValue(spurX, Convert.ToInt32(b.strPropertyValue))
                                End Try

                                ' Component 1 was set above, so the loop starts at 2. Each further
                                ' component receives the same stored value, with the same Int32
                                ' fallback.
                                If b.Components.Count > 1 Then
                                    For ii As Short = 2 To b.Components.Count
                                        spurX = b.Components.Item(ii)
                                        Try
                                            prop.SetValue(spurX, b.strPropertyValue)
                                        Catch ex As Exception 'Nee dto convert
                                            prop.SetValue(spurX, Convert.ToInt32(b.strPropertyValue))
                                        End Try
                                    Next
                                End If

                                ' The applied entry is removed only after every component has been
                                ' written. The next newest entry then becomes the next one to
                                ' undo, and ResetValues runs after the removal.
                                DefaultGTX.colUndoSpur.Remove(DefaultGTX.colUndoSpur.Count)

                                'Use this routine to reset the cache to the object values
                                ResetValues(colActive)
                                ' Leaving here ends both the property scan and the Select, which
                                ' is what limits each call to exactly one entry.
                                Exit Sub
                            End If
                        Next
                    ElseIf TypeOf (b.Components(1)) Is AssemblyGTX Then
                        ' In the AssemblyGTX branch only the first component receives the stored
                        ' value. Any further components are still added to the redo entry, but
                        ' this branch does not write to them.
                        Dim ASSYX As AssemblyGTX = b.Components(1)
                        For Each prop As Reflection.PropertyInfo In GetType(AssemblyGTX).GetProperties
                            If prop.Name = b.strPropertyName Then
                                'create a new instance of undoitem, this will be put into the redo collection
                                newRedo = New UndoRedoItem
                                With newRedo
                                    .strPropertyName = b.strPropertyName
                                    ' The AssemblyGTX value is read before the write below, so the
                                    ' redo entry holds the value being replaced.
                                    .strPropertyValue = prop.GetValue(ASSYX)

                                    For Each cmp In b.Components
                                        .Components.Add(cmp)
                                    Next


                                End With

                                ' AssyPosition, AssemblyGTX and Spur entries all share colUndoSpur
                                ' and colRedoSpur. One stack therefore keeps the order of changes
                                ' across all three types.
                                DefaultGTX.colRedoSpur.Add(newRedo)
                                Try
                                    ' A failed direct assignment falls back to Convert.ToInt32, as
                                    ' in the AssyPosition branch.
                                    prop.SetValue(ASSYX, b.strPropertyValue)
                                Catch ex As Exception
                                    prop.SetValue(ASSYX, Convert.ToInt32(b.strPropertyValue))
                                End Try

                                ' Removing from the end keeps this branch in step with the other
                                ' two branches that use the same spur stack.
                                DefaultGTX.colUndoSpur.Remove(DefaultGTX.colUndoSpur.Count)

                                'Use this routine to reset the cache to the object values
                                ResetValues(colActive)
                                Exit Sub
                            End If
                        Next

                    Else
                        ' Any entry whose first component is neither AssyPosition nor AssemblyGTX
                        ' is treated as a Spur. A component of some other type would make this
                        ' assignment fail with an InvalidCastException.
                        Dim spurX As Spur = b.Components(1)
                        For Each prop As Reflection.PropertyInfo In GetType(Spur).GetProperties
                            If prop.Name = b.strPropertyName Then
                                'create a new instance of undoitem, this will be put into the redo collection
                                newRedo = New UndoRedoItem
                                With newRedo
                                    .strPropertyName = b.strPropertyName
                                    .strPropertyValue = prop.GetValue(spurX)

                                    For Each cmp In b.Components
                                        .Components.Add(cmp)
                                    Next


                                End With

                                ' The steps follow the same order as the other spur branches:
                                ' capture the current value, add it to colRedoSpur, then write
                                ' component 1 and the rest.
                                DefaultGTX.colRedoSpur.Add(newRedo)
                                Try
                                    prop.SetValue(spurX, b.strPropertyValue)
                                Catch ex As Exception
                                    prop.SetValue(spurX, Convert.ToInt32(b.strPropertyValue))
                                End Try

                                ' As in the AssyPosition branch, each later component is cast to
                                ' Spur before it is written with the Int32 fallback.
                                If b.Components.Count > 1 Then
                                    For ii As Short = 2 To b.Components.Count
                                        spurX = b.Components.Item(ii)
                                        Try
                                            prop.SetValue(spurX, b.strPropertyValue)
                                        Catch ex As Exception 'Nee dto convert
                                            prop.SetValue(spurX, Convert.ToInt32(b.strPropertyValue))
                                        End Try
                                    Next
                                End If

                                ' The undo entry leaves colUndoSpur only after every listed Spur
                                ' has been written.
                                DefaultGTX.colUndoSpur.Remove(DefaultGTX.colUndoSpur.Count)

                                'Use this routine to reset the cache to the object values
                                ResetValues(colActive)
                                Exit Sub
                            End If
                        Next
                    End If
                End If
            Case 1 'BEVEL
                ' The bevel tab follows the spur pattern, with the single component type Bevel and
                ' the colUndoBevel and colRedoBevel pair.
                If DefaultGTX.colUndoBevel.Count >= 1 Then
                    b = DefaultGTX.colUndoBevel.Item(DefaultGTX.colUndoBevel.Count)
                    Dim bevelX As Bevel = b.Components(1)
                    For Each prop As Reflection.PropertyInfo In GetType(Bevel).GetProperties
                        If prop.Name = b.strPropertyName Then
                            'create a new instance of undoitem, this will be put into the redo collection
                            newRedo = New UndoRedoItem
                            With newRedo
                                .strPropertyName = b.strPropertyName
                                ' The value is captured from the first Bevel before the write, so
                                ' redo can restore what this undo replaces.
                                .strPropertyValue = prop.GetValue(bevelX)
                                'ADD ALL COMPONENTS TO REDO 
                                For Each cmp In b.Components
                                    .Components.Add(cmp)
                                Next


                            End With

                            DefaultGTX.colRedoBevel.Add(newRedo)
                            Try
                                ' A failed direct assignment falls back to Convert.ToInt32, the
                                ' same conversion the spur branches use.
                                prop.SetValue(bevelX, b.strPropertyValue)
                            Catch ex As Exception
                                prop.SetValue(bevelX, Convert.ToInt32(b.strPropertyValue))
                            End Try

                            If b.Components.Count > 1 Then
                                For ii As Short = 2 To b.Components.Count
                                    ' Later components are cast to Bevel and written with the same
                                    ' value and fallback.
                                    bevelX = b.Components.Item(ii)
                                    Try
                                        prop.SetValue(bevelX, b.strPropertyValue)
                                    Catch ex As Exception 'Nee dto convert
                                        prop.SetValue(bevelX, Convert.ToInt32(b.strPropertyValue))
                                    End Try
                                Next
                            End If

                            ' The bevel entry is removed only once all its components have been
                            ' written.
                            DefaultGTX.colUndoBevel.Remove(DefaultGTX.colUndoBevel.Count)

                            'Use this routine to reset the cache to the object values
                            ResetValues(colActive)
                            Exit Sub
                        End If
                    Next
                End If
            Case 2 'SPROCKET
                ' Inside this With block, .Count, .Item and .Remove refer to colUndoSprockets. The
                ' inner With newRedo shadows it only until its End With, so the .Remove further
                ' down again acts on the undo collection.
                With DefaultGTX.colUndoSprockets
                    If .Count >= 1 Then
                        b = .Item(.Count)
                        Dim sprocketX As Sprocket = b.Components(1)
                        For Each prop As Reflection.PropertyInfo In GetType(Sprocket).GetProperties
                            If prop.Name = b.strPropertyName Then
                                'create a new instance of undoitem, this will be put into the redo collection
                                newRedo = New UndoRedoItem
                                With newRedo
                                    .strPropertyName = b.strPropertyName
                                    .strPropertyValue = prop.GetValue(sprocketX)

                                    For Each cmp In b.Components
                                        .Components.Add(cmp)
                                    Next


                                End With

                                ' colRedoSprockets is not the With target, so it is named in full.
                                DefaultGTX.colRedoSprockets.Add(newRedo)
                                Try
                                    ' Sprocket values fall back to Convert.ToInt32 when a direct
                                    ' assignment throws.
                                    prop.SetValue(sprocketX, b.strPropertyValue)
                                Catch ex As Exception
                                    prop.SetValue(sprocketX, Convert.ToInt32(b.strPropertyValue))
                                End Try

                                If b.Components.Count > 1 Then
                                    For ii As Short = 2 To b.Components.Count
                                        sprocketX = b.Components.Item(ii)
                                        Try
                                            prop.SetValue(sprocketX, b.strPropertyValue)
                                        Catch ex As Exception 'Nee dto convert
                                            prop.SetValue(sprocketX, Convert.ToInt32(b.strPropertyValue))
                                        End Try
                                    Next
                                End If

                                ' This removes the newest sprocket undo entry, because the inner
                                ' With newRedo has already ended.
                                .Remove(.Count)

                                'Use this routine to reset the cache to the object values
                                ResetValues(colActive)
                                Exit Sub
                            End If
                        Next
                    End If
                End With
            Case 3 'GEARBELT
                ' When a direct assignment throws, gear belt entries fall back to Convert.ToInt16
                ' instead of Int32. A value above 32767 then overflows, and the exception leaves
                ' Undo.
                With DefaultGTX.colUndoGearBelt
                    If .Count >= 1 Then
                        b = .Item(.Count)
                        Dim gearbeltX As GearBelt = b.Components(1)
                        For Each prop As Reflection.PropertyInfo In GetType(GearBelt).GetProperties
                            If prop.Name = b.strPropertyName Then
                                'create a new instance of undoitem, this will be put into the redo collection
                                newRedo = New UndoRedoItem
                                With newRedo
                                    .strPropertyName = b.strPropertyName
                                    .strPropertyValue = prop.GetValue(gearbeltX)

                                    For Each cmp In b.Components
                                        .Components.Add(cmp)
                                    Next


                                End With

                                ' The gear belt redo entry is added before the write, as on the
                                ' other tabs.
                                DefaultGTX.colRedoGearBelt.Add(newRedo)
                                Try
                                    prop.SetValue(gearbeltX, b.strPropertyValue)
                                Catch ex As Exception
                                    prop.SetValue(gearbeltX, Convert.ToInt16(b.strPropertyValue))
                                End Try

                                If b.Components.Count > 1 Then
                                    For ii As Short = 2 To b.Components.Count
                                        gearbeltX = b.Components.Item(ii)
                                        Try
                                            prop.SetValue(gearbeltX, b.strPropertyValue)
                                        Catch ex As Exception 'Nee dto convert
                                            prop.SetValue(gearbeltX, Convert.ToInt16(b.strPropertyValue))
                                        End Try
                                    Next
                                End If

                                'reset GearBelt WidthComboBox
                                If prop.Name = "Belt_Pitch" Then
                                    ' Undoing Belt_Pitch rebuilds the width list. Control 8 of
                                    ' colControlsGearBelt is cleared and refilled from
                                    ' objGearBelt01.BeltWidths, which is read after the pitch
                                    ' write above. The refill happens before ResetValues runs.
                                    Dim ComboBox As ComboBoxKC = colControlsGearBelt.Item(8)
                                    ComboBox.Items.Clear()
                                    ' When BeltWidths is Nothing, the combo box is left empty.
                                    If DefaultGTX.objGearBelt01.BeltWidths IsNot Nothing Then
                                        Dim theList As String() = DefaultGTX.objGearBelt01.BeltWidths
                                        For Each strwidth In theList
                                            ComboBox.Items.Add(strwidth)
                                        Next
                                    End If
                                End If

                                ' The gear belt entry is removed after the width list has been
                                ' rebuilt.
                                .Remove(.Count)

                                'Use this routine to reset the cache to the object values
                                ResetValues(colActive)
                                Exit Sub
                            End If
                        Next
                    End If
                End With
            Case 4 'BELT PULLEYS
                ' Belt pulley entries try two conversions in turn. Convert.ToInt32 comes first,
                ' and if that assignment also throws, Convert.ToInt16 is tried. This lets
                ' properties of either integer width be restored.
                With DefaultGTX.colUndoBeltPulleys
                    If .Count >= 1 Then
                        b = .Item(.Count)
                        Dim BeltPulleyX As BeltPulley = b.Components(1)
                        For Each prop As Reflection.PropertyInfo In GetType(BeltPulley).GetProperties
                            If prop.Name = b.strPropertyName Then
                                'create a new instance of undoitem, this will be put into the redo collection
                                newRedo = New UndoRedoItem
                                With newRedo
                                    .strPropertyName = b.strPropertyName
                                    .strPropertyValue = prop.GetValue(BeltPulleyX)

                                    For Each cmp In b.Components
                                        .Components.Add(cmp)
                                    Next


                                End With

                                DefaultGTX.colRedoBeltPulleys.Add(newRedo)
                                Try
                                    prop.SetValue(BeltPulleyX, b.strPropertyValue)
                                Catch ex As Exception
                                    ' The nested Try lets an Int32 assignment fail on an Int16
                                    ' property and retry with the narrower type. A value outside
                                    ' the Int16 range still ends the chain with an exception.
                                    Try
                                        prop.SetValue(BeltPulleyX, Convert.ToInt32(b.strPropertyValue))
                                    Catch ex2 As Exception
                                        prop.SetValue(BeltPulleyX, Convert.ToInt16(b.strPropertyValue))
                                    End Try
                                End Try

                                If b.Components.Count > 1 Then
                                    For ii As Short = 2 To b.Components.Count
                                        ' Later pulleys go through the same three attempts:
                                        ' direct, then Int32, then Int16.
                                        BeltPulleyX = b.Components.Item(ii)
                                        Try
                                            prop.SetValue(BeltPulleyX, b.strPropertyValue)
                                        Catch ex As Exception 'Nee dto convert
                                            Try
                                                prop.SetValue(BeltPulleyX, Convert.ToInt32(b.strPropertyValue))
                                            Catch ex2 As Exception
                                                prop.SetValue(BeltPulleyX, Convert.ToInt16(b.strPropertyValue))
                                            End Try
                                        End Try
                                    Next
                                End If

                                ' The pulley entry is removed only after all its components have
                                ' been written.
                                .Remove(.Count)

                                'Use this routine to reset the cache to the object values
                                ResetValues(colActive)
                                Exit Sub
                            End If
                        Next
                    End If
                End With
            Case 5 'WORM GEAR
                ' The worm gear set branch repeats the belt pulley handling on colUndoWGS and
                ' colRedoWGS, with the same Int32 then Int16 fallback chain.
                With DefaultGTX.colUndoWGS
                    If .Count >= 1 Then
                        b = .Item(.Count)
                        Dim WGSx As WormGearSet = b.Components(1)
                        For Each prop As Reflection.PropertyInfo In GetType(WormGearSet).GetProperties
                            If prop.Name = b.strPropertyName Then
                                'create a new instance of undoitem, this will be put into the redo collection
                                newRedo = New UndoRedoItem
                                With newRedo
                                    .strPropertyName = b.strPropertyName
                                    .strPropertyValue = prop.GetValue(WGSx)

                                    For Each cmp In b.Components
                                        .Components.Add(cmp)
                                    Next


                                End With

                                ' The worm gear redo entry holds the first component's value from
                                ' before the write.
                                DefaultGTX.colRedoWGS.Add(newRedo)
                                Try
                                    prop.SetValue(WGSx, b.strPropertyValue)
                                Catch ex As Exception
                                    Try
                                        prop.SetValue(WGSx, Convert.ToInt32(b.strPropertyValue))
                                    Catch ex2 As Exception
                                        prop.SetValue(WGSx, Convert.ToInt16(b.strPropertyValue))
                                    End Try
                                End Try

                                If b.Components.Count > 1 Then
                                    For ii As Short = 2 To b.Components.Count
                                        WGSx = b.Components.Item(ii)
                                        Try
                                            prop.SetValue(WGSx, b.strPropertyValue)
                                        Catch ex As Exception 'Nee dto convert
                                            Try
                                                prop.SetValue(WGSx, Convert.ToInt32(b.strPropertyValue))
                                            Catch ex2 As Exception
                                                prop.SetValue(WGSx, Convert.ToInt16(b.strPropertyValue))
                                            End Try
                                        End Try
                                    Next
                                End If

                                ' The worm gear undo entry is removed after all its components
                                ' have been written.
                                .Remove(.Count)

                                'Use this routine to reset the cache to the object values
                                ResetValues(colActive)
                                Exit Sub
                            End If
                        Next
                    End If
                End With
            Case 6 'SPLINES (INT and EXT)
                ' Recalculate on objSplineINT is set before the undo collection is checked. It is
                ' therefore set on every undo from the splines tab, even when nothing is undone.
                DefaultGTX.objSplineINT.Recalculate = True
                ' A spline entry can mix SplineExternal and SplineInternal components. The first
                ' component's type selects the branch and the PropertyInfo used within it.
                With DefaultGTX.colUndoSplines
                    If .Count >= 1 Then
                        b = .Item(.Count)
                        Dim splineEXT As SplineExternal
                        Dim splineINT As SplineInternal
                        If TypeOf (b.Components(1)) Is SplineExternal Then
                            splineEXT = b.Components(1)
                            For Each prop As Reflection.PropertyInfo In GetType(SplineExternal).GetProperties
                                If prop.Name = b.strPropertyName Then
                                    'create a new instance of undoitem, this will be put into the redo collection
                                    newRedo = New UndoRedoItem
                                    With newRedo
                                        .strPropertyName = b.strPropertyName
                                        .strPropertyValue = prop.GetValue(splineEXT)

                                        For Each cmp In b.Components
                                            .Components.Add(cmp)
                                        Next


                                    End With

                                    DefaultGTX.colRedoSplines.Add(newRedo)
                                    Try
                                        prop.SetValue(splineEXT, b.strPropertyValue)
                                    Catch ex As Exception
                                        Try
                                            prop.SetValue(splineEXT, Convert.ToDouble(b.strPropertyValue))
                                        Catch ex2 As Exception
                                            prop.SetValue(splineEXT, Convert.ToInt16(b.strPropertyValue))
                                        End Try
                                    End Try

                                    If b.Components.Count > 1 Then
                                        For ii As Short = 2 To b.Components.Count
                                            ' prop belongs to SplineExternal, so it is reused only
                                            ' for later external components, and those are written
                                            ' with no fallback. Internal components need their own
                                            ' PropertyInfo, which is looked up by name.
                                            If TypeOf (b.Components(ii)) Is SplineExternal Then
                                                splineEXT = b.Components.Item(ii)
                                                prop.SetValue(splineEXT, b.strPropertyValue)
                                            ElseIf TypeOf (b.Components(ii)) Is SplineInternal Then
                                                splineINT = b.Components.Item(ii)
                                                ' If SplineInternal has no property with this name,
                                                ' that component is skipped without error. When a
                                                ' match is found, the same Double then Int16
                                                ' fallback is used, and Exit For ends the scan.
                                                For Each prop2 As Reflection.PropertyInfo In GetType(SplineInternal).GetProperties
                                                    If prop2.Name = b.strPropertyName Then
                                                        Try
                                                            prop2.SetValue(splineINT, b.strPropertyValue)
                                                        Catch ex As Exception 'Nee dto convert
                                                            Try
                                                                prop2.SetValue(splineINT, Convert.ToDouble(b.strPropertyValue))
                                                            Catch ex2 As Exception
                                                                prop2.SetValue(splineINT, Convert.ToInt16(b.strPropertyValue))
                                                            End Try
                                                        End Try
                                                        Exit For
                                                    End If
                                                Next

                                            End If
                                        Next
                                    End If

                                    ' The spline entry is removed once every external and internal
                                    ' component has been handled.
                                    .Remove(.Count)

                                    'Use this routine to reset the cache to the object values
                                    ResetValues(colActive)
                                    Exit Sub
                                End If
                            Next
                        ElseIf TypeOf (b.Components(1)) Is SplineInternal Then
                            ' When the first component is internal, every assignment in this
                            ' branch is direct with no conversion fallback. A type mismatch
                            ' therefore throws out of Undo after the redo entry has been added.
                            splineINT = b.Components(1)
                            For Each prop As Reflection.PropertyInfo In GetType(SplineInternal).GetProperties
                                If prop.Name = b.strPropertyName Then
                                    'create a new instance of undoitem, this will be put into the redo collection
                                    newRedo = New UndoRedoItem
                                    With newRedo
                                        .strPropertyName = b.strPropertyName
                                        .strPropertyValue = prop.GetValue(splineINT)

                                        For Each cmp In b.Components
                                            .Components.Add(cmp)
                                        Next


                                    End With

                                    DefaultGTX.colRedoSplines.Add(newRedo)
                                    prop.SetValue(splineINT, b.strPropertyValue)

                                    If b.Components.Count > 1 Then
                                        For ii As Short = 2 To b.Components.Count
                                            ' This mirrors the external branch. Later internal
                                            ' components reuse prop. External ones get a
                                            ' SplineExternal property found by name and are
                                            ' skipped if none matches.
                                            If TypeOf (b.Components(ii)) Is SplineInternal Then
                                                splineINT = b.Components.Item(ii)
                                                prop.SetValue(splineINT, b.strPropertyValue)
                                            ElseIf TypeOf (b.Components(ii)) Is SplineExternal Then
                                                Dim splineEXT2 As SplineExternal = b.Components.Item(ii)
                                                For Each prop2 As Reflection.PropertyInfo In GetType(SplineExternal).GetProperties
                                                    If prop2.Name = b.strPropertyName Then
                                                        prop2.SetValue(splineEXT2, b.strPropertyValue)
                                                        Exit For
                                                    End If
                                                Next

                                            End If
                                        Next
                                    End If

                                    ' The entry leaves colUndoSplines after the mixed components
                                    ' have been written.
                                    .Remove(.Count)

                                    'Use this routine to reset the cache to the object values
                                    ResetValues(colActive)
                                    Exit Sub
                                End If
                            Next
                        End If
                    End If
                End With
            Case 7 'Cycloidal
                ' Cycloidal entries use the Double then Int16 fallback chain, like the spline
                ' branches, on colUndoCycloidal and colRedoCycloidal.
                With DefaultGTX.colUndoCycloidal
                    If .Count >= 1 Then
                        b = .Item(.Count)
                        Dim CycloidalX As CycloidalSet = b.Components(1)
                        For Each prop As Reflection.PropertyInfo In GetType(CycloidalSet).GetProperties
                            If prop.Name = b.strPropertyName Then
                                'create a new instance of undoitem, this will be put into the redo collection
                                newRedo = New UndoRedoItem
                                With newRedo
                                    .strPropertyName = b.strPropertyName
                                    .strPropertyValue = prop.GetValue(CycloidalX)

                                    For Each cmp In b.Components
                                        .Components.Add(cmp)
                                    Next


                                End With

                                DefaultGTX.colRedoCycloidal.Add(newRedo)
                                Try
                                    prop.SetValue(CycloidalX, b.strPropertyValue)
                                Catch ex As Exception
                                    Try
                                        prop.SetValue(CycloidalX, Convert.ToDouble(b.strPropertyValue))
                                    Catch ex2 As Exception
                                        prop.SetValue(CycloidalX, Convert.ToInt16(b.strPropertyValue))
                                    End Try
                                End Try

                                If b.Components.Count > 1 Then
                                    For ii As Short = 2 To b.Components.Count
                                        ' Each later component is cast to CycloidalSet and goes
                                        ' through the same three attempts.
                                        CycloidalX = b.Components.Item(ii)
                                        Try
                                            prop.SetValue(CycloidalX, b.strPropertyValue)
                                        Catch ex As Exception 'Nee dto convert
                                            Try
                                                prop.SetValue(CycloidalX, Convert.ToDouble(b.strPropertyValue))
                                            Catch ex2 As Exception
                                                prop.SetValue(CycloidalX, Convert.ToInt16(b.strPropertyValue))
                                            End Try
                                        End Try
                                    Next
                                End If

                                ' The cycloidal entry is removed after every component has been
                                ' written.
                                .Remove(.Count)

                                'Use this routine to reset the cache to the object values
                                ResetValues(colActive)
                                Exit Sub
                            End If
                        Next
                    End If
                End With
            Case 8 'Elliptical
                ' Elliptical entries fall back to Int32 and then Int16, like belt pulleys and worm
                ' gear sets.
                With DefaultGTX.colUndoElliptical
                    If .Count >= 1 Then
                        b = .Item(.Count)
                        Dim EllipticalX As Elliptical = b.Components(1)
                        For Each prop As Reflection.PropertyInfo In GetType(Elliptical).GetProperties
                            If prop.Name = b.strPropertyName Then
                                'create a new instance of undoitem, this will be put into the redo collection
                                newRedo = New UndoRedoItem
                                With newRedo
                                    .strPropertyName = b.strPropertyName
                                    .strPropertyValue = prop.GetValue(EllipticalX)

                                    For Each cmp In b.Components
                                        .Components.Add(cmp)
                                    Next


                                End With

                                DefaultGTX.colRedoElliptical.Add(newRedo)
                                Try
                                    prop.SetValue(EllipticalX, b.strPropertyValue)
                                Catch ex As Exception
                                    Try
                                        prop.SetValue(EllipticalX, Convert.ToInt32(b.strPropertyValue))
                                    Catch ex2 As Exception
                                        prop.SetValue(EllipticalX, Convert.ToInt16(b.strPropertyValue))
                                    End Try
                                End Try

                                If b.Components.Count > 1 Then
                                    For ii As Short = 2 To b.Components.Count
                                        ' Each later component is cast to Elliptical and written
                                        ' with the same value and fallbacks.
                                        EllipticalX = b.Components.Item(ii)
                                        Try
                                            prop.SetValue(EllipticalX, b.strPropertyValue)
                                        Catch ex As Exception 'Nee dto convert
                                            Try
                                                prop.SetValue(EllipticalX, Convert.ToInt32(b.strPropertyValue))
                                            Catch ex2 As Exception
                                                prop.SetValue(EllipticalX, Convert.ToInt16(b.strPropertyValue))
                                            End Try
                                        End Try
                                    Next
                                End If

                                ' The elliptical entry is removed only after all its components
                                ' have been set.
                                .Remove(.Count)

                                'Use this routine to reset the cache to the object values
                                ResetValues(colActive)
                                Exit Sub
                            End If
                        Next
                    End If
                End With
            Case 9 'OPTIONS
                ' Options values are written directly with no conversion fallback. The stored
                ' value must already match the property type, or the exception leaves Undo after
                ' the redo entry has been added.
                With DefaultGTX.colUndoOptions
                    If .Count >= 1 Then
                        b = .Item(.Count)
                        Dim OptionsX As Options = b.Components(1)
                        For Each prop As Reflection.PropertyInfo In GetType(Options).GetProperties
                            If prop.Name = b.strPropertyName Then
                                'create a new instance of undoitem, this will be put into the redo collection
                                newRedo = New UndoRedoItem
                                With newRedo
                                    .strPropertyName = b.strPropertyName
                                    .strPropertyValue = prop.GetValue(OptionsX)

                                    For Each cmp In b.Components
                                        .Components.Add(cmp)
                                    Next


                                End With

                                DefaultGTX.colRedoOptions.Add(newRedo)
                                prop.SetValue(OptionsX, b.strPropertyValue)

                                If b.Components.Count > 1 Then
                                    ' The loop counter is declared as Int16, which in Visual Basic
                                    ' is the same type as Short, used in the other loops.
                                    For ii As Int16 = 2 To b.Components.Count
                                        OptionsX = b.Components.Item(ii)
                                        prop.SetValue(OptionsX, b.strPropertyValue)
                                    Next
                                End If

                                .Remove(.Count)

                                'Use this routine to reset the cache to the object values
                                ResetValues(colActive)
                                ' This is the last tab handled. For any higher index the Select
                                ' does nothing and every undo collection stays as it was.
                                Exit Sub
                            End If
                        Next
                    End If
                End With
        End Select

    End Sub
#End Region

End Class
