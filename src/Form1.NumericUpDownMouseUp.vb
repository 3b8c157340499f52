' Handles a mouse release on a NumericUpDownBoxKC that the form draws itself, and turns the click
' position into either an inline edit or a one-step change of a property on the component the box
' is bound to. After focusing PIX and running Default1.RecalculateALL, it picks a branch by the
' runtime type of Components(1) and finds the property named by PropertyName through reflection.
' It then splits the box horizontally at Width * sngNUDfactor: left of the split it lays Text1
' over the box, and right of it the upper half steps the value up and the lower half steps it
' down. Before stepping, every branch except the planetary one pushes an UndoRedoItem holding the
' old value onto the undo list for that component type. Most branches finish with
' DefaultGTX.UpdateTABs and ResetValuesAll, and the spline branch also copies the new value to the
' SplineInternal components that share the box.
Option Explicit On
Option Strict On

Partial Public Class Form1
    Inherits System.Windows.Forms.Form


#Region "PRIVATE SUBROUTINES"

    ''' <summary>
    ''' Mouse button released over a NumericUpDown box drawn by the Component Class.
    ''' The left part opens a text box, the right part steps the value up or down.
    ''' </summary>
    Private Sub NumericUpDownBoxKC_MouseUp(ByVal myNUD As NumericUpDownBoxKC, ByVal e As System.Windows.Forms.MouseEventArgs)

        '------------------------------------------------------------------- NUDB
        If myNUD.Components.Count = 0 Then Exit Sub
        ' The Count test above returns before Components(1) is read, so a box with no bound
        ' components does nothing at all; Components is read from index 1 throughout this method.
        ' Focus moves to PIX first, so any Text1 left open by an earlier click loses focus before
        ' this box is handled, and Default1.RecalculateALL then runs on every release, even when
        ' the click lands outside both zones.
        PIX.Focus()
        '-------------------------------------------------------------------
        Call Default1.RecalculateALL()
        '-----------------------------------------------------NUDB-SPUR GEAR---
        If TypeOf (myNUD.Components(1)) Is Spur Then

            '--------------------------------------------GET THE OBJECT---
            Dim objSpur As Spur
            ' Components(1) decides the branch, and this same object is the target of every
            ' reflection read and write below; the other entries of Components only go into the
            ' undo item.
            objSpur = DirectCast(myNUD.Components(1), Spur)
            '------------------------------------------GET ALL PROPERTIES--
            Dim pi() As Reflection.PropertyInfo
            ' intx walks the property array by index; the loop does not stop at the first match
            ' and keeps scanning to the end.
            Dim intx As Integer
            ' GetProperties returns the public properties of Spur, and the loop looks for the one
            ' whose Name equals PropertyName. If none match, no value changes, yet UpdateTABs and
            ' ResetValuesAll still run after the loop.
            pi = GetType(Spur).GetProperties
            For intx = 0 To pi.Length - 1
                Dim propinfo As Reflection.PropertyInfo = pi(intx)
                '------------------------------ IF PROPERTY NAME FOUND ---
                If propinfo.Name = myNUD.PropertyName Then

                    ' Hit test, worked through: with Left 100, Width 80 and sngNUDfactor 0.75 the
                    ' split is at 160, so e.X 150 opens the text box, e.X 170 steps the value, and
                    ' e.X exactly 160, or 180 and beyond, does neither. e.X and e.Y are compared
                    ' with the box's own Left and Top, so they must be in the same coordinate
                    ' space as the box position.
                    With myNUD

                        '------------------------------------------LESS HALF-NUD---
                        If e.X < .Left + .Width * .sngNUDfactor Then
                            '----------------------------------------TEXT CONTROL---
                            Text1.Left = .Left
                            ' Text1 is placed exactly over the box, with the same Left, Top, Width
                            ' and Height, and is seeded with intValue so the edit seems to happen
                            ' inside the box; no property of objSpur changes in this zone.
                            Text1.Top = .Top
                            Text1.Text = .intValue.ToString
                            Text1.Width = .Width
                            Text1.Height = .Height
                            ' Text1 is made visible and enabled before Focus is called, since a
                            ' hidden or disabled control cannot take the focus.
                            Text1.Visible = True
                            Text1.Enabled = True
                            Text1.Focus()
                            ' ReadOnly is copied from the box after Focus, so a read-only box
                            ' still gets a focused overlay that refuses typing.
                            Text1.ReadOnly = myNUD.IsReadOnly
                            Text1.BorderStyle = BorderStyle.None
                            ' Removing the border and keeping a single line keep the overlay the
                            ' same look and height as the box it covers.
                            Text1.Multiline = False
                            '-------------------------------------------------------TEXTBOX---
                        ElseIf e.X > .Left + .Width * .sngNUDfactor And e.X < .Left + .Width Then
                            '--------------------------------MORE HALF-NUD---RIGHT---
                            Dim objUndoRedoItem As New UndoRedoItem
                            ' The undo item records the property name, the value before the step
                            ' as text through CStr, and every component bound to the box, so an
                            ' undo has the old value and every object it belongs to.
                            With objUndoRedoItem
                                .strPropertyName = myNUD.PropertyName
                                .strPropertyValue = CStr(propinfo.GetValue(objSpur))
                                For Each objComponent In myNUD.Components
                                    ' The components are added to the item's own Components, not
                                    ' copied; both lists hold the same objects.
                                    .Components.Add(objComponent)
                                Next
                            End With
                            ' The item goes onto colUndoSpur before the new value is computed, so
                            ' it always holds the value as it was before this click.
                            Call DefaultGTX.colUndoSpur.Add(objUndoRedoItem)
                            '-------------------------------------------UP
                            If e.Y < .Top + .Height / 2 Then
                                '--------------------------------PROPERTY VALUE------
                                Dim myShort As Short = CShort(propinfo.GetValue(objSpur))
                                ' The up zone is the half above the vertical middle: with Top 40
                                ' and Height 20 the middle is 50, so e.Y 45 steps up and e.Y 50 or
                                ' 55 steps down. The current value is read back from the property,
                                ' not from the box, and Increment is converted to Short, so a
                                ' value of 20 with Increment 1 becomes 21.
                                myShort += CShort(.Increment)
                                '----------------------------------------SET VALUE-----
                                propinfo.SetValue(objSpur, myShort)
                                ' intValue mirrors the number just written, so the box and the
                                ' property agree on the stepped value.
                                myNUD.intValue = myShort
                                '----------------------------------------------- DOWN ----
                            Else
                                '--------------------------------PROPERTY VALUE------
                                Dim myShort As Short = CShort(propinfo.GetValue(objSpur))
                                ' CShort throws when the stored value lies outside -32768 to
                                ' 32767, and under VB's default overflow checking the Short
                                ' subtraction throws below -32768; on such an error the undo item
                                ' is already queued. A value of 20 with Increment 1 goes down to
                                ' 19.
                                myShort -= CShort(.Increment)
                                '----------------------------------------SET VALUE-----
                                propinfo.SetValue(objSpur, myShort)
                                ' No intLowLimit or intHighLimit check is made in this branch, so
                                ' any result Short arithmetic allows is written; after either
                                ' direction the property is written once more from myNUD.intValue.
                                myNUD.intValue = myShort
                            End If
                            '---------------------------NUD VALUE AND SET VALUE------
                            propinfo.SetValue(objSpur, myNUD.intValue)
                            '------------------------------------------------------------------------------------------
                        End If
                        '-----------------------------------------END OF: IF PROPERTY NAME FOUND---
                    End With

                End If
            Next
            '---------------------------------------------------------------------
            Call DefaultGTX.UpdateTABs()
            ' The tabs are refreshed and ResetValuesAll runs after the loop in both zones, and
            ' also when no property matched.
            Call ResetValuesAll()
            ' Returning here skips PIX.Refresh at the end of the method; the Bevel, Sprocket and
            ' GearBelt branches return the same way, while the branches from BeltPulley on fall
            ' through to it.
            Exit Sub

        ElseIf TypeOf (myNUD.Components(1)) Is Bevel Then
            '--------------------------------------------GET THE OBJECT---
            Dim objBevel As Bevel
            ' The Bevel branch repeats the Spur flow with objBevel as the reflection target; only
            ' the type scanned and the undo list differ.
            objBevel = DirectCast(myNUD.Components(1), Bevel)
            '------------------------------------------GET ALL PROPERTIES--
            Dim pi() As Reflection.PropertyInfo
            Dim intx As Integer
            ' The property list comes from the Bevel type itself, so PropertyName must name a
            ' public Bevel property for anything to change.
            pi = GetType(Bevel).GetProperties
            For intx = 0 To pi.Length - 1
                Dim propinfo As Reflection.PropertyInfo = pi(intx)
                '------------------------------ IF PROPERTY NAME FOUND ---
                If propinfo.Name = myNUD.PropertyName Then

                    ' The same split at Width * sngNUDfactor decides between the text overlay and
                    ' the step zone.
                    With myNUD

                        '------------------------------------------LESS HALF-NUD---
                        If e.X < .Left + .Width * .sngNUDfactor Then
                            '----------------------------------------TEXT CONTROL---
                            Text1.Left = .Left
                            Text1.Top = .Top
                            ' The overlay shows the whole-number value; in this branch there is no
                            ' decimal display of sngValue.
                            Text1.Text = .intValue.ToString
                            Text1.Width = .Width
                            Text1.Height = .Height
                            Text1.Visible = True
                            Text1.Enabled = True
                            Text1.Focus()
                            Text1.ReadOnly = myNUD.IsReadOnly
                            Text1.BorderStyle = BorderStyle.None
                            Text1.Multiline = False
                            '-------------------------------------------------------TEXTBOX---
                        ElseIf e.X > .Left + .Width * .sngNUDfactor And e.X < .Left + .Width Then
                            '--------------------------------MORE HALF-NUD---RIGHT---
                            Dim objUndoRedoItem As New UndoRedoItem
                            With objUndoRedoItem
                                .strPropertyName = myNUD.PropertyName
                                ' The old value is captured as text before the step, so undo can
                                ' restore it even after several later steps have been queued.
                                .strPropertyValue = CStr(propinfo.GetValue(objBevel))
                                For Each objComponent In myNUD.Components
                                    .Components.Add(objComponent)
                                Next
                            End With
                            ' Bevel items go to colUndoBevel, which keeps undo history for each
                            ' component type on its own list.
                            Call DefaultGTX.colUndoBevel.Add(objUndoRedoItem)
                            '-------------------------------------------UP
                            If e.Y < .Top + .Height / 2 Then
                                '--------------------------------PROPERTY VALUE------
                                Dim myShort As Short = CShort(propinfo.GetValue(objBevel))
                                ' The read, convert and add order matches the Spur branch: a value
                                ' of 12 with Increment 2 becomes 14 on both the property and the
                                ' box.
                                myShort += CShort(.Increment)
                                '----------------------------------------SET VALUE-----
                                propinfo.SetValue(objBevel, myShort)
                                myNUD.intValue = myShort
                                '----------------------------------------------- DOWN ----
                            Else
                                '--------------------------------PROPERTY VALUE------
                                Dim myShort As Short = CShort(propinfo.GetValue(objBevel))
                                ' Stepping down from 1 by Increment 2 gives -1, which is written
                                ' as is, because no limit is checked here.
                                myShort -= CShort(.Increment)
                                '----------------------------------------SET VALUE-----
                                propinfo.SetValue(objBevel, myShort)
                                myNUD.intValue = myShort
                            End If
                            '---------------------------NUD VALUE AND SET VALUE------
                            propinfo.SetValue(objBevel, myNUD.intValue)
                            '------------------------------------------------------------------------------------------
                        End If
                        '-----------------------------------------END OF: IF PROPERTY NAME FOUND---
                    End With

                End If
            Next
            '---------------------------------------------------------------------
            Call DefaultGTX.UpdateTABs()
            ' The tab refresh and the reset run whether the click opened Text1 or stepped the
            ' value.
            Call ResetValuesAll()
            ' Like Spur, this branch returns before PIX.Refresh.
            Exit Sub
        ElseIf TypeOf (myNUD.Components(1)) Is Sprocket Then

            '--------------------------------------------GET THE OBJECT---
            Dim objSprocket As Sprocket
            ' The Sprocket branch mirrors the Spur flow; only the target type and the
            ' colUndoSprockets list differ.
            objSprocket = DirectCast(myNUD.Components(1), Sprocket)
            '------------------------------------------GET ALL PROPERTIES--
            Dim pi() As Reflection.PropertyInfo
            Dim intx As Integer
            ' The Sprocket type's properties are searched for PropertyName exactly as in the
            ' earlier branches.
            pi = GetType(Sprocket).GetProperties
            For intx = 0 To pi.Length - 1
                Dim propinfo As Reflection.PropertyInfo = pi(intx)
                '------------------------------ IF PROPERTY NAME FOUND ---
                If propinfo.Name = myNUD.PropertyName Then

                    ' The zone test uses the same split: a click left of Left + Width *
                    ' sngNUDfactor edits, and one between the split and the right edge steps.
                    With myNUD

                        '------------------------------------------LESS HALF-NUD---
                        If e.X < .Left + .Width * .sngNUDfactor Then
                            '----------------------------------------TEXT CONTROL---
                            Text1.Left = .Left
                            Text1.Top = .Top
                            ' The overlay text is intValue converted with ToString, so it shows
                            ' the number the box currently holds rather than rereading the
                            ' property.
                            Text1.Text = .intValue.ToString
                            Text1.Width = .Width
                            Text1.Height = .Height
                            Text1.Visible = True
                            Text1.Enabled = True
                            Text1.Focus()
                            Text1.ReadOnly = myNUD.IsReadOnly
                            Text1.BorderStyle = BorderStyle.None
                            Text1.Multiline = False
                            '-------------------------------------------------------TEXTBOX---
                        ElseIf e.X > .Left + .Width * .sngNUDfactor And e.X < .Left + .Width Then
                            '--------------------------------MORE HALF-NUD---RIGHT---
                            Dim objUndoRedoItem As New UndoRedoItem
                            With objUndoRedoItem
                                .strPropertyName = myNUD.PropertyName
                                ' The old value is taken from objSprocket through reflection, not
                                ' from the box, so the undo item matches what the component
                                ' actually held.
                                .strPropertyValue = CStr(propinfo.GetValue(objSprocket))
                                For Each objComponent In myNUD.Components
                                    .Components.Add(objComponent)
                                Next
                            End With
                            ' Sprocket undo items are kept on colUndoSprockets.
                            Call DefaultGTX.colUndoSprockets.Add(objUndoRedoItem)
                            '-------------------------------------------UP
                            If e.Y < .Top + .Height / 2 Then
                                '--------------------------------PROPERTY VALUE------
                                Dim myShort As Short = CShort(propinfo.GetValue(objSprocket))
                                ' With Increment 5, a value of 30 becomes 35; the result goes to
                                ' the property first and then to intValue.
                                myShort += CShort(.Increment)
                                '----------------------------------------SET VALUE-----
                                propinfo.SetValue(objSprocket, myShort)
                                myNUD.intValue = myShort
                                '----------------------------------------------- DOWN ----
                            Else
                                '--------------------------------PROPERTY VALUE------
                                Dim myShort As Short = CShort(propinfo.GetValue(objSprocket))
                                ' Stepping down from 3 by 5 gives -2, written without a lower
                                ' bound.
                                myShort -= CShort(.Increment)
                                '----------------------------------------SET VALUE-----
                                propinfo.SetValue(objSprocket, myShort)
                                myNUD.intValue = myShort
                            End If
                            '---------------------------NUD VALUE AND SET VALUE------
                            propinfo.SetValue(objSprocket, myNUD.intValue)
                            '------------------------------------------------------------------------------------------
                        End If
                        '-----------------------------------------END OF: IF PROPERTY NAME FOUND---
                    End With

                End If
            Next
            '---------------------------------------------------------------------
            Call DefaultGTX.UpdateTABs()
            ' Refresh of tabs and values follows every release that reached this branch.
            Call ResetValuesAll()
            ' This branch also returns before PIX.Refresh.
            Exit Sub

        ElseIf TypeOf (myNUD.Components(1)) Is GearBelt Then

            '--------------------------------------------GET THE OBJECT---
            Dim objGearBelt As GearBelt
            ' The GearBelt branch repeats the Spur flow against objGearBelt.
            objGearBelt = DirectCast(myNUD.Components(1), GearBelt)
            '------------------------------------------GET ALL PROPERTIES--
            Dim pi() As Reflection.PropertyInfo
            Dim intx As Integer
            ' The reflection lookup on GearBelt means the box's PropertyName, not a fixed member,
            ' picks the value that is edited or stepped.
            pi = GetType(GearBelt).GetProperties
            For intx = 0 To pi.Length - 1
                Dim propinfo As Reflection.PropertyInfo = pi(intx)
                '------------------------------ IF PROPERTY NAME FOUND ---
                If propinfo.Name = myNUD.PropertyName Then

                    With myNUD

                        '------------------------------------------LESS HALF-NUD---
                        If e.X < .Left + .Width * .sngNUDfactor Then
                            '----------------------------------------TEXT CONTROL---
                            Text1.Left = .Left
                            Text1.Top = .Top
                            ' As in the other branches, Text1 starts with intValue, so whatever
                            ' the box last held is the starting text.
                            Text1.Text = .intValue.ToString
                            Text1.Width = .Width
                            Text1.Height = .Height
                            Text1.Visible = True
                            Text1.Enabled = True
                            Text1.Focus()
                            Text1.ReadOnly = myNUD.IsReadOnly
                            Text1.BorderStyle = BorderStyle.None
                            Text1.Multiline = False
                            '-------------------------------------------------------TEXTBOX---
                        ElseIf e.X > .Left + .Width * .sngNUDfactor And e.X < .Left + .Width Then
                            '--------------------------------MORE HALF-NUD---RIGHT---
                            Dim objUndoRedoItem As New UndoRedoItem
                            With objUndoRedoItem
                                .strPropertyName = myNUD.PropertyName
                                ' The old value is stored as a string; a Nothing property value
                                ' gives Nothing through CStr.
                                .strPropertyValue = CStr(propinfo.GetValue(objGearBelt))
                                For Each objComponent In myNUD.Components
                                    .Components.Add(objComponent)
                                Next
                            End With
                            ' GearBelt undo items go to colUndoGearBelt.
                            Call DefaultGTX.colUndoGearBelt.Add(objUndoRedoItem)
                            '-------------------------------------------UP
                            If e.Y < .Top + .Height / 2 Then
                                '--------------------------------PROPERTY VALUE------
                                Dim myShort As Short = CShort(propinfo.GetValue(objGearBelt))
                                ' CShort on a Nothing property value gives 0, so a step up from an
                                ' unset value with Increment 1 writes 1.
                                myShort += CShort(.Increment)
                                '----------------------------------------SET VALUE-----
                                propinfo.SetValue(objGearBelt, myShort)
                                myNUD.intValue = myShort
                                '----------------------------------------------- DOWN ----
                            Else
                                '--------------------------------PROPERTY VALUE------
                                Dim myShort As Short = CShort(propinfo.GetValue(objGearBelt))
                                ' The down step uses the same order: subtract, write the property,
                                ' then mirror the value into the box.
                                myShort -= CShort(.Increment)
                                '----------------------------------------SET VALUE-----
                                propinfo.SetValue(objGearBelt, myShort)
                                myNUD.intValue = myShort
                            End If
                            '---------------------------NUD VALUE AND SET VALUE------
                            propinfo.SetValue(objGearBelt, myNUD.intValue)
                            '------------------------------------------------------------------------------------------
                        End If
                        '-----------------------------------------END OF: IF PROPERTY NAME FOUND---
                    End With

                End If
            Next
            '---------------------------------------------------------------------
            Call DefaultGTX.UpdateTABs()
            ' The tab update and the reset run after the loop whatever zone was hit.
            Call ResetValuesAll()
            ' GearBelt is the last branch that returns before PIX.Refresh.
            Exit Sub

        ElseIf TypeOf (myNUD.Components(1)) Is BeltPulley Then

            '--------------------------------------------GET THE OBJECT---
            Dim objBeltPulley As BeltPulley
            ' The BeltPulley branch follows the Spur flow against objBeltPulley, with
            ' colUndoBeltPulleys for undo.
            objBeltPulley = DirectCast(myNUD.Components(1), BeltPulley)
            '------------------------------------------GET ALL PROPERTIES--
            Dim pi() As Reflection.PropertyInfo
            Dim intx As Integer
            pi = GetType(BeltPulley).GetProperties
            For intx = 0 To pi.Length - 1
                Dim propinfo As Reflection.PropertyInfo = pi(intx)
                '------------------------------ IF PROPERTY NAME FOUND ---
                If propinfo.Name = myNUD.PropertyName Then

                    With myNUD

                        '------------------------------------------LESS HALF-NUD---
                        If e.X < .Left + .Width * .sngNUDfactor Then
                            '----------------------------------------TEXT CONTROL---
                            Text1.Left = .Left
                            Text1.Top = .Top
                            ' The overlay again shows intValue as a whole number.
                            Text1.Text = .intValue.ToString
                            Text1.Width = .Width
                            Text1.Height = .Height
                            Text1.Visible = True
                            Text1.Enabled = True
                            Text1.Focus()
                            Text1.ReadOnly = myNUD.IsReadOnly
                            Text1.BorderStyle = BorderStyle.None
                            Text1.Multiline = False
                            '-------------------------------------------------------TEXTBOX---
                        ElseIf e.X > .Left + .Width * .sngNUDfactor And e.X < .Left + .Width Then
                            '--------------------------------MORE HALF-NUD---RIGHT---
                            Dim objUndoRedoItem As New UndoRedoItem
                            With objUndoRedoItem
                                .strPropertyName = myNUD.PropertyName
                                ' The value before the step is captured for undo before any
                                ' arithmetic runs.
                                .strPropertyValue = CStr(propinfo.GetValue(objBeltPulley))
                                For Each objComponent In myNUD.Components
                                    .Components.Add(objComponent)
                                Next
                            End With
                            ' Pulley items are queued on colUndoBeltPulleys.
                            Call DefaultGTX.colUndoBeltPulleys.Add(objUndoRedoItem)
                            '-------------------------------------------UP
                            If e.Y < .Top + .Height / 2 Then
                                '--------------------------------PROPERTY VALUE------
                                Dim myShort As Short = CShort(propinfo.GetValue(objBeltPulley))
                                ' A value of 8 with Increment 1 becomes 9 on both the pulley
                                ' property and the box.
                                myShort += CShort(.Increment)
                                '----------------------------------------SET VALUE-----
                                propinfo.SetValue(objBeltPulley, myShort)
                                myNUD.intValue = myShort
                                '----------------------------------------------- DOWN ----
                            Else
                                '--------------------------------PROPERTY VALUE------
                                Dim myShort As Short = CShort(propinfo.GetValue(objBeltPulley))
                                ' The down step writes the result without checking intLowLimit.
                                myShort -= CShort(.Increment)
                                '----------------------------------------SET VALUE-----
                                propinfo.SetValue(objBeltPulley, myShort)
                                myNUD.intValue = myShort
                            End If
                            '---------------------------NUD VALUE AND SET VALUE------
                            propinfo.SetValue(objBeltPulley, myNUD.intValue)
                            '------------------------------------------------------------------------------------------
                        End If
                        '-----------------------------------------END OF: IF PROPERTY NAME FOUND---
                    End With

                End If
            Next
            '---------------------------------------------------------------------
            Call DefaultGTX.UpdateTABs()
            ' No Exit Sub follows, so control drops past the remaining ElseIf tests to PIX.Refresh
            ' at the end of the method.
            Call ResetValuesAll()

        ElseIf TypeOf (myNUD.Components(1)) Is WormGearSet Then

            '--------------------------------------------GET THE OBJECT---
            Dim objWormGearSet As WormGearSet
            ' The worm gear set branch follows the Spur flow against objWormGearSet and reaches
            ' PIX.Refresh at the end.
            objWormGearSet = DirectCast(myNUD.Components(1), WormGearSet)
            '------------------------------------------GET ALL PROPERTIES--
            Dim pi() As Reflection.PropertyInfo
            Dim intx As Integer
            pi = GetType(WormGearSet).GetProperties
            For intx = 0 To pi.Length - 1
                Dim propinfo As Reflection.PropertyInfo = pi(intx)
                '------------------------------ IF PROPERTY NAME FOUND ---
                If propinfo.Name = myNUD.PropertyName Then

                    With myNUD

                        '------------------------------------------LESS HALF-NUD---
                        If e.X < .Left + .Width * .sngNUDfactor Then
                            '----------------------------------------TEXT CONTROL---
                            Text1.Left = .Left
                            Text1.Top = .Top
                            ' Text1 takes the box's intValue as its starting text.
                            Text1.Text = .intValue.ToString
                            Text1.Width = .Width
                            Text1.Height = .Height
                            Text1.Visible = True
                            Text1.Enabled = True
                            Text1.Focus()
                            Text1.ReadOnly = myNUD.IsReadOnly
                            Text1.BorderStyle = BorderStyle.None
                            Text1.Multiline = False
                            '-------------------------------------------------------TEXTBOX---
                        ElseIf e.X > .Left + .Width * .sngNUDfactor And e.X < .Left + .Width Then
                            '--------------------------------MORE HALF-NUD---RIGHT---
                            Dim objUndoRedoItem As New UndoRedoItem
                            With objUndoRedoItem
                                .strPropertyName = myNUD.PropertyName
                                ' The undo item records the worm gear set value before the step,
                                ' read through reflection.
                                .strPropertyValue = CStr(propinfo.GetValue(objWormGearSet))
                                For Each objComponent In myNUD.Components
                                    .Components.Add(objComponent)
                                Next
                            End With
                            ' Worm gear set undo items go to colUndoWGS.
                            Call DefaultGTX.colUndoWGS.Add(objUndoRedoItem)
                            '-------------------------------------------UP
                            If e.Y < .Top + .Height / 2 Then
                                '--------------------------------PROPERTY VALUE------
                                Dim myShort As Short = CShort(propinfo.GetValue(objWormGearSet))
                                ' A value of 40 with Increment 1 becomes 41, with no intHighLimit
                                ' check.
                                myShort += CShort(.Increment)
                                '----------------------------------------SET VALUE-----
                                propinfo.SetValue(objWormGearSet, myShort)
                                myNUD.intValue = myShort
                                '----------------------------------------------- DOWN ----
                            Else
                                '--------------------------------PROPERTY VALUE------
                                Dim myShort As Short = CShort(propinfo.GetValue(objWormGearSet))
                                ' Down subtracts the Short increment and writes the result
                                ' straight away.
                                myShort -= CShort(.Increment)
                                '----------------------------------------SET VALUE-----
                                propinfo.SetValue(objWormGearSet, myShort)
                                myNUD.intValue = myShort
                            End If
                            '---------------------------NUD VALUE AND SET VALUE------
                            propinfo.SetValue(objWormGearSet, myNUD.intValue)
                            '------------------------------------------------------------------------------------------
                        End If
                        '-----------------------------------------END OF: IF PROPERTY NAME FOUND---
                    End With

                End If
            Next
            '---------------------------------------------------------------------
            Call DefaultGTX.UpdateTABs()
            ' Unlike the first four branches, this one continues to PIX.Refresh after the reset.
            Call ResetValuesAll()

        ElseIf TypeOf (myNUD.Components(1)) Is SplineExternal Then

            '--------------------------------------------GET THE OBJECT---
            Dim objSplineEXT As SplineExternal
            ' In the external spline branch, Components(1) is the SplineExternal that is stepped,
            ' and any later components that are SplineInternal receive the same value afterwards.
            objSplineEXT = DirectCast(myNUD.Components(1), SplineExternal)

            '------------------------------------------GET ALL PROPERTIES--
            Dim pi() As Reflection.PropertyInfo
            Dim intx As Integer
            pi = GetType(SplineExternal).GetProperties
            For intx = 0 To pi.Length - 1
                Dim propinfo As Reflection.PropertyInfo = pi(intx)
                '------------------------------ IF PROPERTY NAME FOUND ---
                If propinfo.Name = myNUD.PropertyName Then

                    With myNUD

                        '------------------------------------------LESS HALF-NUD---
                        If e.X < .Left + .Width * .sngNUDfactor Then
                            '----------------------------------------TEXT CONTROL---
                            Text1.Left = .Left
                            Text1.Top = .Top
                            ' The overlay shows intValue; in the text zone the spline property
                            ' itself is left unchanged here.
                            Text1.Text = .intValue.ToString
                            Text1.Width = .Width
                            Text1.Height = .Height
                            Text1.Visible = True
                            Text1.Enabled = True
                            Text1.Focus()
                            Text1.ReadOnly = myNUD.IsReadOnly
                            Text1.BorderStyle = BorderStyle.None
                            Text1.Multiline = False
                            '-------------------------------------------------------TEXTBOX---
                        ElseIf e.X > .Left + .Width * .sngNUDfactor And e.X < .Left + .Width Then
                            '--------------------------------MORE HALF-NUD---RIGHT---
                            Dim objUndoRedoItem As New UndoRedoItem
                            ' intValue here is a Short local that holds the stepped number;
                            ' myNUD.intValue, the box's field, receives a copy of it.
                            Dim intValue As Short
                            With objUndoRedoItem
                                .strPropertyName = myNUD.PropertyName
                                ' The old value is read from objSplineEXT for undo before the
                                ' step.
                                .strPropertyValue = CStr(propinfo.GetValue(objSplineEXT))
                                For Each objComponent In myNUD.Components
                                    .Components.Add(objComponent)
                                Next
                            End With
                            ' Spline undo items go to colUndoSplines.
                            Call DefaultGTX.colUndoSplines.Add(objUndoRedoItem)

                            ' The value is read once before the direction test and then adjusted
                            ' in place, so both directions start from the same stored number.
                            intValue = CShort(propinfo.GetValue(objSplineEXT))
                            '-------------------------------------------UP
                            If e.Y < .Top + .Height / 2 Then
                                '--------------------------------PROPERTY VALUE------
                                intValue += CShort(.Increment)
                                '----------------------------------------SET VALUE-----
                                propinfo.SetValue(objSplineEXT, intValue)
                                ' A tooth count of 24 with Increment 1 becomes 25 on the external
                                ' spline and on the box.
                                myNUD.intValue = intValue
                                '----------------------------------------------- DOWN ----
                            Else
                                '--------------------------------PROPERTY VALUE------
                                intValue -= CShort(.Increment)
                                '----------------------------------------SET VALUE-----
                                propinfo.SetValue(objSplineEXT, intValue)
                                '-----------------------------------------------NUD VALUE-----------
                                myNUD.intValue = intValue
                            End If
                            '--------------------------------PROPERTY VALUE------
                            Dim validValue As Short = myNUD.intValue
                            '---------------------------------SPLINE DIN 5480--------------------
                            If objSplineEXT.Standard = SplineInherit.InternationalStandard.DIN_5480 Then
                                ' For DIN 5480 splines the stepped count is checked against the
                                ' module of DefaultGTX.objSplineEXT by Formulas.blnDINTeethCheck;
                                ' validValue starts as the box's new value and is nudged only when
                                ' that check fails.
                                If Not Formulas.blnDINTeethCheck(DefaultGTX.objSplineEXT.dblModule, validValue) Then
                                    ' The nudge is skipped for stepped values of 500 and above.
                                    If intValue < 500 Then
                                        ' A failed count moves one further away from
                                        ' DefaultGTX.objSplineEXT.Number_of_teeth: with
                                        ' Number_of_teeth 20 and a failing 19, validValue becomes
                                        ' 18; with a failing 21 it becomes 22. The nudged value is
                                        ' not checked again, and when the two are equal nothing
                                        ' moves.
                                        If DefaultGTX.objSplineEXT.Number_of_teeth > validValue Then
                                            validValue -= 1S
                                        ElseIf DefaultGTX.objSplineEXT.Number_of_teeth < validValue Then
                                            ' This is the step-up side of the same nudge, taken
                                            ' when the stored teeth count is below the stepped
                                            ' value.
                                            validValue += 1S
                                        End If
                                    End If
                                End If
                                ' This call runs whether the check passed or failed, with the
                                ' module and the possibly nudged count; validValue is not written
                                ' back to objSplineEXT or to the box here.
                                frmGearTrax.SetDIN5480_Ref_Dia_and_Modification(DefaultGTX.objSplineEXT.dblModule, validValue)
                            Else
                                ' For standards other than DIN 5480 the box value is written back
                                ' to the property, as the other branches do.
                                propinfo.SetValue(objSplineEXT, myNUD.intValue)
                            End If
                        End If
                        '-----------------------------------------END OF: IF PROPERTY NAME FOUND---
                    End With
                    '---------------------------------SPLINE INTERNAL--------------------
                    If myNUD.Components.Count > 1 Then
                        ' After the zone handling, entries 2 through Count are scanned, so
                        ' Components(1), the external spline itself, is never rewritten here. This
                        ' runs in the text zone too, where it writes the box's current intValue
                        ' unchanged.
                        Dim count As Short = CShort(myNUD.Components.Count)
                        For i As Short = CShort(2) To count
                            ' Components of other types in this range are left alone.
                            If TypeOf myNUD.Components(i) Is SplineInternal Then
                                Dim piINT() As Reflection.PropertyInfo
                                Dim intz As Integer
                                ' SplineInternal is searched for a property with the same
                                ' PropertyName; if it has none, that component is not written.
                                piINT = GetType(SplineInternal).GetProperties
                                For intz = 0 To piINT.Length - 1
                                    Dim propinfoINT As Reflection.PropertyInfo = piINT(intz)
                                    '------------------------------ IF PROPERTY NAME FOUND ---
                                    If propinfoINT.Name = myNUD.PropertyName Then
                                        ' The cast is guarded by the TypeOf test above, so it
                                        ' succeeds for every component that reaches it.
                                        Dim objSplineINT As SplineInternal = DirectCast(myNUD.Components(CInt(i)), SplineInternal)
                                        ' The internal spline takes myNUD.intValue, not
                                        ' validValue, so on a DIN 5480 step it gets the count
                                        ' before any nudge.
                                        propinfoINT.SetValue(objSplineINT, myNUD.intValue)
                                    End If
                                Next
                            End If
                        Next
                    End If


                End If
            Next
            '---------------------------------------------------------------------
            Call DefaultGTX.UpdateTABs()
            ' Tab refresh and reset run once after the property scan, followed by PIX.Refresh at
            ' the end.
            Call ResetValuesAll()

        ElseIf TypeOf (myNUD.Components(1)) Is CycloidalSet Then

            '--------------------------------------------GET THE OBJECT---
            Dim objCycloidalSet As CycloidalSet
            ' The TypeOf test above ensures this cast succeeds, and objCycloidalSet is the target
            ' of the reflection calls that follow.
            objCycloidalSet = CType(myNUD.Components(1), CycloidalSet)

            '------------------------------------------GET ALL PROPERTIES--
            Dim pi() As Reflection.PropertyInfo
            Dim intx As Integer
            pi = GetType(CycloidalSet).GetProperties
            For intx = 0 To pi.Length - 1
                Dim propinfo As Reflection.PropertyInfo = pi(intx)
                '------------------------------ IF PROPERTY NAME FOUND ---
                If propinfo.Name = myNUD.PropertyName Then

                    ' Here the hit test is an Else with a nested If, so UpdateTABs and
                    ' ResetValuesAll run for any release at or right of the split, including one
                    ' past the right edge, but not for a release in the text zone.
                    With myNUD

                        '------------------------------------------LESS HALF-NUD---
                        If e.X < .Left + .Width * .sngNUDfactor Then
                            '----------------------------------------TEXT CONTROL---
                            Text1.Left = .Left
                            Text1.Top = .Top
                            Text1.Text = .intValue.ToString
                            Text1.Width = .Width
                            Text1.Height = .Height
                            ' In this branch ReadOnly is set before the overlay is shown and
                            ' focused; the resulting state of Text1 is the same.
                            Text1.ReadOnly = myNUD.IsReadOnly
                            Text1.Visible = True
                            Text1.Enabled = True
                            Text1.Focus()
                            Text1.BorderStyle = BorderStyle.None
                            Text1.Multiline = False
                            '-------------------------------------------------------TEXTBOX---
                        Else
                            ' Only a release strictly between the split and the right edge changes
                            ' the value; a release at the split or beyond the edge only triggers
                            ' the refresh calls below.
                            If e.X > .Left + .Width * .sngNUDfactor And e.X < .Left + .Width Then
                                '--------------------------------MORE HALF-NUD---RIGHT---
                                Dim objUndoRedoItem As New UndoRedoItem
                                Dim intValue As Short
                                With objUndoRedoItem
                                    .strPropertyName = myNUD.PropertyName
                                    ' The old value is captured as text for undo before it is read
                                    ' again for the step.
                                    .strPropertyValue = CStr(propinfo.GetValue(objCycloidalSet))
                                    For Each objComponent In myNUD.Components
                                        .Components.Add(objComponent)
                                    Next
                                End With
                                ' Cycloidal undo items go to colUndoCycloidal.
                                Call DefaultGTX.colUndoCycloidal.Add(objUndoRedoItem)
                                ' The current value is read once, before the direction is chosen.
                                intValue = CShort(propinfo.GetValue(objCycloidalSet))
                                '-------------------------------------------UP
                                If e.Y < .Top + .Height / 2 Then
                                    '--------------------------------PROPERTY VALUE------
                                    intValue += CShort(.Increment)
                                    '----------------------------------------SET VALUE-----
                                    propinfo.SetValue(objCycloidalSet, intValue)
                                    ' A value of 10 with Increment 1 becomes 11, without a limit
                                    ' check.
                                    myNUD.intValue = intValue
                                    '----------------------------------------------- DOWN ----
                                Else
                                    '--------------------------------PROPERTY VALUE------
                                    intValue -= CShort(.Increment)
                                    '----------------------------------------SET VALUE-----
                                    propinfo.SetValue(objCycloidalSet, intValue)
                                    ' The down step writes the property before mirroring the value
                                    ' into the box.
                                    myNUD.intValue = intValue
                                End If
                            End If
                            '------------------------------
                            Call DefaultGTX.UpdateTABs()
                            ' These calls sit inside the Else, so in this branch they follow a
                            ' step-zone release only.
                            Call ResetValuesAll()
                        End If
                        '-----------------------------------------END OF: IF PROPERTY NAME FOUND---
                    End With
                    ' Exit For stops the scan at the first matching property, so the refresh calls
                    ' above run at most once per release.
                    Exit For
                End If
            Next
            '------------------------------------------------------------------------------------------

        ElseIf TypeOf (myNUD.Components(1)) Is Elliptical Then

            '--------------------------------------------GET THE OBJECT---
            Dim objElliptical As Elliptical
            ' The Elliptical branch keeps the common flow but adds bounds: a step is taken only if
            ' the result stays within intLowLimit and intHighLimit.
            objElliptical = CType(myNUD.Components(1), Elliptical)

            '------------------------------------------GET ALL PROPERTIES--
            Dim pi() As Reflection.PropertyInfo
            Dim intx As Integer
            pi = GetType(Elliptical).GetProperties
            For intx = 0 To pi.Length - 1
                Dim propinfo As Reflection.PropertyInfo = pi(intx)
                '------------------------------ IF PROPERTY NAME FOUND ---
                If propinfo.Name = myNUD.PropertyName Then

                    With myNUD

                        '------------------------------------------LESS HALF-NUD---
                        If e.X < .Left + .Width * .sngNUDfactor Then
                            '----------------------------------------TEXT CONTROL---
                            Text1.Left = .Left
                            Text1.Top = .Top
                            ' The overlay starts from intValue as in the other branches.
                            Text1.Text = .intValue.ToString
                            Text1.Width = .Width
                            Text1.Height = .Height
                            Text1.Visible = True
                            Text1.Enabled = True
                            Text1.Focus()
                            Text1.ReadOnly = myNUD.IsReadOnly
                            Text1.BorderStyle = BorderStyle.None
                            Text1.Multiline = False
                            '-------------------------------------------------------TEXTBOX---
                        ElseIf e.X > .Left + .Width * .sngNUDfactor And e.X < .Left + .Width Then
                            '--------------------------------MORE HALF-NUD---RIGHT---
                            Dim objUndoRedoItem As New UndoRedoItem
                            Dim intValue As Short
                            With objUndoRedoItem
                                .strPropertyName = myNUD.PropertyName
                                ' The old value is read for undo before the limit checks, so an
                                ' item is queued even when the step is then refused.
                                .strPropertyValue = CStr(propinfo.GetValue(objElliptical))
                                For Each objComponent In myNUD.Components
                                    .Components.Add(objComponent)
                                Next
                            End With
                            ' Elliptical undo items go to colUndoElliptical.
                            Call DefaultGTX.colUndoElliptical.Add(objUndoRedoItem)
                            ' The current value is read once from the property and checked against
                            ' the box limits before any write.
                            intValue = CShort(propinfo.GetValue(objElliptical))
                            '-------------------------------------------UP
                            If e.Y < .Top + .Height / 2 Then
                                '--------------------------------PROPERTY VALUE------
                                If .intHighLimit >= CShort(intValue + .Increment) Then
                                    ' Upward steps are taken only if intHighLimit is at least the
                                    ' result: with a value of 10, Increment 2 and intHighLimit 11,
                                    ' the 12 is refused and nothing changes; with intHighLimit 12
                                    ' the value becomes 12.
                                    intValue += CShort(.Increment)
                                    '----------------------------------------SET VALUE-----
                                    propinfo.SetValue(objElliptical, intValue)
                                    ' The box mirrors the value only when the step was allowed.
                                    myNUD.intValue = intValue
                                End If
                                '----------------------------------------------- DOWN ----
                            Else
                                '--------------------------------PROPERTY VALUE------
                                If .intLowLimit <= CShort(intValue - .Increment) Then
                                    ' Downward steps need intLowLimit at or below the result: from
                                    ' 3 with Increment 2 and intLowLimit 1 the value becomes 1,
                                    ' while from 2 the 0 is refused.
                                    intValue -= CShort(.Increment)
                                    '----------------------------------------SET VALUE-----
                                    propinfo.SetValue(objElliptical, intValue)
                                    ' The property and the box change together, or not at all.
                                    myNUD.intValue = intValue
                                End If
                            End If
                        End If
                        '-----------------------------------------END OF: IF PROPERTY NAME FOUND---
                    End With
                End If
            Next
            '------------------------------
            Call DefaultGTX.UpdateTABs()
            ' Tab refresh and reset run even when a limit refused the step.
            Call ResetValuesAll()

        ElseIf TypeOf (myNUD.Components(1)) Is PlanetarySetup Then
            ' This branch makes no local cast: reads and writes go to objPlanetarySetup, while
            ' Components(1) only selects the branch.
            Dim pi() As Reflection.PropertyInfo
            Dim intx As Integer
            ' The property is looked up on the PlanetarySetup type by PropertyName, like the other
            ' branches.
            pi = GetType(PlanetarySetup).GetProperties
            For intx = 0 To pi.Length - 1
                Dim propinfo As Reflection.PropertyInfo = pi(intx)
                '------------------------------ IF PROPERTY NAME FOUND ---
                If propinfo.Name = myNUD.PropertyName Then
                    ' The split is tested with a plain Else, so every release at or right of the
                    ' split steps the value, with no right-edge bound.
                    With myNUD
                        '------------------------------------------LESS HALF-NUD---
                        If e.X < .Left + .Width * .sngNUDfactor Then
                            '----------------------------------------TEXT CONTROL---
                            Text1.Left = .Left
                            Text1.Top = .Top
                            ' When blnUseSingleValue is set the overlay shows sngValue with one
                            ' decimal, so 12.34 shows as 12.3; otherwise it shows intValue.
                            If CBool(myNUD.blnUseSingleValue) Then
                                Text1.Text = Format(.sngValue, "#0.0")
                            Else
                                Text1.Text = .intValue.ToString
                            End If
                            Text1.Width = .Width
                            Text1.Height = .Height
                            Text1.Visible = True
                            Text1.Enabled = True
                            Text1.Focus()
                            ' ReadOnly follows IsReadOnly after focusing, as in the other overlay
                            ' code.
                            Text1.ReadOnly = myNUD.IsReadOnly
                            Text1.BorderStyle = BorderStyle.None
                            Text1.Multiline = False
                            '-------------------------------------------------------TEXTBOX---
                        Else
                            '--------------------------------MORE HALF-NUD---RIGHT---
                            Dim sngPropInfo As Single = CSng(propinfo.GetValue(objPlanetarySetup))
                            '-------------------------------------------UP
                            If e.Y < .Top + .Height / 2 Then
                                '--------------------------------PROPERTY VALUE------
                                If .intHighLimit >= sngPropInfo + .Increment Then
                                    ' Values are Single here, so a fractional increment keeps its
                                    ' fraction: 2.5 plus 0.5 gives 3.0, taken only if intHighLimit
                                    ' is at least 3.0.
                                    sngPropInfo += .Increment
                                    '----------------------------------------SET VALUE-----
                                    propinfo.SetValue(objPlanetarySetup, sngPropInfo)
                                    ' sngValue receives the new value passed through CShort, which
                                    ' rounds to a whole number with halves going to the even side,
                                    ' so 3.6 is stored as 4 and 2.5 as 2.
                                    myNUD.sngValue = CShort(sngPropInfo)
                                End If
                                '----------------------------------------------- DOWN ----
                            Else
                                '--------------------------------PROPERTY VALUE------
                                If .intLowLimit <= sngPropInfo - .Increment Then
                                    ' A downward step is taken only while the result stays at or
                                    ' above intLowLimit: from 1.0 with Increment 0.5 and
                                    ' intLowLimit 1, nothing changes.
                                    sngPropInfo -= .Increment
                                    '----------------------------------------SET VALUE-----
                                    propinfo.SetValue(objPlanetarySetup, sngPropInfo)
                                    ' After a downward step the box's intValue gets the rounded
                                    ' whole number.
                                    myNUD.intValue = CShort(sngPropInfo)
                                End If
                            End If
                            '-------------------------------------------------ADDER Planet_ValueChanged
                            Dim strAdderPropertyName As String = myNUD.PropertyName
                            ' The follow-up call on objPlanetarySetup is chosen by PropertyName
                            ' and runs even when a limit refused the step; nudNumberofPlanets and
                            ' any other name make no call.
                            Select Case strAdderPropertyName
                                Case "sngSun"
                                    objPlanetarySetup.Sun_ValueChanged()
                                Case "sngPlanet1"
                                    objPlanetarySetup.Planet1_ValueChanged()
                                Case "sngPlanet2"
                                    objPlanetarySetup.Planet2_ValueChanged()
                                Case "sngRing"
                                    objPlanetarySetup.Ring_ValueChanged()
                                Case "sngRingPlus"
                                    objPlanetarySetup.RingPlus_ValueChanged()
                                Case "nudNumberofPlanets"
                            End Select
                        End If
                        '-----------------------------------------END OF: IF PROPERTY NAME FOUND---
                    End With
                End If
            Next
            '---------------------------------------------------------------------
            Call DefaultGTX.UpdateTABs()
            ' The planetary branch ends with the same tab refresh and reset before falling through
            ' to PIX.Refresh.
            Call ResetValuesAll()
        End If

        ' This is reached by the BeltPulley, worm gear set, spline, cycloidal, elliptical and
        ' planetary branches, and when Components(1) matches none of the listed types; it repaints
        ' PIX so the boxes show their current values.
        PIX.Refresh()


    End Sub

#End Region

End Class
