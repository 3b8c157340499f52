' Copies the design values of the spur gear or spline being revised onto a CAD part's custom-info
' table, one named key per value. A single method branches on the runtime type of the component
' passed in. A Spur reads from mySpurRevising, a SplineInternal from mySplineINT, and a
' SplineExternal from mySplineEXT, so the form fields, not the argument, supply the data. For spur
' parts, RetStrCustomInfo("Type") chooses between gear and pinion key names. A component of any
' other type makes the method write nothing.
#Region "Imports"
Imports System.Data.OleDb
Imports System.Runtime.Serialization.Formatters.Soap
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Math
#End Region ' Imports

Partial Public Class frmCadEditModelsGTX
    Inherits System.Windows.Forms.Form

#Region "Variables"
#End Region ' Variables

#Region "Custom Properties"
    ''' <summary>
    ''' objCadPart is used late-bound, so a missing CustomInfo member or a rejected key or value
    ''' surfaces only at run time. Keys are written in order; a later write replaces the value of
    ''' any key that already exists.
    ''' </summary>
    Public Sub ProcessCustomPropertyLegacy(ByVal objComponentCI As Object,
                                ByVal objCadPart As Object)
        If TypeOf objComponentCI Is Spur Then
            ' Only this first write is guarded. If it throws, the method returns before any other
            ' key is written. A failure in any later write propagates to the caller, and the keys
            ' written before it stay on the part.
            Try
                ' Builds a readable label from the normal-section values, e.g. 10 and 4.8 give "10
                ' Diametral Pitch, 4.8 P.D.".
                objCadPart.CustomInfo("BaseFeatureName") = mySpurRevising.Pitch_Diametral_Normal & " Diametral Pitch, " & mySpurRevising.Diameter_Pitch_Normal & " P.D."
            Catch ex As Exception
                Exit Sub
            End Try

            ' These three keys hold descriptive text rather than numbers, and two of them embed
            ' the backlash and the gear standard in the label.
            objCadPart.CustomInfo("ToothSketchName") = "Tooth-Sketch; Backlash: " & mySpurRevising.Backlash
            objCadPart.CustomInfo("ToothExtrusionName") = "Tooth-Cut, " & mySpurRevising.Gear_Standard.ToString
            objCadPart.CustomInfo("GearBaseSketchName") = "Gear-BaseSketch"

            objCadPart.CustomInfo("PitchData") = mySpurRevising.Pitch_Diametral
            objCadPart.CustomInfo("ToothProportions") = mySpurRevising.Gear_Standard

            ' The patterned count is written over the total tooth count, e.g. 24 teeth to pattern
            ' on a 48-tooth gear gives "Tooth Pattern, 24/48".
            objCadPart.CustomInfo("ToothPattern") = "Tooth Pattern, " & mySpurRevising.intTeethToPattern.ToString & "/" & mySpurRevising.intNumberOfTeeth.ToString
            objCadPart.CustomInfo("GearFaceWidth") = mySpurRevising.Face_Width
            objCadPart.CustomInfo("InternalOD") = mySpurRevising.Blank_OD_of_Internal_Gear

            ' Only a Type value exactly equal to "Gear" selects the gear key. Any other value,
            ' empty included, writes the pinion key instead, so just one of the two keys is set
            ' per call.
            If RetStrCustomInfo("Type") = "Gear" Then
                objCadPart.CustomInfo("Gear Number of Teeth") = mySpurRevising.intNumberOfTeeth
            Else
                objCadPart.CustomInfo("Pinion Number of Teeth") = mySpurRevising.intNumberOfTeeth
            End If
            objCadPart.CustomInfo("Diametral Pitch") = mySpurRevising.dblDiametralPitch
            objCadPart.CustomInfo("Normal Diametral Pitch") = mySpurRevising.dblNormalPitch
            objCadPart.CustomInfo("Modular Pitch") = mySpurRevising.dblModule
            objCadPart.CustomInfo("Normal Modular Pitch") = mySpurRevising.dblNormalModule
            objCadPart.CustomInfo("Pressure Angle") = mySpurRevising.dblPressureAngle
            objCadPart.CustomInfo("Normal Pressure Angle") = mySpurRevising.dblNormalPressureAngle

            objCadPart.CustomInfo("Minor Diameter") = mySpurRevising.Diameter_Minor
            objCadPart.CustomInfo("Fillet Radius") = mySpurRevising.Fillet_Radius

            'Hand of Helix
            If mySpurRevising.Helix_Direction = Spur.iHelixDirection.dumRightDirection Then
                objCadPart.CustomInfo("Hand of Helix") = "Right Hand"
            Else
                objCadPart.CustomInfo("Hand of Helix") = "Left Hand"
            End If
            objCadPart.CustomInfo("Helical Angle - Ref") = mySpurRevising.dblHelicalAngle

            objCadPart.CustomInfo("Max Runout") = mySpurRevising.Radial_Runout
            objCadPart.CustomInfo("Pitch Variation") = mySpurRevising.Pitch_Variation
            objCadPart.CustomInfo("Profile Tolerance") = mySpurRevising.Profile_Tolerance_Total
            objCadPart.CustomInfo("Tooth Alignment Tolerance") = mySpurRevising.Tooth_Alignment
            ' This is the only value run through Format. The pattern is strDecimals, a literal
            ' "0", then LengthUnits, all read as one custom pattern, so text in LengthUnits
            ' becomes part of the pattern rather than being appended afterwards.
            objCadPart.CustomInfo("Total Index Tolerance") = Format(mySpurRevising.dblTotalIndexTolerance, mySpurRevising.strDecimals & "0" & mySpurRevising.LengthUnits)
            objCadPart.CustomInfo("Total Composite Tolerance") = mySpurRevising.Total_Composite
            objCadPart.CustomInfo("Tooth Thickness Tolerance") = mySpurRevising.Tolerance_Tooth_Thickness
            objCadPart.CustomInfo("Form Diameter") = mySpurRevising.Diameter_True_Involute_Form

            ' RetStrCustomInfo is queried again here, and the same rule applies: only "Gear"
            ' selects the gear key, otherwise the pinion key is written.
            If RetStrCustomInfo("Type") = "Gear" Then
                objCadPart.CustomInfo("Topping Adjustment - Gear") = mySpurRevising.Topping_Adjustment
            Else
                objCadPart.CustomInfo("Topping Adjustment - Pinion") = mySpurRevising.Topping_Adjustment
            End If

            objCadPart.CustomInfo("Addendum") = mySpurRevising.Addendum
            objCadPart.CustomInfo("Dedendum") = mySpurRevising.Dedendum
            objCadPart.CustomInfo("Whole Depth") = mySpurRevising.Whole_Depth
            objCadPart.CustomInfo("Circular Pitch") = mySpurRevising.Circular_Pitch
            objCadPart.CustomInfo("Addendum Modification") = mySpurRevising.Addendum_Modification
            objCadPart.CustomInfo("Addendum Modification Coefficient") = mySpurRevising.Addendum_Modification_Coefficient
            objCadPart.CustomInfo("Major Diameter") = mySpurRevising.Diameter_Major
            objCadPart.CustomInfo("Back Lash") = mySpurRevising.Backlash
            objCadPart.CustomInfo("Pitch Diameter") = mySpurRevising.Diameter_Pitch
            objCadPart.CustomInfo("Base Diameter") = mySpurRevising.Diameter_Base
            objCadPart.CustomInfo("Tooth Thickness") = mySpurRevising.Tooth_Thickness
            objCadPart.CustomInfo("Measurement Over Pins") = mySpurRevising.Measurement_Over_Under_Pin
            objCadPart.CustomInfo("Pin Diameter") = mySpurRevising.Pin_Diameter
            objCadPart.CustomInfo("AGMA Quality Class") = mySpurRevising.AGMA_Class

        ElseIf TypeOf objComponentCI Is SplineInternal Then

            ' The internal spline branch guards only its first write, the fit type. It exits with
            ' nothing written if that write fails.
            Try
                objCadPart.CustomInfo("Type of Fit") = mySplineINT.Root_and_Fit
            Catch ex As Exception
                Exit Sub
            End Try
            ' Unlike the spur label, this one uses the transverse Pitch_Diametral and
            ' Diameter_Pitch.
            objCadPart.CustomInfo("BaseFeatureName") = mySplineINT.Pitch_Diametral & " Diametral Pitch, " & mySplineINT.Diameter_Pitch & " P.D."
            ' An internal spline's sketch label carries the basic space width, whereas the
            ' external branch uses tooth thickness.
            objCadPart.CustomInfo("ToothSketchName") = "Tooth-Sketch; Space Width: " & mySplineINT.Space_Width_Basic
            objCadPart.CustomInfo("ToothExtrusionName") = "Tooth-Cut, D.P.=" & mySplineINT.Pitch_Diametral.ToString & ", P.A.= " & mySplineINT.Pressure_Angle.ToString
            objCadPart.CustomInfo("SplineBaseSketchName") = "Spline-BaseSketch"

            objCadPart.CustomInfo("Pitch") = mySplineINT.Pitch_Diametral
            objCadPart.CustomInfo("Diametral Pitch") = mySplineINT.dblDiametralPitch
            objCadPart.CustomInfo("Stub Pitch") = mySplineINT.dblStubPitch
            objCadPart.CustomInfo("Module") = mySplineINT.dblModule
            objCadPart.CustomInfo("Pitch Diameter (Ref)") = mySplineINT.Diameter_Pitch
            objCadPart.CustomInfo("Base Diameter (Ref)") = mySplineINT.Diameter_Base
            objCadPart.CustomInfo("Circular Pitch") = mySplineINT.Pitch_Circular
            objCadPart.CustomInfo("Pressure Angle") = mySplineINT.Pressure_Angle
            objCadPart.CustomInfo("Form Clearance") = mySplineINT.Form_Clearance
            ' Blank_Diameter is stored as the OD only for internal splines; the external branch
            ' writes no such key.
            objCadPart.CustomInfo("Spline OD") = mySplineINT.Blank_Diameter
            objCadPart.CustomInfo("Number of Teeth") = mySplineINT.intNumberOfTeeth
            objCadPart.CustomInfo("Spline Fillet") = mySplineINT.dblFilletRadius
            objCadPart.CustomInfo("Quality Class") = mySplineINT.Spline_Fit_Class
            ' The "(Ref)" key receives the actual minimum measurement between pins and the "(Max)"
            ' key the actual maximum. The external branch pairs them the other way round.
            objCadPart.CustomInfo("Measurement Between Pins (Ref)") = mySplineINT.Measurement_Between_Pins_Act_Min
            objCadPart.CustomInfo("Measurement Between Pins (Max)") = mySplineINT.Measurement_Between_Pins_Act_Max
            objCadPart.CustomInfo("Pin Diameter") = mySplineINT.Pin_Diameter
            ' The space-width limits go under bare "-" keys. The external branch reuses the same
            ' four keys for tooth-thickness limits, so only the part's spline type tells which
            ' quantity they hold.
            objCadPart.CustomInfo("-Max Actual") = mySplineINT.Space_Width_Actual_Maximum
            objCadPart.CustomInfo("-Min Effective") = mySplineINT.Space_Width_Effective_Minimum
            objCadPart.CustomInfo("-Min Actual") = mySplineINT.Space_Width_Actual_Minimum
            objCadPart.CustomInfo("-Max Effective") = mySplineINT.Space_Width_Effective_Maximum
            ' Only the maximum major and minimum minor diameters are recorded for an internal
            ' spline.
            objCadPart.CustomInfo("Major Diameter") = mySplineINT.Diameter_Major_Maximum
            objCadPart.CustomInfo("Minor Diameter") = mySplineINT.Diameter_Minor_Minimum
            objCadPart.CustomInfo("Form Diameter") = mySplineINT.Diameter_True_Involute_Form
            ' Face_Width is stored as the spline length. The key name differs from the external
            ' branch's.
            objCadPart.CustomInfo("Internal Spline Length") = mySplineINT.Face_Width

        ElseIf TypeOf objComponentCI Is SplineExternal Then

            ' This guard mirrors the internal one: a failed fit-type write leaves the part
            ' untouched by this call.
            Try
                objCadPart.CustomInfo("Type of Fit") = mySplineEXT.Root_and_Fit
            Catch ex As Exception
                Exit Sub
            End Try
            objCadPart.CustomInfo("BaseFeatureName") = mySplineEXT.Pitch_Diametral & " Diametral Pitch, " & mySplineEXT.Diameter_Pitch & " P.D."
            ' The basic tooth thickness replaces the space width used for internal splines.
            objCadPart.CustomInfo("ToothSketchName") = "Tooth-Sketch; Tooth Width: " & mySplineEXT.Tooth_Thickness_Basic
            objCadPart.CustomInfo("ToothExtrusionName") = "Tooth-Cut, D.P.=" & mySplineEXT.Pitch_Diametral.ToString & ", P.A.= " & mySplineEXT.Pressure_Angle.ToString
            objCadPart.CustomInfo("SplineBaseSketchName") = "Spline-BaseSketch"

            objCadPart.CustomInfo("Pitch") = mySplineEXT.Pitch_Diametral
            objCadPart.CustomInfo("Diametral Pitch") = mySplineEXT.dblDiametralPitch
            objCadPart.CustomInfo("Stub Pitch") = mySplineEXT.dblStubPitch
            objCadPart.CustomInfo("Module") = mySplineEXT.dblModule
            objCadPart.CustomInfo("Pitch Diameter (Ref)") = mySplineEXT.Diameter_Pitch
            objCadPart.CustomInfo("Base Diameter (Ref)") = mySplineEXT.Diameter_Base
            objCadPart.CustomInfo("Circular Pitch") = mySplineEXT.Pitch_Circular
            objCadPart.CustomInfo("Pressure Angle") = mySplineEXT.Pressure_Angle
            objCadPart.CustomInfo("Form Clearance") = mySplineEXT.Form_Clearance
            objCadPart.CustomInfo("Number of Teeth") = mySplineEXT.intNumberOfTeeth
            objCadPart.CustomInfo("Spline Fillet") = mySplineEXT.dblFilletRadius
            objCadPart.CustomInfo("Quality Class") = mySplineEXT.Spline_Fit_Class
            ' For external splines the "(Ref)" key holds the actual maximum over pins and "(Min)"
            ' the actual minimum.
            objCadPart.CustomInfo("Measurement Over Pins (Ref)") = mySplineEXT.Measurement_Over_Pins_Act_Max
            objCadPart.CustomInfo("Measurement Over Pins (Min)") = mySplineEXT.Measurement_Over_Pins_Act_Min
            objCadPart.CustomInfo("Pin Diameter") = mySplineEXT.Pin_Diameter
            ' Same "-" keys as the internal branch, filled with tooth-thickness limits in a
            ' different order; order does not matter since each key is set once.
            objCadPart.CustomInfo("-Min Actual") = mySplineEXT.Tooth_Thickness_Actual_Minimum
            objCadPart.CustomInfo("-Max Effective") = mySplineEXT.Tooth_Thickness_Effective_Maximum
            objCadPart.CustomInfo("-Max Actual") = mySplineEXT.Tooth_Thickness_Actual_Maximum
            objCadPart.CustomInfo("-Min Effective") = mySplineEXT.Tooth_Thickness_Effective_Minimum
            objCadPart.CustomInfo("Major Diameter") = mySplineEXT.Diameter_Major_Maximum
            ' External splines record both minor-diameter limits under separate keys, where the
            ' internal branch writes a single "Minor Diameter".
            objCadPart.CustomInfo("Minor Diameter (Min)") = mySplineEXT.Diameter_Minor_Minimum
            objCadPart.CustomInfo("Minor Diameter (Max)") = mySplineEXT.Diameter_Minor_Maximum

            objCadPart.CustomInfo("Form Diameter") = mySplineEXT.Diameter_True_Involute_Form
            ' Face_Width is written under an external-specific length key, so a part switched
            ' between spline types can carry both length keys.
            objCadPart.CustomInfo("External Spline Length") = mySplineEXT.Face_Width

        End If
    End Sub
#End Region ' Custom Properties
End Class
