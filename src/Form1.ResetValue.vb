' Copies values from model objects back into the form's custom controls. ResetValue walks a
' collection of controls. For each one it takes the first object in the control's Components, uses
' reflection to find the public property whose name equals the control's PropertyName, and writes
' that value into Text, Checked or strValue. Chart controls work differently: they read a hub
' spline and a shaft spline, compute tolerance bars with an adaptive scale, and relabel the fit
' labels on the form. Controls whose component type matches no branch, or whose PropertyName names
' no property, keep their current values.
Imports System.Security.AccessControl
Imports System.Management
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic.Logging
Imports System.Drawing.Printing
Imports System.Reflection
Imports System.Runtime.Serialization.Formatters.Soap

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The collection may hold objects of any type; items that match neither If chain pass through
    ''' untouched. The method only reads model state and writes to controls and form labels, so the
    ''' components must already hold the values to be shown when it is called.
    ''' </summary>
    Public Sub ResetValue(ByVal myCOL As Collection)
        ' Typed as Object so the loop accepts any item; each branch casts it with CType once its
        ' type is known.
        Dim tmpObj As Object
        Dim objClass As System.Type

        ' Items are visited in the collection's order, and the same loop body handles every
        ' control kind.
        For Each tmpObj In myCOL
            ' The first chain compares this runtime type with Is, so only exact TextBoxKC and
            ' RadioButtonKC instances match, not derived classes. The second chain below uses
            ' TypeOf, which also matches derived types. Every item goes through both chains in
            ' turn.
            objClass = tmpObj.GetType
            If objClass Is GetType(GearTrax.TextBoxKC) Then
                Dim tmpTxt As TextBoxKC

                tmpTxt = CType(tmpObj, TextBoxKC)
                ' Index 1 is the first component in the 1-based numbering used throughout. The
                ' combo and numeric branches guard it with Count > 0, but this one does not, so a
                ' text box reaching here needs at least one component. The ElseIf tests run in
                ' order, and the first type test that succeeds wins.
                If TypeOf tmpTxt.Components(1) Is Spur Then
                    Dim tmpSpur As Spur
                    Dim tmpType As System.Reflection.PropertyInfo

                    tmpSpur = CType(tmpTxt.Components(1), Spur)
                    ' Each public property name is compared with PropertyName. If none matches,
                    ' the loop ends and the text box keeps its old text.
                    For Each tmpType In GetType(Spur).GetProperties
                        If tmpType.Name = tmpTxt.PropertyName Then
                            If tmpType.Name = "Roll_Angle_at_Operating_Diameter" Then
                                ' This property is read by a direct call with True as its argument
                                ' rather than through GetValue, which passes no arguments. Exit
                                ' For then skips the generic read below.
                                tmpTxt.Text = tmpSpur.Roll_Angle_at_Operating_Diameter(True)

                                Exit For
                            End If

                            If tmpType.Name = "Keyway" Then
                            End If

                            ' The Spur read calls ToString, so a property returning Nothing would
                            ' throw here. The other text-box branches instead assign the Object to
                            ' Text and leave the conversion to VB.
                            tmpTxt.Text = tmpType.GetValue(CType(tmpSpur, Object)).ToString

                            Exit For
                        End If

                    Next

                ElseIf TypeOf tmpTxt.Components(1) Is SpurSizing Then
                    Dim tmpSizing As SpurSizing
                    Dim tmpType As System.Reflection.PropertyInfo

                    ' From here on, GetValue's Object result is assigned straight to Text. VB
                    ' converts it late-bound to String, so the box shows the value's default
                    ' string form.
                    tmpSizing = CType(tmpTxt.Components(1), SpurSizing)
                    For Each tmpType In GetType(SpurSizing).GetProperties
                        If tmpType.Name = tmpTxt.PropertyName Then
                            tmpTxt.Text = tmpType.GetValue(CType(tmpSizing, Object))

                            Exit For
                        End If

                    Next

                ElseIf TypeOf tmpTxt.Components(1) Is Bevel Then
                    Dim tmpBody As Bevel
                    Dim tmpType As System.Reflection.PropertyInfo

                    ' Same cast, name scan and first-match Exit For as the branches above, against
                    ' Bevel's properties.
                    tmpBody = CType(tmpTxt.Components(1), Bevel)
                    For Each tmpType In GetType(Bevel).GetProperties
                        If tmpType.Name = tmpTxt.PropertyName Then
                            tmpTxt.Text = tmpType.GetValue(CType(tmpBody, Object))

                            Exit For
                        End If
                    Next

                ElseIf TypeOf tmpTxt.Components(1) Is AssyPosition Then
                    Dim tmpAssy As AssyPosition
                    Dim tmpType As System.Reflection.PropertyInfo

                    ' AssyPosition is handled only for text boxes. Combo, numeric and check boxes
                    ' bound to it match no branch and keep their values.
                    tmpAssy = CType(tmpTxt.Components(1), AssyPosition)
                    For Each tmpType In GetType(AssyPosition).GetProperties
                        If tmpType.Name = tmpTxt.PropertyName Then
                            tmpTxt.Text = tmpType.GetValue(CType(tmpAssy, Object))

                            Exit For
                        End If
                    Next

                ElseIf TypeOf tmpTxt.Components(1) Is Sprocket Then
                    Dim tmpBody As Sprocket
                    Dim tmpType As System.Reflection.PropertyInfo

                    tmpBody = CType(tmpTxt.Components(1), Sprocket)
                    For Each tmpType In GetType(Sprocket).GetProperties
                        If tmpType.Name = tmpTxt.PropertyName Then
                            tmpTxt.Text = tmpType.GetValue(CType(tmpBody, Object))

                            Exit For
                        End If
                    Next

                ElseIf TypeOf tmpTxt.Components(1) Is GearBelt Then
                    ' GearBelt, BeltPulley and the remaining body types repeat the same pattern:
                    ' cast the component, scan its properties by name, assign, and stop at the
                    ' first match.
                    Dim tmpBody As GearBelt
                    Dim tmpType As System.Reflection.PropertyInfo

                    tmpBody = CType(tmpTxt.Components(1), GearBelt)
                    For Each tmpType In GetType(GearBelt).GetProperties
                        If tmpType.Name = tmpTxt.PropertyName Then
                            tmpTxt.Text = tmpType.GetValue(CType(tmpBody, Object))

                            Exit For
                        End If
                    Next

                ElseIf TypeOf tmpTxt.Components(1) Is BeltPulley Then
                    Dim tmpBody As BeltPulley
                    Dim tmpType As System.Reflection.PropertyInfo

                    tmpBody = CType(tmpTxt.Components(1), BeltPulley)
                    For Each tmpType In GetType(BeltPulley).GetProperties
                        If tmpType.Name = tmpTxt.PropertyName Then
                            tmpTxt.Text = tmpType.GetValue(CType(tmpBody, Object))

                            Exit For
                        End If
                    Next

                ElseIf TypeOf tmpTxt.Components(1) Is WormGearSet Then
                    Dim tmpBody As WormGearSet
                    Dim tmpType As System.Reflection.PropertyInfo

                    tmpBody = CType(tmpTxt.Components(1), WormGearSet)
                    For Each tmpType In GetType(WormGearSet).GetProperties
                        If tmpType.Name = tmpTxt.PropertyName Then
                            If tmpType.Name = tmpTxt.PropertyName Then
                                tmpTxt.Text = tmpType.GetValue(CType(tmpBody, Object))

                                Exit For
                            End If
                        End If
                    Next

                ElseIf TypeOf tmpTxt.Components(1) Is SplineExternal Then
                    Dim tmpBody As SplineExternal
                    Dim tmpType As System.Reflection.PropertyInfo

                    ' SplineExternal and SplineInternal are also the two component types the chart
                    ' branch reads as hub and shaft.
                    tmpBody = CType(tmpTxt.Components(1), SplineExternal)
                    For Each tmpType In GetType(SplineExternal).GetProperties
                        If tmpType.Name = tmpTxt.PropertyName Then
                            tmpTxt.Text = tmpType.GetValue(CType(tmpBody, Object))

                            Exit For
                        End If
                    Next

                ElseIf TypeOf tmpTxt.Components(1) Is SplineInternal Then
                    Dim tmpBody As SplineInternal
                    Dim tmpType As System.Reflection.PropertyInfo

                    tmpBody = CType(tmpTxt.Components(1), SplineInternal)
                    For Each tmpType In GetType(SplineInternal).GetProperties
                        If tmpType.Name = tmpTxt.PropertyName Then
                            tmpTxt.Text = tmpType.GetValue(CType(tmpBody, Object))

                            Exit For
                        End If
                    Next

                ElseIf TypeOf tmpTxt.Components(1) Is CycloidalSet Then
                    Dim tmpBody As CycloidalSet
                    Dim tmpType As System.Reflection.PropertyInfo

                    tmpBody = CType(tmpTxt.Components(1), CycloidalSet)
                    For Each tmpType In GetType(CycloidalSet).GetProperties
                        If tmpType.Name = tmpTxt.PropertyName Then
                            tmpTxt.Text = tmpType.GetValue(CType(tmpBody, Object))

                            Exit For
                        End If
                    Next

                ElseIf TypeOf tmpTxt.Components(1) Is Elliptical Then
                    Dim tmpBody As Elliptical
                    Dim tmpType As System.Reflection.PropertyInfo

                    tmpBody = CType(tmpTxt.Components(1), Elliptical)
                    For Each tmpType In GetType(Elliptical).GetProperties
                        If tmpType.Name = tmpTxt.PropertyName Then
                            tmpTxt.Text = tmpType.GetValue(CType(tmpBody, Object))

                            Exit For
                        End If
                    Next

                ElseIf TypeOf tmpTxt.Components(1) Is Options Then
                    ' Options is read for text, combo, numeric and check boxes, so one Options
                    ' property can feed several control kinds.
                    Dim tmpBody As Options
                    Dim tmpType As System.Reflection.PropertyInfo

                    tmpBody = CType(tmpTxt.Components(1), Options)
                    For Each tmpType In GetType(Options).GetProperties
                        If tmpType.Name = tmpTxt.PropertyName Then
                            tmpTxt.Text = tmpType.GetValue(CType(tmpBody, Object))

                            Exit For
                        End If
                    Next

                ElseIf TypeOf tmpTxt.Components(1) Is CompanyStandard Then
                    ' Text boxes handle CompanyStandard and PlanetarySetup. The combo chain has
                    ' neither, and besides text boxes only the radio-button and numeric branches
                    ' cover PlanetarySetup.
                    Dim tmpBody As CompanyStandard
                    Dim tmpType As System.Reflection.PropertyInfo

                    tmpBody = CType(tmpTxt.Components(1), CompanyStandard)
                    For Each tmpType In GetType(CompanyStandard).GetProperties
                        If tmpType.Name = tmpTxt.PropertyName Then
                            tmpTxt.Text = tmpType.GetValue(CType(tmpBody, Object))

                            Exit For
                        End If
                    Next

                ElseIf TypeOf tmpTxt.Components(1) Is PlanetarySetup Then
                    Dim tmpBody As PlanetarySetup
                    Dim tmpType As System.Reflection.PropertyInfo

                    tmpBody = CType(tmpTxt.Components(1), PlanetarySetup)
                    For Each tmpType In GetType(PlanetarySetup).GetProperties
                        If tmpType.Name = tmpTxt.PropertyName Then
                            tmpTxt.Text = tmpType.GetValue(CType(tmpBody, Object))

                            Exit For
                        End If
                    Next

                End If

            ElseIf objClass Is GetType(GearTrax.RadioButtonKC) Then
                Dim tmpObject As RadioButtonKC

                ' Radio buttons are matched by exact type in the first chain and, like text boxes,
                ' read Components(1) without a count check.
                tmpObject = CType(tmpObj, RadioButtonKC)
                ' Only a PlanetarySetup component is recognised for radio buttons; any other
                ' component type leaves Checked unchanged.
                If TypeOf tmpObject.Components(1) Is PlanetarySetup Then
                    Dim tmpType As System.Reflection.PropertyInfo

                    For Each tmpType In GetType(PlanetarySetup).GetProperties
                        If tmpType.Name = tmpObject.PropertyName Then
                            ' The value comes from the form's objPlanetarySetup field, not from
                            ' Components(1), which here only selects the branch. The Object result
                            ' is converted to Boolean late-bound, so the property must return
                            ' something convertible to Boolean.
                            tmpObject.Checked = tmpType.GetValue(CType(objPlanetarySetup, Object))

                            Exit For
                        End If
                    Next
                End If


            End If

            ' This chain runs for every item, including those handled by the chain above. TypeOf
            ' lets derived control types match as well.
            If TypeOf tmpObj Is GearTrax.ComboBoxKC Then
                Dim tmpCob As ComboBoxKC

                tmpCob = CType(tmpObj, ComboBoxKC)
                ' Count > 0 guards the Components(1) read, so a combo box with no components is
                ' skipped instead of throwing.
                If tmpCob.Components.Count > 0 Then
                    If TypeOf tmpCob.Components(1) Is Spur Then
                        Dim tmpSpur As Spur
                        Dim tmpType As System.Reflection.PropertyInfo

                        tmpSpur = CType(tmpCob.Components(1), Spur)
                        For Each tmpType In GetType(Spur).GetProperties
                            If tmpType.Name = tmpCob.PropertyName Then
                                ' ToString throws if the property returns Nothing, so every
                                ' property a combo box names needs a non-null value.
                                tmpCob.Text = tmpType.GetValue(CType(tmpSpur, Object)).ToString

                                ' When the Keyway property's string form is "0", the combo shows
                                ' "Bore_only" instead; for example, a Keyway of 0 becomes "0" and
                                ' then "Bore_only". Any other value is shown as its ToString.
                                If tmpType.Name = "Keyway" And tmpCob.Text = "0" Then
                                    tmpCob.Text = "Bore_only"
                                End If

                                Exit For
                            End If

                        Next

                    ElseIf TypeOf tmpCob.Components(1) Is AssemblyGTX Then
                        Dim tmpAssemblyGTX As AssemblyGTX
                        Dim tmpType As System.Reflection.PropertyInfo

                        tmpAssemblyGTX = CType(tmpCob.Components(1), AssemblyGTX)
                        For Each tmpType In GetType(AssemblyGTX).GetProperties
                            If tmpType.Name = tmpCob.PropertyName Then
                                ' AssemblyGTX appears only in the combo chain, and its branch does
                                ' no Keyway mapping.
                                tmpCob.Text = tmpType.GetValue(CType(tmpAssemblyGTX, Object)).ToString

                                Exit For
                            End If

                        Next

                    ElseIf TypeOf tmpCob.Components(1) Is Bevel Then
                        Dim tmpBody As Bevel
                        Dim tmpType As System.Reflection.PropertyInfo

                        tmpBody = CType(tmpCob.Components(1), Bevel)
                        For Each tmpType In GetType(Bevel).GetProperties
                            If tmpType.Name = tmpCob.PropertyName Then
                                tmpCob.Text = tmpType.GetValue(CType(tmpBody, Object)).ToString

                                ' Every gear-body branch in this chain repeats the Keyway "0" to
                                ' "Bore_only" step. Only the AssemblyGTX and Options branches lack
                                ' it.
                                If tmpType.Name = "Keyway" And tmpCob.Text = "0" Then
                                    tmpCob.Text = "Bore_only"
                                End If

                                Exit For
                            End If

                        Next

                    ElseIf TypeOf tmpCob.Components(1) Is Sprocket Then
                        Dim tmpBody As Sprocket
                        Dim tmpType As System.Reflection.PropertyInfo

                        tmpBody = CType(tmpCob.Components(1), Sprocket)
                        For Each tmpType In GetType(Sprocket).GetProperties
                            If tmpType.Name = tmpCob.PropertyName Then
                                tmpCob.Text = tmpType.GetValue(CType(tmpBody, Object)).ToString

                                If tmpType.Name = "Keyway" And tmpCob.Text = "0" Then
                                    tmpCob.Text = "Bore_only"
                                End If

                                Exit For
                            End If

                        Next

                    ElseIf TypeOf tmpCob.Components(1) Is GearBelt Then
                        Dim tmpBody As GearBelt
                        Dim tmpType As System.Reflection.PropertyInfo

                        tmpBody = CType(tmpCob.Components(1), GearBelt)
                        For Each tmpType In GetType(GearBelt).GetProperties
                            If tmpType.Name = tmpCob.PropertyName Then
                                tmpCob.Text = tmpType.GetValue(CType(tmpBody, Object)).ToString

                                If tmpType.Name = "Keyway" And tmpCob.Text = "0" Then
                                    tmpCob.Text = "Bore_only"
                                End If

                                Exit For
                            End If

                        Next

                    ElseIf TypeOf tmpCob.Components(1) Is BeltPulley Then
                        Dim tmpBody As BeltPulley
                        Dim tmpType As System.Reflection.PropertyInfo

                        tmpBody = CType(tmpCob.Components(1), BeltPulley)
                        For Each tmpType In GetType(BeltPulley).GetProperties
                            If tmpType.Name = tmpCob.PropertyName Then
                                tmpCob.Text = tmpType.GetValue(CType(tmpBody, Object)).ToString

                                If tmpType.Name = "Keyway" And tmpCob.Text = "0" Then
                                    tmpCob.Text = "Bore_only"
                                End If

                                Exit For
                            End If

                        Next

                    ElseIf TypeOf tmpCob.Components(1) Is WormGearSet Then
                        Dim tmpBody As WormGearSet
                        Dim tmpType As System.Reflection.PropertyInfo

                        tmpBody = CType(tmpCob.Components(1), WormGearSet)
                        For Each tmpType In GetType(WormGearSet).GetProperties
                            If tmpType.Name = tmpCob.PropertyName Then
                                tmpCob.Text = tmpType.GetValue(CType(tmpBody, Object)).ToString

                                If tmpType.Name = "Keyway" And tmpCob.Text = "0" Then
                                    tmpCob.Text = "Bore_only"
                                End If

                                Exit For
                            End If

                        Next

                    ElseIf TypeOf tmpCob.Components(1) Is SplineExternal Then
                        Dim tmpBody As SplineExternal
                        Dim tmpType As System.Reflection.PropertyInfo

                        tmpBody = CType(tmpCob.Components(1), SplineExternal)
                        For Each tmpType In GetType(SplineExternal).GetProperties
                            If tmpType.Name = tmpCob.PropertyName Then
                                tmpCob.Text = tmpType.GetValue(CType(tmpBody, Object)).ToString

                                If tmpType.Name = "Keyway" And tmpCob.Text = "0" Then
                                    tmpCob.Text = "Bore_only"
                                End If

                                Exit For
                            End If

                        Next

                    ElseIf TypeOf tmpCob.Components(1) Is SplineInternal Then
                        Dim tmpBody As SplineInternal
                        Dim tmpType As System.Reflection.PropertyInfo

                        tmpBody = CType(tmpCob.Components(1), SplineInternal)
                        For Each tmpType In GetType(SplineInternal).GetProperties
                            If tmpType.Name = tmpCob.PropertyName Then
                                tmpCob.Text = tmpType.GetValue(CType(tmpBody, Object)).ToString

                                If tmpType.Name = "Keyway" And tmpCob.Text = "0" Then
                                    tmpCob.Text = "Bore_only"
                                End If

                                Exit For
                            End If

                        Next

                    ElseIf TypeOf tmpCob.Components(1) Is CycloidalSet Then
                        Dim tmpBody As CycloidalSet
                        Dim tmpType As System.Reflection.PropertyInfo

                        tmpBody = CType(tmpCob.Components(1), CycloidalSet)
                        For Each tmpType In GetType(CycloidalSet).GetProperties
                            If tmpType.Name = tmpCob.PropertyName Then
                                tmpCob.Text = tmpType.GetValue(CType(tmpBody, Object)).ToString

                                If tmpType.Name = "Keyway" And tmpCob.Text = "0" Then
                                    tmpCob.Text = "Bore_only"
                                End If

                                Exit For
                            End If

                        Next

                    ElseIf TypeOf tmpCob.Components(1) Is Elliptical Then
                        Dim tmpBody As Elliptical
                        Dim tmpType As System.Reflection.PropertyInfo

                        tmpBody = CType(tmpCob.Components(1), Elliptical)
                        For Each tmpType In GetType(Elliptical).GetProperties
                            If tmpType.Name = tmpCob.PropertyName Then
                                tmpCob.Text = tmpType.GetValue(CType(tmpBody, Object)).ToString

                                If tmpType.Name = "Keyway" And tmpCob.Text = "0" Then
                                    tmpCob.Text = "Bore_only"
                                End If

                                Exit For
                            End If

                        Next

                    ElseIf TypeOf tmpCob.Components(1) Is Options Then
                        Dim tmpBody As Options
                        Dim tmpType As System.Reflection.PropertyInfo

                        tmpBody = CType(tmpCob.Components(1), Options)
                        For Each tmpType In GetType(Options).GetProperties
                            If tmpType.Name = tmpCob.PropertyName Then
                                ' No Keyway step here, so an Options value is shown exactly as its
                                ' ToString gives it.
                                tmpCob.Text = tmpType.GetValue(CType(tmpBody, Object)).ToString
                                Exit For
                            End If

                        Next

                    End If
                End If

            ElseIf TypeOf tmpObj Is GearTrax.NumericUpDownBoxKC Then
                Dim tmpCob As NumericUpDownBoxKC

                tmpCob = CType(tmpObj, NumericUpDownBoxKC)
                ' The same Count > 0 guard as for combo boxes; a numeric box with no components is
                ' left alone.
                If tmpCob.Components.Count > 0 Then
                    If TypeOf tmpCob.Components(1) Is Spur Then
                        Dim tmpSpur As Spur
                        Dim tmpType As System.Reflection.PropertyInfo

                        tmpSpur = CType(tmpCob.Components(1), Spur)
                        For Each tmpType In GetType(Spur).GetProperties
                            If tmpType.Name = tmpCob.PropertyName Then
                                ' Numeric boxes take the value as a string through strValue, not
                                ' through Text.
                                tmpCob.strValue = tmpType.GetValue(CType(tmpSpur, Object)).ToString
                                Exit For
                            End If
                        Next

                    ElseIf TypeOf tmpCob.Components(1) Is Bevel Then
                        Dim tmpBody As Bevel
                        Dim tmpType As System.Reflection.PropertyInfo

                        tmpBody = CType(tmpCob.Components(1), Bevel)
                        For Each tmpType In GetType(Bevel).GetProperties
                            If tmpType.Name = tmpCob.PropertyName Then
                                tmpCob.strValue = tmpType.GetValue(CType(tmpBody, Object)).ToString
                                Exit For
                            End If
                        Next

                    ElseIf TypeOf tmpCob.Components(1) Is Sprocket Then
                        Dim tmpBody As Sprocket
                        Dim tmpType As System.Reflection.PropertyInfo

                        tmpBody = CType(tmpCob.Components(1), Sprocket)
                        For Each tmpType In GetType(Sprocket).GetProperties
                            If tmpType.Name = tmpCob.PropertyName Then
                                tmpCob.strValue = tmpType.GetValue(CType(tmpBody, Object)).ToString
                                Exit For
                            End If
                        Next

                    ElseIf TypeOf tmpCob.Components(1) Is GearBelt Then
                        Dim tmpBody As GearBelt
                        Dim tmpType As System.Reflection.PropertyInfo

                        tmpBody = CType(tmpCob.Components(1), GearBelt)
                        For Each tmpType In GetType(GearBelt).GetProperties
                            If tmpType.Name = tmpCob.PropertyName Then
                                tmpCob.strValue = tmpType.GetValue(CType(tmpBody, Object)).ToString
                                Exit For
                            End If
                        Next

                    ElseIf TypeOf tmpCob.Components(1) Is BeltPulley Then
                        Dim tmpBody As BeltPulley
                        Dim tmpType As System.Reflection.PropertyInfo

                        tmpBody = CType(tmpCob.Components(1), BeltPulley)
                        For Each tmpType In GetType(BeltPulley).GetProperties
                            If tmpType.Name = tmpCob.PropertyName Then
                                tmpCob.strValue = tmpType.GetValue(CType(tmpBody, Object)).ToString
                                Exit For
                            End If
                        Next

                    ElseIf TypeOf tmpCob.Components(1) Is WormGearSet Then
                        Dim tmpBody As WormGearSet
                        Dim tmpType As System.Reflection.PropertyInfo

                        tmpBody = CType(tmpCob.Components(1), WormGearSet)
                        For Each tmpType In GetType(WormGearSet).GetProperties
                            If tmpType.Name = tmpCob.PropertyName Then
                                tmpCob.strValue = tmpType.GetValue(CType(tmpBody, Object)).ToString
                                Exit For
                            End If
                        Next

                    ElseIf TypeOf tmpCob.Components(1) Is SplineExternal Then
                        Dim tmpBody As SplineExternal
                        Dim tmpType As System.Reflection.PropertyInfo

                        tmpBody = CType(tmpCob.Components(1), SplineExternal)
                        For Each tmpType In GetType(SplineExternal).GetProperties
                            If tmpType.Name = tmpCob.PropertyName Then
                                tmpCob.strValue = tmpType.GetValue(CType(tmpBody, Object)).ToString
                                Exit For
                            End If
                        Next

                    ElseIf TypeOf tmpCob.Components(1) Is SplineInternal Then
                        Dim tmpBody As SplineInternal
                        Dim tmpType As System.Reflection.PropertyInfo

                        tmpBody = CType(tmpCob.Components(1), SplineInternal)
                        For Each tmpType In GetType(SplineInternal).GetProperties
                            If tmpType.Name = tmpCob.PropertyName Then
                                tmpCob.strValue = tmpType.GetValue(CType(tmpBody, Object)).ToString
                                Exit For
                            End If
                        Next

                    ElseIf TypeOf tmpCob.Components(1) Is CycloidalSet Then
                        Dim tmpBody As CycloidalSet
                        Dim tmpType As System.Reflection.PropertyInfo

                        tmpBody = CType(tmpCob.Components(1), CycloidalSet)
                        For Each tmpType In GetType(CycloidalSet).GetProperties
                            If tmpType.Name = tmpCob.PropertyName Then
                                tmpCob.strValue = tmpType.GetValue(CType(tmpBody, Object)).ToString
                                Exit For
                            End If
                        Next

                    ElseIf TypeOf tmpCob.Components(1) Is Elliptical Then
                        Dim tmpBody As Elliptical
                        Dim tmpType As System.Reflection.PropertyInfo

                        tmpBody = CType(tmpCob.Components(1), Elliptical)
                        For Each tmpType In GetType(Elliptical).GetProperties
                            If tmpType.Name = tmpCob.PropertyName Then
                                tmpCob.strValue = tmpType.GetValue(CType(tmpBody, Object)).ToString
                                Exit For
                            End If
                        Next

                    ElseIf TypeOf tmpCob.Components(1) Is Options Then
                        Dim tmpBody As Options
                        Dim tmpType As System.Reflection.PropertyInfo

                        tmpBody = CType(tmpCob.Components(1), Options)
                        For Each tmpType In GetType(Options).GetProperties
                            If tmpType.Name = tmpCob.PropertyName Then
                                tmpCob.strValue = tmpType.GetValue(CType(tmpBody, Object)).ToString
                                Exit For
                            End If
                        Next

                    ElseIf TypeOf tmpCob.Components(1) Is PlanetarySetup Then
                        Dim tmpBody As PlanetarySetup
                        Dim tmpType As System.Reflection.PropertyInfo

                        tmpBody = CType(tmpCob.Components(1), PlanetarySetup)
                        For Each tmpType In GetType(PlanetarySetup).GetProperties
                            If tmpType.Name = tmpCob.PropertyName Then
                                ' PlanetarySetup is covered for numeric boxes, unlike the combo
                                ' chain, which has no branch for it.
                                tmpCob.strValue = tmpType.GetValue(CType(tmpBody, Object)).ToString
                                Exit For
                            End If
                        Next

                    End If

                End If

            ElseIf TypeOf tmpObj Is ChartKC Then
                ' The chart branch ignores PropertyName. It needs Components(1) to be a
                ' SplineExternal (hub) and Components(2) a SplineInternal (shaft); otherwise the
                ' CType casts below throw InvalidCastException.
                Dim tmpChartKC As ChartKC
                Dim tmpHub As SplineExternal
                Dim tmpShaft As SplineInternal
                ' Its initialiser resets the factor to 1.0 on each pass, so a chart that needs no
                ' scaling plots raw values.
                Dim dblAdaptiveScaling As Double = 1.0
                ' These six Integer locals have no initialiser, and VB keeps such block-level
                ' locals across loop iterations. Any one a branch does not assign therefore holds
                ' 0 on the first chart, or the value left by an earlier chart in the same call.
                Dim intAee As Integer
                Dim intAeiE As Integer
                Dim intAei As Integer
                Dim intAse As Integer
                Dim intAseE As Integer
                Dim intAsi As Integer

                tmpChartKC = CType(tmpObj, ChartKC)
                tmpHub = CType(tmpChartKC.Components(1), SplineExternal)
                tmpShaft = CType(tmpChartKC.Components(2), SplineInternal)

                ' The shaft's Standard picks the layout. DIN 5480 or 5482 use the six DIN
                ' deviations, the ANSI module standard uses class tolerances and a clearance, and
                ' any other standard blanks the chart.
                If tmpShaft.Standard = SplineInherit.InternationalStandard.DIN_5480 Or tmpShaft.Standard = SplineInherit.InternationalStandard.DIN_5482 Then
                    ' Each deviation is multiplied by 1000 and converted to Integer, which rounds
                    ' to the nearest whole number, with ties going to even; for example, 0.0456 ×
                    ' 1000 = 45.6 gives 46. intAse, intAseE and intAsi come from the hub, with
                    ' intAse taken from dblDinAsi and intAsi from dblDINAse. The intAe* values
                    ' come from the shaft.
                    intAse = tmpHub.dblDinAsi * 1000
                    intAseE = tmpHub.dblDinAseE * 1000
                    intAsi = tmpHub.dblDINAse * 1000
                    intAee = tmpShaft.dblDINAee * 1000
                    intAeiE = tmpShaft.dblDINAeiE * 1000
                    intAei = tmpShaft.dblDinAei * 1000

                    ' Scaling applies only when intAee is above 100 or intAse is below -100. The
                    ' divisor is then the larger of |intAee| and |intAse|, which exceeds 100, so
                    ' the factor is below 1 and never divides by zero. For example, intAee = 150
                    ' and intAse = -80 give 100 / 150 ≈ 0.667, so Y1h = 100 and Y3s ≈ -53.3. With
                    ' intAee = 40 and intAse = -250 the factor is 0.4, giving Y3s = -100 and Y1h =
                    ' 16.
                    If intAee > 100 Or intAse < -100 Then

                        If Math.Abs(intAee) > Math.Abs(intAse) Then
                            dblAdaptiveScaling = 100 / Math.Abs(intAee)
                        Else
                            dblAdaptiveScaling = 100 / Math.Abs(intAse)
                        End If

                    End If

                    ' The h values carry the shaft deviations and the s values the hub ones, all
                    ' times the same factor, so their ratios are kept. Y100n gets +100 and Y100p
                    ' gets -100 times that factor, so the ±100 marks move toward zero as the
                    ' factor shrinks.
                    tmpChartKC.Y1h = intAee * dblAdaptiveScaling
                    tmpChartKC.Y2h = intAeiE * dblAdaptiveScaling
                    tmpChartKC.Y3h = intAei * dblAdaptiveScaling
                    tmpChartKC.Y1s = intAsi * dblAdaptiveScaling
                    tmpChartKC.Y2s = intAseE * dblAdaptiveScaling
                    tmpChartKC.Y3s = intAse * dblAdaptiveScaling
                    tmpChartKC.Y100n = 100 * dblAdaptiveScaling
                    tmpChartKC.Y100p = -100 * dblAdaptiveScaling
                    ' The title and eight labels are rewritten in each of the three branches, so
                    ' after any pass they match the standard chosen for the last chart handled.
                    tmpChartKC.Title = "HUB       SHAFT"

                    lblHubFit.Text = "HUB"
                    lblAee.Text = "Tact"
                    lblAeiE.Text = "Teff"
                    lblAei.Text = "Ae"

                    lblShaftFit.Text = "SHAFT"
                    lblAse.Text = "As"
                    lblAseE.Text = "Teff"
                    lblAsi.Text = "Tact"

                ElseIf tmpShaft.Standard = SplineInherit.InternationalStandard.ANSI_Module_B92_2M_1980_R1989 Then
                    ' Each tolerance is indexed by its own part's class: intClass for the shaft
                    ' and intClassANSI for the hub. The tolerance is converted to Integer as it
                    ' is, while only the clearance is multiplied by 1000. intAee is not assigned
                    ' here.
                    intAeiE = tmpShaft.dblTotalToleranceModule(tmpShaft.intClass)
                    intAei = 0
                    intAseE = tmpHub.dblTotalToleranceModule(tmpHub.intClassANSI)
                    intAse = tmpHub.dblMinEffectiveClearance * 1000

                    ' The test here sums pairs: intAee + intAeiE and intAseE + intAse, each
                    ' compared with > 100, and the larger absolute sum becomes the divisor. For
                    ' example, with intAee = 0, intAeiE = 60, intAseE = 70 and intAse = 50, the
                    ' sums are 60 and 120. The factor is then 100 / 120 ≈ 0.833, giving Y1h = 50,
                    ' Y2s ≈ -41.7 and Y3s = -100.
                    If intAee + intAeiE > 100 Or intAseE + intAse > 100 Then

                        If Math.Abs(intAee + intAeiE) > Math.Abs(intAseE + intAse) Then
                            dblAdaptiveScaling = 100 / Math.Abs(intAee + intAeiE)
                        Else
                            dblAdaptiveScaling = 100 / Math.Abs(intAseE + intAse)
                        End If

                    End If

                    ' Y1h receives intAeiE scaled by the same factor. Y1s has no value in this
                    ' branch and is set to 0. The external values are negated so they plot below
                    ' the axis.
                    tmpChartKC.Y1h = intAeiE * dblAdaptiveScaling
                    tmpChartKC.Y2h = 0
                    tmpChartKC.Y3h = 0
                    tmpChartKC.Y1s = 0
                    tmpChartKC.Y2s = -intAse * dblAdaptiveScaling
                    tmpChartKC.Y3s = -(intAseE + intAse) * dblAdaptiveScaling
                    tmpChartKC.Y100n = 100 * dblAdaptiveScaling
                    tmpChartKC.Y100p = -100 * dblAdaptiveScaling
                    ' The title and labels switch to the internal/external naming, so no DIN text
                    ' from an earlier chart remains.
                    tmpChartKC.Title = "INTERNAL   EXTERNAL"

                    lblHubFit.Text = "INTERNAL"
                    lblAee.Text = "Cv"
                    lblAeiE.Text = "T+λ"
                    lblAei.Text = "n/a"

                    lblShaftFit.Text = "EXTERNAL"
                    lblAse.Text = "n/a"
                    lblAseE.Text = "T+λ"
                    lblAsi.Text = "Cv"

                Else
                    ' Any other standard zeroes every bar and both reference marks and sets each
                    ' label to n/a. Title is not assigned in this branch, so the chart keeps
                    ' whatever title an earlier pass gave it.
                    tmpChartKC.Y1h = 0
                    tmpChartKC.Y2h = 0
                    tmpChartKC.Y3h = 0
                    tmpChartKC.Y1s = 0
                    tmpChartKC.Y2s = 0
                    tmpChartKC.Y3s = 0
                    tmpChartKC.Y100n = 0
                    tmpChartKC.Y100p = 0

                    lblHubFit.Text = "n/a"
                    lblAee.Text = "n/a"
                    lblAeiE.Text = "n/a"
                    lblAei.Text = "n/a"

                    lblShaftFit.Text = "n/a"
                    lblAse.Text = "n/a"
                    lblAseE.Text = "n/a"
                    lblAsi.Text = "n/a"

                End If

            ElseIf TypeOf tmpObj Is CheckBoxKC Then
                Dim tmpObject As CheckBoxKC

                ' Check boxes also read Components(1) without a count check. An Options component
                ' is read by name and converted late-bound to Boolean for Checked. A FormControls
                ' component with PropertyName "Manufacturing_Method" instead takes its state from
                ' objSpurGear1, checked only when that gear's method is Full_Fillet_Radius. Any
                ' other check box is left unchanged.
                tmpObject = CType(tmpObj, CheckBoxKC)
                If TypeOf tmpObject.Components(1) Is Options Then
                    Dim tmpBody As Options
                    Dim tmpType As System.Reflection.PropertyInfo

                    tmpBody = CType(tmpObject.Components(1), Options)
                    For Each tmpType In GetType(Options).GetProperties
                        If tmpType.Name = tmpObject.PropertyName Then
                            ' The first property whose name matches sets Checked, and Exit For
                            ' ends the scan.
                            tmpObject.Checked = tmpType.GetValue(CType(tmpBody, Object))

                            Exit For
                        End If
                    Next
                ElseIf TypeOf tmpObject.Components(1) Is FormControls And tmpObject.PropertyName = "Manufacturing_Method" Then
                    ' Full Fillet Radius Hobbed shows the spur pair's method, which the .gtx keeps.
                    tmpObject.Checked = objSpurGear1.Manufacturing_Method = Spur.ManufacturingMethod.Full_Fillet_Radius
                End If

            End If
        Next
    End Sub


End Class
