Imports System.Math
Imports System.Runtime.Serialization.Formatters.Soap
Imports System.Threading

Partial Module CadRoutines
    ''' <summary>
    ''' Writes the design, tolerance, inspection and material values of one modelled component onto
    ''' objCadPart as named custom properties. Every key starts with PreString. Action and the
    ''' "str"/"bln" type tag are passed through to SetCustomInfo unchanged. Only the first branch
    ''' whose TypeOf test matches is run. A component of any other type gets only the version
    ''' property.
    ''' </summary>
    Public Sub ProcessCustomProperty(objComponent As Object, objCadPart As Object, PreString As String, strPostString As String, Action As String)
        frmGearTrax.DrawStatusText("Writing custom property")
        ' Decimal_Places is saved here and put back as the last step of the sub, so the caller
        ' sees the value it had on entry. The restore is reached only when every write above it
        ' returns normally.
        Dim objOldOptions As Options.enmDecimalPlaces = objOptions.Decimal_Places
        ' This flag is cleared before any property is written, and nothing in this sub sets it
        ' back.
        frmGearTrax.blnCreatingModel = False
        ' The version is written first and for every component, including types that match none of
        ' the branches below.
        SetCustomInfo(objCadPart, PreString & "GearTrax Version", "str", My.Application.Info.Version.ToString, 0, Action)
        '----------------------------------Gear-----------------------------------
        If TypeOf objComponent Is Spur Then
            ' The mate is chosen by reference, not by name. If this gear is objSpurGear2, its mate
            ' is objSpurGear1. Any other spur, including one that is neither global gear, is
            ' paired with objSpurGear2. Every key starting with "mg" holds the mate's value, not
            ' this gear's.
            Dim objSpur01 As Spur = objComponent
            ' objSpur02 is only read in this branch, and every key that starts with mg takes its
            ' value from it.
            Dim objSpur02 As Spur
            If objSpur01 Is objSpurGear2 Then
                objSpur02 = objSpurGear1
            Else
                objSpur02 = objSpurGear2
            End If
            ' ProductType is a fixed literal per branch. Only the ACME, cycloidal and elliptical
            ' branches add strPostString to it.
            SetCustomInfo(objCadPart, PreString & "ProductType", "str", "Spur/Helical", 0, Action)
            ' Enum values are written by their member name through ToString, not as numbers.
            SetCustomInfo(objCadPart, PreString & "Gear Standard", "str", objSpur01.Gear_Standard.ToString, 0, Action)
            ' External_Internal_Rack is read again further down to choose between the Over and
            ' Between measurement keys. The type text written here and the measurement keys chosen
            ' there come from the same property.
            SetCustomInfo(objCadPart, PreString & "Gear Type", "str", objSpur01.External_Internal_Rack.ToString, 0, Action)
            ' The mate's rack type is stored next to this gear's own type, so one part carries
            ' both sides of the mesh.
            SetCustomInfo(objCadPart, PreString & "mgGear Type", "str", objSpur02.External_Internal_Rack.ToString, 0, Action)
            ' strName is passed through with no conversion, unlike the numeric values around it,
            ' which go through ToString or CType.
            SetCustomInfo(objCadPart, PreString & "Name", "str", objSpur01.strName, 0, Action)
            ' LengthUnits is also passed unconverted. No spur value has the units text appended,
            ' so a reader must pair each number with this key to know its unit.
            SetCustomInfo(objCadPart, PreString & "Units", "str", objSpur01.LengthUnits, 0, Action)
            ' CType turns the tooth count into plain digits. For example, 24 teeth become "24".
            SetCustomInfo(objCadPart, PreString & "Number of Teeth", "str", CType(objSpur01.intNumberOfTeeth, String), 0, Action)
            ' Together with this gear's own count, the mate's count lets the ratio be read from
            ' one part. For example, 20 and 40 teeth give 40 / 20 = 2.
            SetCustomInfo(objCadPart, PreString & "mgNumber of Teeth", "str", CType(objSpur02.intNumberOfTeeth, String), 0, Action)
            ' Transverse and normal diametral pitch are both written whatever the helix angle is.
            ' The spur-or-helical test further down does not gate them.
            SetCustomInfo(objCadPart, PreString & "Diametral Pitch", "str", objSpur01.Pitch_Diametral.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Normal Diametral Pitch", "str", objSpur01.Pitch_Diametral_Normal.ToString, 0, Action)
            ' Module is formatted with the gear's own strDecimals pattern. Most other values here
            ' use the property's ToString instead.
            SetCustomInfo(objCadPart, PreString & "Module", "str", Format(objSpur01.dblModule, objSpur01.strDecimals), 0, Action)
            ' Normal_Module goes through ToString rather than the strDecimals pattern used for
            ' Module. The two module keys can therefore show different numbers of decimals for
            ' values of the same size.
            SetCustomInfo(objCadPart, PreString & "Normal Module", "str", objSpur01.Normal_Module.ToString, 0, Action)
            ' Transverse and normal pressure angles are written from this gear only. No mg
            ' pressure angle key is written in this branch.
            SetCustomInfo(objCadPart, PreString & "Pressure Angle", "str", objSpur01.Pressure_Angle.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Normal Pressure Angle", "str", objSpur01.Pressure_Angle_Normal.ToString, 0, Action)
            ' The pitch, base, form, minor and major diameters are this gear's own values, and
            ' none of them has an mg counterpart.
            SetCustomInfo(objCadPart, PreString & "Pitch Diameter", "str", objSpur01.Diameter_Pitch.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Base Diameter", "str", objSpur01.Diameter_Base.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Form Diameter", "str", objSpur01.Diameter_True_Involute_Form.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Minor Diameter", "str", objSpur01.Diameter_Minor.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Major Diameter", "str", objSpur01.Diameter_Major.ToString, 0, Action)
            ' This gear's own addendum and dedendum are written for every standard. Under
            ' Free_Form the mate's pair is added below under mg keys.
            SetCustomInfo(objCadPart, PreString & "Addendum", "str", objSpur01.Addendum.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Dedendum", "str", objSpur01.Dedendum.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Whole Depth", "str", objSpur01.Whole_Depth.ToString, 0, Action)
            ' Both transverse and normal tooth thickness go out here. The helical case further
            ' down writes the normal value once more under a reference key.
            SetCustomInfo(objCadPart, PreString & "Tooth Thickness", "str", objSpur01.Tooth_Thickness.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Tooth Thickness Normal", "str", objSpur01.Tooth_Thickness_Normal.ToString, 0, Action)
            ' Fillet_Radius is written for every standard, while Coefficient Fillet appears only
            ' under Custom_Coefficients.
            SetCustomInfo(objCadPart, PreString & "Fillet Radius", "str", objSpur01.Fillet_Radius.ToString, 0, Action)
            ' Face width is written for both gears here, ahead of the block of paired values
            ' further down.
            SetCustomInfo(objCadPart, PreString & "Face Width", "str", objSpur01.Face_Width.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "mgFace Width", "str", objSpur02.Face_Width.ToString, 0, Action)
            ' This key reads Diameter_True_Involute_Form, the same property already written under
            ' Form Diameter, so the two keys hold the same value.
            SetCustomInfo(objCadPart, PreString & "Diameter True Involute Form", "str", objSpur01.Diameter_True_Involute_Form.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "BlankOD", "str", objSpurGear2.Blank_OD_of_Internal_Gear.ToString, 0, Action)

            ' The standard decides which extra keys appear. Custom_Coefficients writes this gear's
            ' three coefficients. Free_Form writes the mate's tooth-form values, so the mate's
            ' free-form shape is on this part too. Every other standard writes neither set.
            Select Case objSpur01.Gear_Standard
                Case Spur.Standards.Custom_Coefficients
                    ' Under Custom_Coefficients only this gear's three coefficients are written.
                    ' This branch writes no mg key for addendum, clearance or fillet coefficients.
                    SetCustomInfo(objCadPart, PreString & "Coefficient Addendum", "str", objSpur01.Coefficient_Addendum.ToString, 0, Action)
                    SetCustomInfo(objCadPart, PreString & "Coefficient Clearance", "str", objSpur01.Coefficient_Clearance.ToString, 0, Action)
                    SetCustomInfo(objCadPart, PreString & "Coefficient Fillet", "str", objSpur01.Coefficient_Fillet.ToString, 0, Action)
                Case Spur.Standards.Free_Form
                    ' This gear's own addendum, dedendum, normal thickness, fillet radius and form
                    ' diameter were already written above. Under Free_Form the part therefore
                    ' holds both sides of all five values.
                    SetCustomInfo(objCadPart, PreString & "mgAddendum", "str", objSpur02.Addendum.ToString, 0, Action)
                    SetCustomInfo(objCadPart, PreString & "mgDedendum", "str", objSpur02.Dedendum.ToString, 0, Action)
                    SetCustomInfo(objCadPart, PreString & "mgTooth Thickness Normal", "str", objSpur02.Tooth_Thickness_Normal.ToString, 0, Action)
                    SetCustomInfo(objCadPart, PreString & "mgFillet Radius", "str", objSpur02.Fillet_Radius.ToString, 0, Action)
                    SetCustomInfo(objCadPart, PreString & "mgDiameter True Involute Form", "str", objSpur02.Diameter_True_Involute_Form.ToString, 0, Action)
            End Select
            ' The flag is stored as the text "True" or "False" with the "str" tag. The sprocket
            ' and pulley branches use the "bln" tag for their flags.
            If objSpur01.Manufacturing_Method = Spur.ManufacturingMethod.Full_Fillet_Radius Then
                ' The literal "True" is written only for Full_Fillet_Radius.
                SetCustomInfo(objCadPart, PreString & "Full Fillet Radius", "str", "True", 0, Action)
            Else
                ' Every other Manufacturing_Method value falls to this Else and writes "False".
                SetCustomInfo(objCadPart, PreString & "Full Fillet Radius", "str", "False", 0, Action)
            End If
            ' From here on, most values are written as pairs: this gear's value under the plain
            ' key and the mate's value under the "mg" key.
            SetCustomInfo(objCadPart, PreString & "Hob Protuberance", "str", objSpur01.Hob_Protuberance.ToString, 0, Action)
            ' Hob protuberance is kept for both gears, so each side's value can be read from this
            ' one part.
            SetCustomInfo(objCadPart, PreString & "mgHob Protuberance", "str", objSpur02.Hob_Protuberance.ToString, 0, Action)
            ' Circular pitch has no mg copy. It is written from this gear alone.
            SetCustomInfo(objCadPart, PreString & "Circular Pitch", "str", objSpur01.Circular_Pitch.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Backlash", "str", objSpur01.Backlash.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "mgBacklash", "str", objSpur02.Backlash.ToString, 0, Action)
            ' The modification amount is written for this gear only, while its coefficient is
            ' written under both the plain key and the mg key.
            SetCustomInfo(objCadPart, PreString & "Addendum Modification", "str", objSpur01.Addendum_Modification.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Addendum Modification Coefficient", "str", objSpur01.Addendum_Modification_Coefficient.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "mgAddendum Modification Coefficient", "str", objSpur02.Addendum_Modification_Coefficient.ToString, 0, Action)
            ' Helix_Angle is written here as it stands. The spur-or-helical choice further down
            ' tests a different property, dblHelicalAngle, so the value stored under this key is
            ' not the one that decides between pin and ball keys.
            SetCustomInfo(objCadPart, PreString & "Helix Angle", "str", objSpur01.Helix_Angle.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Helix Direction", "str", objSpur01.Helix_Direction.ToString, 0, Action)
            ' Helix angle, direction and lead are written even for a spur gear, because no test on
            ' the angle comes before them.
            SetCustomInfo(objCadPart, PreString & "Lead", "str", objSpur01.Lead.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Topping Adjustment", "str", objSpur01.Topping_Adjustment.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "mgTopping Adjustment", "str", objSpur02.Topping_Adjustment.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Tooth Tip Radius", "str", objSpur01.Tooth_Tip_Radius.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "mgTooth Tip Radius", "str", objSpur02.Tooth_Tip_Radius.ToString, 0, Action)
            ' The AGMA class and code thickness for this gear are written first, and the mate's
            ' two keys follow as a group rather than one after each of this gear's keys.
            SetCustomInfo(objCadPart, PreString & "AGMA Quality Class", "str", objSpur01.AGMA_Class.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Code Tooth Thickness", "str", objSpur01.Code_Tooth_Thickness.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "mgAGMA Quality Class", "str", objSpur02.AGMA_Class.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "mgCode Tooth Thickness", "str", objSpur02.Code_Tooth_Thickness.ToString, 0, Action)
            ' These inspection and tolerance values are passed as they are, without a ToString
            ' call.
            SetCustomInfo(objCadPart, PreString & "Radial Runout", "str", objSpur01.Radial_Runout, 0, Action)
            ' Each tolerance value from here down to the single pitch deviation is read from
            ' objSpur01 only. None of them has an mg key.
            SetCustomInfo(objCadPart, PreString & "Pitch Variation", "str", objSpur01.Pitch_Variation, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Profile", "str", objSpur01.Profile, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Tooth Alignment", "str", objSpur01.Tooth_Alignment, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Total Composite", "str", objSpur01.Total_Composite, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Tooth to Tooth Composite", "str", objSpur01.Tooth_to_Tooth_Composite, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Tolerance Tooth Thickness", "str", objSpur01.Tolerance_Tooth_Thickness, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Cumulative Pitch Deviation Tolerance", "str", objSpur01.Cumulative_Pitch_Deviation_Tolerance, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Diameter Tolerance", "str", objSpur01.Diameter_Tolerance, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Helix Form Tolerance", "str", objSpur01.Helix_Form_Tolerance, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Helix Slope Tolerance", "str", objSpur01.Helix_Slope_Tolerance, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Helix Tolerance Total", "str", objSpur01.Helix_Tolerance_Total, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Profile Form Tolerance", "str", objSpur01.Profile_Form_Tolerance, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Profile Slope Tolerance", "str", objSpur01.Profile_Slope_Tolerance, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Profile Tolerance Total", "str", objSpur01.Profile_Tolerance_Total, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Single Flank Composite Tolerance T2T", "str", objSpur01.Single_Flank_Composite_Tolerance_T2T, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Single Flank Composite Tolerance Total", "str", objSpur01.Single_Flank_Composite_Tolerance_Total, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Single Pitch Deviation Tolerance", "str", objSpur01.Single_Pitch_Deviation_Tolerance, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Gear Tooth Quality", "str", objSpur01.intDINGearToothQuality.ToString, 0, Action)
            ' Series allowance and tolerance are written for this gear and then for the mate under
            ' the mg keys.
            SetCustomInfo(objCadPart, PreString & "Series Allowance", "str", objSpur01.Series_Allowance.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Series Tolerance", "str", objSpur01.Series_Tolerance.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "mgGear Tooth Quality", "str", objSpur02.intDINGearToothQuality.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "mgSeries Allowance", "str", objSpur02.Series_Allowance.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "mgSeries Tolerance", "str", objSpur02.Series_Tolerance.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Tooth Thickness Tolerance", "str", objSpur01.Tooth_Thickness_Tolerance.ToString, 0, Action)
            ' The upper thickness allowance has no mg counterpart.
            SetCustomInfo(objCadPart, PreString & "Upper Tooth Thickness Allowance", "str", objSpur01.Upper_Tooth_Thickness_Allowance.ToString, 0, Action)

            ' The angle is rounded to 4 decimals before the test. Any helix angle with magnitude
            ' below 0.00005 counts as zero and gets pin keys; for example 0.00004 rounds to 0. Any
            ' larger angle, such as 0.0001, gets ball keys plus the helical reference values.
            If Math.Round(objSpur01.dblHelicalAngle, 4) = 0 Then
                ' Only External and Internal write the Min/Max pair. Any other value of
                ' External_Internal_Rack writes no measurement pair, but the pin or ball diameter
                ' below is still written.
                If objSpur01.External_Internal_Rack = Spur.ExternalInternalRack.External Then
                    ' Min reads Measurement_Over_Under_Pin_Minimum, and Max reads
                    ' Measurement_Over_Under_Pin.
                    SetCustomInfo(objCadPart, PreString & "Measurement Over Pins - Min", "str", objSpur01.Measurement_Over_Under_Pin_Minimum.ToString, 0, Action)
                    ' For an external gear the keys say Over Pins. Min and Max read two different
                    ' properties, so this code does not require either value to be the smaller
                    ' one.
                    SetCustomInfo(objCadPart, PreString & "Measurement Over Pins - Max", "str", objSpur01.Measurement_Over_Under_Pin.ToString, 0, Action)
                ElseIf objSpur01.External_Internal_Rack = Spur.ExternalInternalRack.Internal Then
                    ' An internal gear uses Between in the key text instead of Over, but reads the
                    ' same two properties as the external case.
                    SetCustomInfo(objCadPart, PreString & "Measurement Between Pins - Min", "str", objSpur01.Measurement_Over_Under_Pin_Minimum.ToString, 0, Action)
                    SetCustomInfo(objCadPart, PreString & "Measurement Between Pins - Max", "str", objSpur01.Measurement_Over_Under_Pin.ToString, 0, Action)
                End If
                ' This is written for every helix angle that rounds to zero, whatever the gear
                ' type.
                SetCustomInfo(objCadPart, PreString & "Pin Diameter", "str", objSpur01.Pin_Diameter.ToString, 0, Action)

            Else
                ' The helical case repeats the spur choice with Balls in the key names. A helical
                ' gear gets no Pins measurement keys from this choice.
                If objSpur01.External_Internal_Rack = Spur.ExternalInternalRack.External Then
                    SetCustomInfo(objCadPart, PreString & "Measurement Over Balls - Min", "str", objSpur01.Measurement_Over_Under_Pin_Minimum.ToString, 0, Action)
                    SetCustomInfo(objCadPart, PreString & "Measurement Over Balls - Max", "str", objSpur01.Measurement_Over_Under_Pin.ToString, 0, Action)
                ElseIf objSpur01.External_Internal_Rack = Spur.ExternalInternalRack.Internal Then
                    ' Between Balls is the internal form of the ball keys. A gear that is neither
                    ' External nor Internal gets neither pair here either.
                    SetCustomInfo(objCadPart, PreString & "Measurement Between Balls - Min", "str", objSpur01.Measurement_Over_Under_Pin_Minimum.ToString, 0, Action)
                    SetCustomInfo(objCadPart, PreString & "Measurement Between Balls - Max", "str", objSpur01.Measurement_Over_Under_Pin.ToString, 0, Action)
                End If
                ' For helical gears, the ball diameter comes from the same Pin_Diameter property
                ' that spur gears use.
                SetCustomInfo(objCadPart, PreString & "Ball Diameter", "str", objSpur01.Pin_Diameter.ToString, 0, Action)
                SetCustomInfo(objCadPart, PreString & "Tooth Thickness", "str", objSpur01.Tooth_Thickness.ToString, 0, Action)
                ' These reference values are written only for helical gears. They repeat values
                ' already written above, under keys whose names mark them as reference dimensions.
                SetCustomInfo(objCadPart, PreString & "Helical Angle - Ref", "str", objSpur01.Helix_Angle.ToString, 0, Action)
                SetCustomInfo(objCadPart, PreString & "Hand of Helix", "str", objSpur01.Helix_Direction.ToString, 0, Action)
                SetCustomInfo(objCadPart, PreString & "Pitch Diameter - Ref", "str", objSpur01.Diameter_Pitch.ToString, 0, Action)
                SetCustomInfo(objCadPart, PreString & "Base Diameter - Ref", "str", objSpur01.Diameter_Base.ToString, 0, Action)
                ' This long key holds Tooth_Thickness_Normal, the value already written under
                ' Tooth Thickness Normal.
                SetCustomInfo(objCadPart, PreString & "Actl Circ Tooth THK - Norm at Pitch Dia", "str", objSpur01.Tooth_Thickness_Normal.ToString, 0, Action)
            End If

            ' The span and chordal measurements are written for both spur and helical gears.
            SetCustomInfo(objCadPart, PreString & "Span Measurement", "str", objSpur01.Span_Measurement.ToString, 0, Action)
            ' The span minimum is read from its own property and is not derived here from the span
            ' measurement.
            SetCustomInfo(objCadPart, PreString & "Span Measurement Minimum", "str", objSpur01.Span_Measurement_Minimum.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Span Measurement Teeth to Gage Over", "str", objSpur01.Span_Measurement_Teeth_to_Gage_Over.ToString, 0, Action)
            ' Chordal height, reference circle and thickness come from three separate properties,
            ' and nothing here derives one from another.
            SetCustomInfo(objCadPart, PreString & "Chordal Tooth Height", "str", objSpur01.Chordal_Tooth_Height.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Chordal Tooth Reference Circle", "str", objSpur01.Chordal_Tooth_Reference_Circle.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Chordal Tooth Thickness", "str", objSpur01.Chordal_Tooth_Thickness.ToString, 0, Action)

            ' The test-master and test-radius values are passed without ToString.
            SetCustomInfo(objCadPart, PreString & "Test Master Gear Pitch Diameter", "str", objSpur01.Test_Master_Gear_Pitch_Diameter, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Test Radius Max Tooth Thickness", "str", objSpur01.Test_Radius_Max, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Test Radius Min Tooth Thickness", "str", objSpur01.Test_Radius_Min, 0, Action)

            ' The key text becomes the property name exactly as written, including its spelling.
            ' The bevel and worm branches use the same text, so all three product types share this
            ' property name.
            SetCustomInfo(objCadPart, PreString & "Compressive Yeild Strength PSI", "str", objSpur01.Compressive_Yield_Strength_PSI, 0, Action)
            ' Material goes through ToString. The strength and elasticity values around it are
            ' passed unconverted and keep whatever type their properties have.
            SetCustomInfo(objCadPart, PreString & "Material", "str", objSpur01.Material.ToString, 0, Action)
            ' The value comes from a property that carries KSI in its name, but the key has no
            ' unit in it, unlike the PSI keys beside it.
            SetCustomInfo(objCadPart, PreString & "Modulus of Elasticity", "str", objSpur01.Modulus_of_Elasticity_KSI, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Poissons Ratio", "str", objSpur01.Poissons_Ratio, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Safe Bending Strength PSI", "str", objSpur01.Safe_Bending_Strength_PSI, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Shrinkage Rate", "str", objSpur01.Shrinkage_Rate, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Tensile Strength Ultimate PSI", "str", objSpur01.Tensile_Strength_Ultimate_PSI, 0, Action)
            ' The A and B profile modification sets each write amount, diameter, length and type
            ' in the same order, so their keys differ only by APL or BPL.
            SetCustomInfo(objCadPart, PreString & "Modification Profile APL Amount", "str", objSpur01.Modification_Profile_APL_Amount.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Modification Profile APL Diameter", "str", objSpur01.Modification_Profile_APL_Diameter.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Modification Profile APL Length", "str", objSpur01.Modification_Profile_APL_Length.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Modification Profile APL Type", "str", objSpur01.Modification_Profile_APL_Type.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Modification Profile BPL Amount", "str", objSpur01.Modification_Profile_BPL_Amount.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Modification Profile BPL Diameter", "str", objSpur01.Modification_Profile_BPL_Diameter.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Modification Profile BPL Length", "str", objSpur01.Modification_Profile_BPL_Length.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Modification Profile BPL Type", "str", objSpur01.Modification_Profile_BPL_Type.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Gear Tooth Quality", "str", objSpur01.Gear_Tooth_Quality.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Series Allowance", "str", objSpur01.Series_Allowance.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Series Tolerance", "str", objSpur01.Series_Tolerance.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Tooth Thickness Tolerance", "str", objSpur01.Tooth_Thickness_Tolerance.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Upper Tooth Thickness Allowance", "str", objSpur01.Upper_Tooth_Thickness_Allowance.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Center Distance Extension", "str", objAPSpurGear2.Center_Distance_Extension.ToString, 0, Action)
            ' Every branch of this sub writes ProductType, Units, Name and InternalID. These four
            ' keys exist on every part whose component matches a branch.
            SetCustomInfo(objCadPart, PreString & "InternalID", "str", objSpur01.strInternalID, 0, Action)
            ' The crowning keys are written from this gear only. The worm branch writes Crowning
            ' Drop under the same key text.
            SetCustomInfo(objCadPart, PreString & "Crowning Type", "str", objSpur01.Crowning_Type.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Crowning Drop", "str", objSpur01.Crowning_Drop.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Crowning Radius", "str", objSpur01.Crowning_Radius.ToString, 0, Action)
            ' This key uses an underscore where the other keys use spaces. The text is stored
            ' exactly, so a lookup must use Crowning_Sketches.
            SetCustomInfo(objCadPart, PreString & "Crowning_Sketches", "str", objSpur01.Crowning_Sketches.ToString, 0, Action)
            '------------------------------------------------Bevel Gear-----------------------------------------------------------------
        ElseIf TypeOf objComponent Is Bevel Then
            ' Assigning the Object to a Bevel with no cast compiles only with Option Strict Off.
            ' The TypeOf test above has already checked the type.
            Dim objBevel01 As Bevel = objComponent
            Dim objBevel02 As Bevel
            ' The identity tests come before the name tests, so a default bevel is paired by
            ' reference even if its strName is one of the edit-form names.
            If objBevel01 Is DefaultGTX.objBevel01 Then
                objBevel02 = DefaultGTX.objBevel02
            ElseIf objBevel01 Is DefaultGTX.objBevel02 Then
                objBevel02 = DefaultGTX.objBevel01
            ElseIf objBevel01.strName = "myBevelEdit01" Then
                objBevel02 = frmCadEditModelsGTX.myBevelEdit02
            ElseIf objBevel01.strName = "myBevelEdit02" Then
                objBevel02 = frmCadEditModelsGTX.myBevelEdit01
            End If

            ' Bevel keys follow the spur layout: this gear's value under the plain key and the
            ' mate's under "mg". Bevel-only quantities such as cone angles and mounting distance
            ' are added.
            SetCustomInfo(objCadPart, PreString & "ProductType", "str", "Bevel", 0, Action)
            ' In this branch Units is written before Name, the reverse of the spur order. Each key
            ' is stored independently of the others.
            SetCustomInfo(objCadPart, PreString & "Units", "str", objBevel01.LengthUnits, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Name", "str", objBevel01.strName, 0, Action)
            ' Tooth counts are written for both bevel gears. For example, 15 and 45 teeth give a 3
            ' to 1 pair.
            SetCustomInfo(objCadPart, PreString & "Number of Teeth", "str", CType(objBevel01.intNumberOfTeeth, String), 0, Action)
            SetCustomInfo(objCadPart, PreString & "mgNumber of Teeth", "str", CType(objBevel02.intNumberOfTeeth, String), 0, Action)
            ' A bevel gear writes one diametral pitch and one module, with no normal-pitch or
            ' normal-module keys as the spur branch has.
            SetCustomInfo(objCadPart, PreString & "Diametral Pitch", "str", objBevel01.Diametral_Pitch.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Module", "str", objBevel01.Modular.ToString, 0, Action)
            ' Bevel type and manufacturing method go out as enum member names. The spur branch
            ' writes no Manufacturing Method key, only its Full Fillet Radius flag.
            SetCustomInfo(objCadPart, PreString & "Bevel Type", "str", objBevel01.Bevel_Type.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Manufacturing Method", "str", objBevel01.Manufacturing_Method.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Pressure Angle", "str", objBevel01.Pressure_Angle.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Pitch Diameter", "str", objBevel01.Diameter_Pitch.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Addendum", "str", objBevel01.Addendum.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Dedendum", "str", objBevel01.Dedendum.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Whole Depth", "str", objBevel01.Whole_Depth.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Tooth Thickness", "str", objBevel01.Tooth_Thickness.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Fillet Radius", "str", objBevel01.Fillet_Radius.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Circular Pitch", "str", objBevel01.Circular_Pitch.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Backlash", "str", objBevel01.Backlash.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Addendum Modification", "str", objBevel01.Addendum_Modification.ToString, 0, Action)
            ' The value comes from Coefficient_Addendum_Modification but is stored under the key
            ' text the spur branch uses. Both product types can therefore be read with one key
            ' name.
            SetCustomInfo(objCadPart, PreString & "Addendum Modification Coefficient", "str", objBevel01.Coefficient_Addendum_Modification.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "mgAddendum Modification Coefficient", "str", objBevel02.Coefficient_Addendum_Modification.ToString, 0, Action)
            ' The key text contains a comma and is stored as written. Spiral_Direction goes out as
            ' its enum member name.
            SetCustomInfo(objCadPart, PreString & "Hand of Spiral, Pinion", "str", objBevel01.Spiral_Direction.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Spiral Angle", "str", objBevel01.Spiral_Angle.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "K Factor", "str", objBevel01.K_Factor.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Face Width", "str", objBevel01.Face_Width.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "mgFace Width", "str", objBevel02.Face_Width.ToString, 0, Action)
            ' Back Lash, with a space, carries this gear's backlash and the mate's. The Backlash
            ' key above holds this gear's value alone.
            SetCustomInfo(objCadPart, PreString & "Back Lash", "str", objBevel01.Backlash.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "mgBack Lash", "str", objBevel02.Backlash.ToString, 0, Action)
            ' Crown-to-back is written for both bevel gears.
            SetCustomInfo(objCadPart, PreString & "CrowntoBack", "str", objBevel01.Crown_To_Back.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "mgCrowntoBack", "str", objBevel02.Crown_To_Back.ToString, 0, Action)
            ' Pitch, face and root angles are written for this gear only, with no mg keys.
            SetCustomInfo(objCadPart, PreString & "Pitch Angle", "str", objBevel01.Angle_Pitch.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Face Angle", "str", objBevel01.Angle_Face.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Root Angle", "str", objBevel01.Angle_Root.ToString, 0, Action)
            ' For a bevel pair, the shaft angle equals the sum of the two pitch angles. For
            ' example, pitch angles of 45 and 45 give a shaft angle of 90.
            SetCustomInfo(objCadPart, PreString & "Shaft Angle", "str", objBevel01.Angles_Sum_of_Pitch, 0, Action)
            ' Web thickness is passed unconverted for both gears, unlike the ToString values
            ' around it.
            SetCustomInfo(objCadPart, PreString & "Web Thickness", "str", objBevel01.Web_Thickness, 0, Action)
            SetCustomInfo(objCadPart, PreString & "mgWeb Thickness", "str", objBevel02.Web_Thickness, 0, Action)
            ' Mounting distance, apex-to-crown and outer cone distance are written from this gear
            ' only.
            SetCustomInfo(objCadPart, PreString & "Mounting Distance", "str", objBevel01.Mounting_Distance.ToString, 0, Action)
            ' The key reads "Pitch Apex to Crown", but the value comes from Crown_To_Apex.
            SetCustomInfo(objCadPart, PreString & "Pitch Apex to Crown", "str", objBevel01.Crown_To_Apex.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Outer Cone Distance", "str", objBevel01.Outer_Cone_Distance.ToString, 0, Action)
            ' The AGMA class key uses the same text as the spur branch, so one lookup serves both
            ' product types.
            SetCustomInfo(objCadPart, PreString & "AGMA Quality Class", "str", objBevel01.AGMA_Class.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Compressive Yeild Strength PSI", "str", objBevel01.Compressive_Yield_Strength_PSI, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Material", "str", objBevel01.Material.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Modulus of Elasticity", "str", objBevel01.Modulus_of_Elasticity_KSI, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Poissons Ratio", "str", objBevel01.Poissons_Ratio, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Safe Bending Strength PSI", "str", objBevel01.Safe_Bending_Strength_PSI, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Shrinkage Rate", "str", objBevel01.Shrinkage_Rate, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Tensile Strength Ultimate PSI", "str", objBevel01.Tensile_Strength_Ultimate_PSI, 0, Action)
            ' The bevel's crowning values go under Lead Crowning keys, not under the Crowning keys
            ' the spur branch uses. A reader must look under different names for each product
            ' type.
            SetCustomInfo(objCadPart, PreString & "Lead Crowning Type", "str", objBevel01.Lead_Crowning_Type.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Lead Crowning Drop", "str", objBevel01.Lead_Crowning_Drop.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Lead Crowning Radius", "str", objBevel01.Lead_Crowning_Radius.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "InternalID", "str", objBevel01.strInternalID, 0, Action)
            '-----------------------------------------------Sprocket------------------------------------------------------------
        ElseIf TypeOf objComponent Is Sprocket Then
            ' Sprocket, belt pulley and gear-belt parts have no mate lookup. Every key holds only
            ' this component's own values.
            Dim objSprocket As Sprocket = objComponent
            SetCustomInfo(objCadPart, PreString & "ProductType", "str", "Sprocket", 0, Action)
            SetCustomInfo(objCadPart, PreString & "Units", "str", objSprocket.LengthUnits, 0, Action)
            ' The count goes through ToString, which turns a whole number into plain digits. For
            ' example, 18 becomes "18".
            SetCustomInfo(objCadPart, PreString & "Number of Teeth", "str", objSprocket.intNumberofTeeth.ToString, 0, Action)
            ' Chain pitch is passed unconverted, while the pitch diameter after it goes through
            ' ToString.
            SetCustomInfo(objCadPart, PreString & "Chain Pitch", "str", objSprocket.Chain_Pitch, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Pitch Diameter", "str", objSprocket.Diameter_Pitch.ToString, 0, Action)
            ' Chain number and roller diameter go through ToString, so the stored text is whatever
            ' those properties produce.
            SetCustomInfo(objCadPart, PreString & "Chain Number", "str", objSprocket.Chain_Number.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Diameter Roller", "str", objSprocket.Roller_Diameter.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Sprocket Width", "str", objSprocket.Sprocket_Width.ToString, 0, Action)
            ' Boolean flags use the "bln" tag. Their value is the text from Boolean.ToString,
            ' which is "True" or "False".
            SetCustomInfo(objCadPart, PreString & "Pointed Tooth", "bln", objSprocket.Pointed_Tooth.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Double Pitch Single Duty", "bln", objSprocket.Double_Pitch_Single_Duty.ToString, 0, Action)
            ' The strand count is converted with ToString. For example, 2 strands are stored as
            ' "2".
            SetCustomInfo(objCadPart, PreString & "Number of Strands", "str", objSprocket.intNumberOfStrands.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Series", "str", objSprocket.Chain_Series.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "InternalID", "str", objSprocket.strInternalID, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Name", "str", objSprocket.strName, 0, Action)
            '-----------------------------------------------Belt Pulley------------------------------------------------------------
        ElseIf TypeOf objComponent Is BeltPulley Then
            Dim objBeltPulley As BeltPulley = objComponent
            SetCustomInfo(objCadPart, PreString & "ProductType", "str", "Belt Pulley", 0, Action)
            SetCustomInfo(objCadPart, PreString & "Units", "str", objBeltPulley.LengthUnits, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Pitch Diameter", "str", objBeltPulley.Diameter_Pitch.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Pulley OD", "str", objBeltPulley.Pulley_OD.ToString, 0, Action)
            ' A pulley records grooves rather than teeth, so this branch writes no Number of Teeth
            ' key.
            SetCustomInfo(objCadPart, PreString & "Number of Grooves", "str", objBeltPulley.intNumberOfGrooves.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Belt Section", "str", objBeltPulley.Belt_Section.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Deep Groove", "bln", objBeltPulley.Deep_Groove.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "InternalID", "str", objBeltPulley.strInternalID, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Name", "str", objBeltPulley.strName, 0, Action)
            '-----------------------------------------------Gear Belt------------------------------------------------------------
        ElseIf TypeOf objComponent Is GearBelt Then
            Dim objGearBelt As GearBelt = objComponent
            ' The label is "Gear Belt Pulley", although the type tested is GearBelt.
            SetCustomInfo(objCadPart, PreString & "ProductType", "str", "Gear Belt Pulley", 0, Action)
            SetCustomInfo(objCadPart, PreString & "Units", "str", objGearBelt.LengthUnits, 0, Action)
            ' Belt pitch and belt width are both written through ToString.
            SetCustomInfo(objCadPart, PreString & "Belt Pitch", "str", objGearBelt.Belt_Pitch.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Belt Width", "str", objGearBelt.Belt_Width.ToString, 0, Action)
            ' Unlike the BeltPulley branch, this type writes Number of Teeth as well as a pitch
            ' diameter.
            SetCustomInfo(objCadPart, PreString & "Number of Teeth", "str", objGearBelt.intNumberOfTeeth.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Pitch Diameter", "str", objGearBelt.Diameter_Pitch.ToString, 0, Action)
            ' Unlike the sprocket and pulley flags, Flanged is written with the "str" tag.
            SetCustomInfo(objCadPart, PreString & "Flanged", "str", objGearBelt.Flange_Creation.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "InternalID", "str", objGearBelt.strInternalID, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Name", "str", objGearBelt.strName, 0, Action)
            '-----------------------------------------------WormGearSet------------------------------------------------------------
        ElseIf TypeOf objComponent Is WormGearSet Then
            ' A worm set is one object that holds both worm and wheel values. The two sides are
            ' told apart by the words Worm, Gear or Wheel in the key name, not by the "mg" prefix.
            Dim objWormGearSet As WormGearSet = objComponent
            SetCustomInfo(objCadPart, PreString & "ProductType", "str", "WormGearSet", 0, Action)
            SetCustomInfo(objCadPart, PreString & "Units", "str", objWormGearSet.LengthUnits, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Gear Standard", "str", objWormGearSet.Gear_Standard.ToString, 0, Action)
            ' Both the wheel's tooth count and the worm's thread count are stored, so the ratio is
            ' teeth over threads. For example, 40 teeth and 2 threads give 20.
            SetCustomInfo(objCadPart, PreString & "Number of Teeth", "str", objWormGearSet.intNumberOfTeeth.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Number of Threads", "str", objWormGearSet.intThreads.ToString, 0, Action)
            ' The two diametral pitch values are passed unconverted, while module and normal
            ' module below go through ToString.
            SetCustomInfo(objCadPart, PreString & "Diametral Pitch", "str", objWormGearSet.Diametral_Pitch, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Diametral Pitch Normal", "str", objWormGearSet.Diametral_Pitch_Normal, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Module", "str", objWormGearSet.Modular.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Module Normal", "str", objWormGearSet.Module_Normal.ToString, 0, Action)
            ' Transverse and normal pressure angles are written once for the whole set.
            SetCustomInfo(objCadPart, PreString & "Pressure Angle", "str", objWormGearSet.Pressure_Angle.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Pressure Angle Normal", "str", objWormGearSet.Pressure_Angle_Normal.ToString, 0, Action)
            ' Enveloping system, profile and gear system go out as enum member names.
            SetCustomInfo(objCadPart, PreString & "Enveloping System", "str", objWormGearSet.Enveloping_System.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "DIN 3972 Profile", "str", objWormGearSet.DIN_3972_Profile.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Gear System", "str", objWormGearSet.Gear_System.ToString, 0, Action)
            ' Pitch diameters are written for both sides, each under a key that ends with the
            ' side's name.
            SetCustomInfo(objCadPart, PreString & "Pitch Diameter Gear", "str", objWormGearSet.Diameter_Pitch_Gear.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Pitch Diameter Worm", "str", objWormGearSet.Diameter_Pitch_Worm.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Lead Gear", "str", objWormGearSet.Lead_Gear.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Lead Worm", "str", objWormGearSet.Lead_Worm.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Lead Worm Angle", "str", objWormGearSet.Lead_Worm_Angle.ToString, 0, Action)
            ' Addendum and dedendum are written for each side, but Whole Depth is one key for the
            ' set.
            SetCustomInfo(objCadPart, PreString & "Addendum Gear", "str", objWormGearSet.Addendum_Gear.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Dedendum Gear", "str", objWormGearSet.Dedendum_Gear.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Addendum Worm", "str", objWormGearSet.Addendum_Worm.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Dedendum Worm", "str", objWormGearSet.Dedendum_Worm.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Whole Depth", "str", objWormGearSet.Whole_Depth.ToString, 0, Action)
            ' Modification amount and coefficient are written for the wheel first and then for the
            ' worm.
            SetCustomInfo(objCadPart, PreString & "Addendum Modification Wheel", "str", objWormGearSet.Addendum_Modification_Wheel.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Addendum Modification Coefficient Wheel", "str", objWormGearSet.Addendum_Modification_Coefficient_Wheel.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Addendum Modification Worm", "str", objWormGearSet.Addendum_Modification_Worm.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Addendum Modification Coefficient Worm", "str", objWormGearSet.Addendum_Modification_Coefficient_Worm.ToString, 0, Action)
            ' Fillet radius is a single key for the whole set.
            SetCustomInfo(objCadPart, PreString & "Fillet Radius", "str", objWormGearSet.Fillet_Radius.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Direction Gear", "str", objWormGearSet.Direction_Gear.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Worm Gear Lead", "str", objWormGearSet.Lead_Gear.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Lead Worm", "str", objWormGearSet.Lead_Worm.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Worm Lead Angle", "str", objWormGearSet.Lead_Worm_Angle.ToString, 0, Action)
            ' The worm outside diameter is formatted with the set's strDecimals pattern rather
            ' than through a property's ToString.
            SetCustomInfo(objCadPart, PreString & "Worm Outside Diameter", "str", Format(objWormGearSet.dblWormOD, objWormGearSet.strDecimals), 0, Action)
            ' Worm length and wheel face width use different key patterns, Length Worm and Face
            ' Width Gear, so neither can be found by swapping one word.
            SetCustomInfo(objCadPart, PreString & "Length Worm", "str", objWormGearSet.Length_Worm.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Face Width Gear", "str", objWormGearSet.Face_Width.ToString, 0, Action)
            ' Gear_Outside_Diameter goes through ToString, while the worm outside diameter above
            ' uses strDecimals. The two outside diameters can therefore differ in their decimals.
            SetCustomInfo(objCadPart, PreString & "Gear Outside Diameter", "str", objWormGearSet.Gear_Outside_Diameter.ToString, 0, Action)
            ' Contact ratio and center distance belong to the pair and are written once.
            SetCustomInfo(objCadPart, PreString & "Contact Ratio", "str", objWormGearSet.Contact_Ratio.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Center Distance", "str", objWormGearSet.Center_Distance.ToString, 0, Action)
            ' Backlash is written for each side under keys ending in Gear and Worm.
            SetCustomInfo(objCadPart, PreString & "Backlash Gear", "str", objWormGearSet.Backlash_Gear.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Backlash Worm", "str", objWormGearSet.Backlash_Worm.ToString, 0, Action)
            ' Crowning Drop uses the same key text as the spur branch.
            SetCustomInfo(objCadPart, PreString & "Crowning Drop", "str", objWormGearSet.Crowning_Drop.ToString, 0, Action)
            ' Tooth thickness is written for each side under keys ending in Gear and Worm.
            SetCustomInfo(objCadPart, PreString & "Tooth Thickness Gear", "str", objWormGearSet.Tooth_Thickness_Gear.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Tooth Thickness Worm", "str", objWormGearSet.Tooth_Thickness_Worm.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Compressive Yeild Strength PSI", "str", objWormGearSet.Compressive_Yield_Strength_PSI, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Material", "str", objWormGearSet.Material.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Modulus of Elasticity", "str", objWormGearSet.Modulus_of_Elasticity_KSI, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Poissons Ratio", "str", objWormGearSet.Poissons_Ratio, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Safe Bending Strength PSI", "str", objWormGearSet.Safe_Bending_Strength_PSI, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Shrinkage Rate", "str", objWormGearSet.Shrinkage_Rate, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Tensile Strength Ultimate PSI", "str", objWormGearSet.Tensile_Strength_Ultimate_PSI, 0, Action)
            ' Pin diameter and the three-pin measurement are passed unconverted. The three-pin
            ' value is stored under the short key Over 3 Pins.
            SetCustomInfo(objCadPart, PreString & "Pin Diameter", "str", objWormGearSet.Pin_Diameter, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Over 3 Pins", "str", objWormGearSet.Worm_Measurement_Over_3_Pins, 0, Action)
            SetCustomInfo(objCadPart, PreString & "InternalID", "str", objWormGearSet.strInternalID, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Name", "str", objWormGearSet.strName, 0, Action)
            '-----------------------------------------------Spline External------------------------------------------------------------
        ElseIf TypeOf objComponent Is SplineExternal Then
            Dim objSplineExternal As SplineExternal = objComponent
            ' When no gage is being created, the product type is "SplineExternal". Otherwise it is
            ' the gage kind's enum name, so a gage part is labelled by its gage kind, not as a
            ' spline.
            Dim gageTypeExt = objSplineExternal.Spline_Gages_EXT
            Select Case gageTypeExt
                Case SplineExternal.CADCreatingGoNoGo.NotCreatingGoNoGo
                    ' The fixed text "SplineExternal" marks a part that is not a gage.
                    SetCustomInfo(objCadPart, PreString & "ProductType", "str", "SplineExternal", 0, Action)
                Case Else
                    ' ToString gives the member name. For example, Go_Composite_Ring_Gage is
                    ' stored as the text "Go_Composite_Ring_Gage".
                    SetCustomInfo(objCadPart, PreString & "ProductType", "str", objSplineExternal.Spline_Gages_EXT.ToString, 0, Action)
            End Select
            SetCustomInfo(objCadPart, PreString & "Units", "str", objSplineExternal.LengthUnits, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Standard", "str", objSplineExternal.Standard.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Root and Fit", "str", objSplineExternal.Root_and_Fit.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Diametral Pitch", "str", objSplineExternal.Pitch_Diametral.ToString, 0, Action)
            ' The stub pitch is passed unconverted here, while the internal spline branch sends
            ' the same key's value through ToString.
            SetCustomInfo(objCadPart, PreString & "Diametral Pitch Stub", "str", objSplineExternal.Pitch_Diametral_Stub, 0, Action)
            ' Circular pitch goes through ToString.
            SetCustomInfo(objCadPart, PreString & "Pitch Circular", "str", objSplineExternal.Pitch_Circular.ToString, 0, Action)
            ' The value is diametral pitch, then "/", then stub pitch. Each number is formatted
            ' with strDecimals and then sent through Val, which drops trailing zeros. For example,
            ' pitches 16 and 32 with pattern "0.000" give "16.000" and "32.000", then 16 and 32,
            ' so the value is "16/32".
            SetCustomInfo(objCadPart, PreString & "Spline Pitch", "str", Val(Format(objSplineExternal.dblDiametralPitch, objSplineExternal.strDecimals)).ToString & "/" & Val(Format(objSplineExternal.dblStubPitch, objSplineExternal.strDecimals)).ToString, 0, Action)
            ' Module reads a property named Modular, the same name the bevel and worm branches
            ' use.
            SetCustomInfo(objCadPart, PreString & "Module", "str", objSplineExternal.Modular.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Number of Teeth", "str", objSplineExternal.intNumberOfTeeth.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Pressure Angle", "str", objSplineExternal.Pressure_Angle.ToString, 0, Action)
            ' Pitch diameter, base diameter and the four major and minor limits are passed
            ' unconverted. The form diameter between them goes through ToString.
            SetCustomInfo(objCadPart, PreString & "Pitch Diameter", "str", objSplineExternal.Diameter_Pitch, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Base Diameter", "str", objSplineExternal.Diameter_Base, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Diameter True Involute Form", "str", objSplineExternal.Diameter_True_Involute_Form.ToString, 0, Action)
            ' Major and minor diameters each get a maximum and a minimum key, with the maximum
            ' written first.
            SetCustomInfo(objCadPart, PreString & "Diameter Major Maximum", "str", objSplineExternal.Diameter_Major_Maximum, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Diameter Major Minimum", "str", objSplineExternal.Diameter_Major_Minimum, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Diameter Minor Maximum", "str", objSplineExternal.Diameter_Minor_Maximum, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Diameter Minor Minimum", "str", objSplineExternal.Diameter_Minor_Minimum, 0, Action)
            ' Tooth thickness has actual and effective limits plus a basic value. The internal
            ' spline writes Space Width keys in the same layout.
            SetCustomInfo(objCadPart, PreString & "Tooth Thickness Actual Minimum", "str", objSplineExternal.Tooth_Thickness_Actual_Minimum.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Tooth Thickness Actual Maximum", "str", objSplineExternal.Tooth_Thickness_Actual_Maximum.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Tooth Thickness Effective Minimum", "str", objSplineExternal.Tooth_Thickness_Effective_Minimum.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Tooth Thickness Effective Maximum", "str", objSplineExternal.Tooth_Thickness_Effective_Maximum.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Tooth Thickness Basic", "str", objSplineExternal.Tooth_Thickness_Basic.ToString, 0, Action)
            ' Face_Width is stored under the key Length.
            SetCustomInfo(objCadPart, PreString & "Length", "str", objSplineExternal.Face_Width.ToString, 0, Action)
            ' Pin diameter and the Over Pins limits form the external measurement set. The
            ' internal spline writes Between Pins keys instead.
            SetCustomInfo(objCadPart, PreString & "Pin Diameter", "str", objSplineExternal.Pin_Diameter.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Measurement Over Pins Act Max", "str", objSplineExternal.Measurement_Over_Pins_Act_Max.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Measurement Over Pins Act Min", "str", objSplineExternal.Measurement_Over_Pins_Act_Min.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Measurement Over Pins Eff Max", "str", objSplineExternal.Measurement_Over_Pins_Eff_Max.ToString, 0, Action)
            ' The chordal measurement and its teeth count are both written through ToString.
            SetCustomInfo(objCadPart, PreString & "Chordal Measurement", "str", objSplineExternal.Chordal_Measurement.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Chordal Measurement Teeth to Gage Over", "str", objSplineExternal.Chordal_Measurement_Teeth_to_Gage_Over.ToString, 0, Action)
            ' Fillet_Radius is stored under Fillet Radius Minimum.
            SetCustomInfo(objCadPart, PreString & "Fillet Radius Minimum", "str", objSplineExternal.Fillet_Radius.ToString, 0, Action)
            ' The value is the max chamfer string followed directly by the min chamfer string. No
            ' separator is added here.
            SetCustomInfo(objCadPart, PreString & "Chamfer Height", "str", CType(objSplineExternal.strMaxSplineChamfer() & objSplineExternal.strMinSplineChamfer(), String), 0, Action)
            ' The plain tolerance and fit classes come first. Their JIS forms are written further
            ' down under keys ending in JIS.
            SetCustomInfo(objCadPart, PreString & "Tolerance Class", "str", objSplineExternal.Tolerance_Class.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Spline Fit Class", "str", objSplineExternal.Spline_Fit_Class.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Form Clearance", "str", objSplineExternal.Form_Clearance.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Clearance Effective Minimum", "str", objSplineExternal.Clearance_Effective_Minimum.ToString, 0, Action)
            ' Manufacturing Method DIN and the keys after it are written whatever Standard holds,
            ' because this branch makes no test on Standard.
            SetCustomInfo(objCadPart, PreString & "Manufacturing Method DIN", "str", objSplineExternal.Manufacturing_Method_DIN.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Designation", "str", objSplineExternal.Designation.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Tolerance Grade", "str", objSplineExternal.Tolerance_Grade.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Deviation", "str", objSplineExternal.Deviation.ToString, 0, Action)
            ' As is a reserved word in Visual Basic, so the property carries a trailing
            ' underscore, while the stored key is plain As.
            SetCustomInfo(objCadPart, PreString & "As", "str", objSplineExternal.As_.ToString, 0, Action)
            ' Tact, Teff and TG go out through ToString under keys equal to their property names.
            SetCustomInfo(objCadPart, PreString & "Tact", "str", objSplineExternal.Tact.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Teff", "str", objSplineExternal.Teff.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "TG", "str", objSplineExternal.TG.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Tolerance Class JIS", "str", objSplineExternal.Tolerance_Class_JIS.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Spline Fit Class JIS", "str", objSplineExternal.Spline_Fit_Class_JIS.ToString, 0, Action)
            ' The external minor diameter is formatted with strDecimals and has no units appended.
            SetCustomInfo(objCadPart, PreString & "Minor Diameter", "str", Format(objSplineExternal.dblMinorDiameter, objSplineExternal.strDecimals), 0, Action)
            SetCustomInfo(objCadPart, PreString & "InternalID", "str", objSplineExternal.strInternalID, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Name", "str", objSplineExternal.strName, 0, Action)
            ' The extra keys are written only for the three ring-gage kinds. None and any other
            ' value add nothing. All three kinds use the same two key names, so only the
            ' measurement for the gage being created is stored.
            If objSplineExternal.Spline_Gages_EXT = SplineExternal.CADCreatingGoNoGo.Go_Composite_Ring_Gage Then
                SetCustomInfo(objCadPart, PreString & "Pin Diameter GoNoGo", "str", objSplineExternal.Pin_Diameter_GoNoGo.ToString, 0, Action)
                SetCustomInfo(objCadPart, PreString & "Measurement Over Pins GoNoGo", "str", objSplineExternal.Measurement_Over_Pins_Go_Composite_Ring.ToString, 0, Action)
            ElseIf objSplineExternal.Spline_Gages_EXT = SplineExternal.CADCreatingGoNoGo.NotGo_Composite_Ring_Gage Then
                SetCustomInfo(objCadPart, PreString & "Pin Diameter GoNoGo", "str", objSplineExternal.Pin_Diameter_GoNoGo.ToString, 0, Action)
                SetCustomInfo(objCadPart, PreString & "Measurement Over Pins GoNoGo", "str", objSplineExternal.Measurement_Over_Pins_NotGo_Composite_Ring.ToString, 0, Action)
            ElseIf objSplineExternal.Spline_Gages_EXT = SplineExternal.CADCreatingGoNoGo.NotGo_Sector_Ring_Gage Then
                SetCustomInfo(objCadPart, PreString & "Pin Diameter GoNoGo", "str", objSplineExternal.Pin_Diameter_GoNoGo.ToString, 0, Action)
                SetCustomInfo(objCadPart, PreString & "Measurement Over Pins GoNoGo", "str", objSplineExternal.Measurement_Over_Pins_NotGo_Sector_Ring.ToString, 0, Action)
            End If
        ElseIf TypeOf objComponent Is SplineInternal Then
            '-----------------------------------------------Spline Internal------------------------------------------------------------
            Dim objSplineInternal As SplineInternal = objComponent
            ' This is the same labelling rule as for the external spline. "SplineInternal" means
            ' no gage; otherwise the plug-gage kind's enum name is used.
            Dim gageTypeInt = objSplineInternal.Spline_Gages_INT
            Select Case gageTypeInt
                Case SplineInternal.CADCreatingGoNoGo.NotCreatingGoNoGo
                    SetCustomInfo(objCadPart, PreString & "ProductType", "str", "SplineInternal", 0, Action)
                Case Else
                    ' As in the external branch, ToString gives the member name. For example,
                    ' Go_Composite_Plug_Gage is stored as "Go_Composite_Plug_Gage".
                    SetCustomInfo(objCadPart, PreString & "ProductType", "str", objSplineInternal.Spline_Gages_INT.ToString, 0, Action)
            End Select

            SetCustomInfo(objCadPart, PreString & "Units", "str", objSplineInternal.LengthUnits, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Standard", "str", objSplineInternal.Standard.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Root and Fit", "str", objSplineInternal.Root_and_Fit.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Diametral Pitch", "str", objSplineInternal.Pitch_Diametral.ToString, 0, Action)
            ' Here the stub pitch goes through ToString, while the external branch passes the same
            ' key's value unconverted.
            SetCustomInfo(objCadPart, PreString & "Diametral Pitch Stub", "str", objSplineInternal.Pitch_Diametral_Stub.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Pitch Circular", "str", objSplineInternal.Pitch_Circular.ToString, 0, Action)
            ' This uses the same pitch text as the external spline. For example, 24 and 48 with
            ' pattern "0.00" give "24.00" and "48.00", then 24 and 48, so the value is "24/48".
            SetCustomInfo(objCadPart, PreString & "Spline Pitch", "str", Val(Format(objSplineInternal.dblDiametralPitch, objSplineInternal.strDecimals)).ToString & "/" & Val(Format(objSplineInternal.dblStubPitch, objSplineInternal.strDecimals)).ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Module", "str", objSplineInternal.Modular.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Number of Teeth", "str", objSplineInternal.intNumberOfTeeth.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Pressure Angle", "str", objSplineInternal.Pressure_Angle.ToString, 0, Action)
            ' In this branch every diameter goes through ToString, unlike the external branch,
            ' where several are passed unconverted.
            SetCustomInfo(objCadPart, PreString & "Pitch Diameter", "str", objSplineInternal.Diameter_Pitch.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Base Diameter", "str", objSplineInternal.Diameter_Base.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Diameter True Involute Form", "str", objSplineInternal.Diameter_True_Involute_Form.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Diameter Major Maximum", "str", objSplineInternal.Diameter_Major_Maximum.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Diameter Major Minimum", "str", objSplineInternal.Diameter_Major_Minimum.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Diameter Minor Maximum", "str", objSplineInternal.Diameter_Minor_Maximum.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Diameter Minor Minimum", "str", objSplineInternal.Diameter_Minor_Minimum.ToString, 0, Action)
            ' Space width takes the place of tooth thickness, with the same actual, effective and
            ' basic layout.
            SetCustomInfo(objCadPart, PreString & "Space Width Actual Minimum", "str", objSplineInternal.Space_Width_Actual_Minimum.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Space Width Actual Maximum", "str", objSplineInternal.Space_Width_Actual_Maximum.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Space Width Effective Minimum", "str", objSplineInternal.Space_Width_Effective_Minimum.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Space Width Effective Maximum", "str", objSplineInternal.Space_Width_Effective_Maximum.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Space Width Basic", "str", objSplineInternal.Space_Width_Basic.ToString, 0, Action)
            ' As in the external branch, Face_Width is stored under the key Length.
            SetCustomInfo(objCadPart, PreString & "Length", "str", objSplineInternal.Face_Width.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Pin Diameter", "str", objSplineInternal.Pin_Diameter.ToString, 0, Action)
            ' Between Pins keys replace the external Over Pins keys, while the Pin Diameter key
            ' has the same text in both branches.
            SetCustomInfo(objCadPart, PreString & "Measurement Between Pins Act Max", "str", objSplineInternal.Measurement_Between_Pins_Act_Max.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Measurement Between Pins Act Min", "str", objSplineInternal.Measurement_Between_Pins_Act_Min.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Measurement Between Pins Eff Max", "str", objSplineInternal.Measurement_Between_Pins_Eff_Min.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Chordal Measurement", "str", objSplineInternal.Chordal_Measurement.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Chordal Measurement Teeth to Gage Over", "str", objSplineInternal.Chordal_Measurement_Teeth_to_Gage_Over.ToString, 0, Action)
            ' Fillet_Radius is stored under Fillet Radius Minimum, the same key the external
            ' spline uses.
            SetCustomInfo(objCadPart, PreString & "Fillet Radius Minimum", "str", objSplineInternal.Fillet_Radius.ToString, 0, Action)
            ' The value is the max corner-clearance string followed directly by the min string. No
            ' separator is added here.
            SetCustomInfo(objCadPart, PreString & "Corner Clearance", "str", CType(objSplineInternal.strMaxSplineCornerClearance() & objSplineInternal.strMinSplineCornerClearance(), String), 0, Action)
            SetCustomInfo(objCadPart, PreString & "Tolerance Class", "str", objSplineInternal.Tolerance_Class.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Spline Fit Class", "str", objSplineInternal.Spline_Fit_Class.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Form Clearance", "str", objSplineInternal.Form_Clearance.ToString, 0, Action)
            ' As in the external branch, the DIN manufacturing key is written whatever Standard
            ' holds.
            SetCustomInfo(objCadPart, PreString & "Manufacturing Method DIN", "str", objSplineInternal.Manufacturing_Method_DIN.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Designation", "str", objSplineInternal.Designation.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Tolerance Grade", "str", objSplineInternal.Tolerance_Grade.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Deviation", "str", objSplineInternal.Deviation.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "As", "str", objSplineInternal.Ae.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Tact", "str", objSplineInternal.Tact.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Teff", "str", objSplineInternal.Teff.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "TG", "str", objSplineInternal.TG.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Tolerance Class JIS", "str", objSplineInternal.Tolerance_Class_JIS.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Spline Fit Class JIS", "str", objSplineInternal.Spline_Fit_Class_JIS.ToString, 0, Action)
            ' Unlike the external spline, the units string is appended directly to the formatted
            ' minor diameter. For example, "1.250" and the units text become one value with no
            ' space between them.
            SetCustomInfo(objCadPart, PreString & "Minor Diameter", "str", Format(objSplineInternal.dblMinorDiameter, objSplineInternal.strDecimals) & objSplineInternal.LengthUnits, 0, Action)
            ' Blank Diameter is written only by the internal spline branch.
            SetCustomInfo(objCadPart, PreString & "Blank Diameter", "str", objSplineInternal.Blank_Diameter.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "InternalID", "str", objSplineInternal.strInternalID, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Name", "str", objSplineInternal.strName, 0, Action)
            ' Only the three plug-gage kinds write the gage pin and measurement keys. The key
            ' names match the external spline's, so both spline types expose gage data under the
            ' same properties.
            If objSplineInternal.Spline_Gages_INT = SplineInternal.CADCreatingGoNoGo.Go_Composite_Plug_Gage Then
                SetCustomInfo(objCadPart, PreString & "Pin Diameter GoNoGo", "str", objSplineInternal.Pin_Diameter_GoNoGo.ToString, 0, Action)
                SetCustomInfo(objCadPart, PreString & "Measurement Over Pins GoNoGo", "str", objSplineInternal.Measurement_Over_Pins_Go_Composite_Plug.ToString, 0, Action)
            ElseIf objSplineInternal.Spline_Gages_INT = SplineInternal.CADCreatingGoNoGo.NotGo_Composite_Plug_Gage Then
                SetCustomInfo(objCadPart, PreString & "Pin Diameter GoNoGo", "str", objSplineInternal.Pin_Diameter_GoNoGo.ToString, 0, Action)
                SetCustomInfo(objCadPart, PreString & "Measurement Over Pins GoNoGo", "str", objSplineInternal.Measurement_Over_Pins_NotGo_Composite_Plug.ToString, 0, Action)
            ElseIf objSplineInternal.Spline_Gages_INT = SplineInternal.CADCreatingGoNoGo.NotGo_Sector_Plug_Gage Then
                SetCustomInfo(objCadPart, PreString & "Pin Diameter GoNoGo", "str", objSplineInternal.Pin_Diameter_GoNoGo.ToString, 0, Action)
                SetCustomInfo(objCadPart, PreString & "Measurement Over Pins GoNoGo", "str", objSplineInternal.Measurement_Over_Pins_NotGo_Sector_Plug.ToString, 0, Action)
            End If

            '-----------------------------------------------ACME Threads------------------------------------------------------------
        ElseIf TypeOf objComponent Is ACMEScrewThreadSet Then
            Dim objACMEScrewThreadSet As ACMEScrewThreadSet = objComponent
            With objACMEScrewThreadSet
                ' strPostString is joined to "ACME" with no separator. For example, "_Nut" gives
                ' "ACME_Nut". The caller must supply any spacing.
                SetCustomInfo(objCadPart, PreString & "ProductType", "str", "ACME" & strPostString, 0, Action)
                SetCustomInfo(objCadPart, PreString & "Units", "str", objACMEScrewThreadSet.LengthUnits, 0, Action)
                ' ACME standard and class go out as enum member names.
                SetCustomInfo(objCadPart, PreString & "ACME Standard", "str", objACMEScrewThreadSet.ACME_Standard.ToString, 0, Action)
                SetCustomInfo(objCadPart, PreString & "ACME Class", "str", objACMEScrewThreadSet.ACME_Class.ToString, 0, Action)
                ' This key text matches the spur branch's Coefficient Addendum key.
                SetCustomInfo(objCadPart, PreString & "Coefficient Addendum", "str", objACMEScrewThreadSet.Coefficient_Addendum.ToString, 0, Action)
                ' The thread hand goes out as its enum member name.
                SetCustomInfo(objCadPart, PreString & "Hand Direction", "str", objACMEScrewThreadSet.Hand_Direction.ToString, 0, Action)
                SetCustomInfo(objCadPart, PreString & "Pitch", "str", objACMEScrewThreadSet.Pitch.ToString, 0, Action)
                ' Pitch and number of starts are stored separately, and no lead key is written.
                ' Lead can be derived as pitch times starts, so pitch 0.2 with 2 starts gives 0.4.
                SetCustomInfo(objCadPart, PreString & "Number of Starts", "str", objACMEScrewThreadSet.Number_of_Starts.ToString, 0, Action)
                ' The whole thread set is written, so screw and nut values such as the two lengths
                ' land on the same part.
                SetCustomInfo(objCadPart, PreString & "Length Screw", "str", objACMEScrewThreadSet.Length_Screw.ToString, 0, Action)
                SetCustomInfo(objCadPart, PreString & "Pitch Diameter", "str", objACMEScrewThreadSet.Pitch_Diameter.ToString, 0, Action)
                SetCustomInfo(objCadPart, PreString & "Screw Outside Diameter", "str", objACMEScrewThreadSet.Screw_Outside_Diameter.ToString, 0, Action)
                SetCustomInfo(objCadPart, PreString & "Basic Thread Height", "str", objACMEScrewThreadSet.Basic_Thread_Height.ToString, 0, Action)
                SetCustomInfo(objCadPart, PreString & "Basic Thread Thickness", "str", objACMEScrewThreadSet.Basic_Thread_Thickness.ToString, 0, Action)
                SetCustomInfo(objCadPart, PreString & "Nut Inside Diameter", "str", objACMEScrewThreadSet.Nut_Inside_Diameter.ToString, 0, Action)
                SetCustomInfo(objCadPart, PreString & "Length Nut", "str", objACMEScrewThreadSet.Length_Nut.ToString, 0, Action)
                SetCustomInfo(objCadPart, PreString & "Diameter Nut Blank", "str", objACMEScrewThreadSet.Diameter_Nut_Blank.ToString, 0, Action)
                ' Thread angle and the three diameter allowances are written through ToString.
                SetCustomInfo(objCadPart, PreString & "Angle of Thread", "str", objACMEScrewThreadSet.Angle_of_Thread.ToString, 0, Action)
                SetCustomInfo(objCadPart, PreString & "Allowance on Pitch Diameter", "str", objACMEScrewThreadSet.Allowance_on_Pitch_Diameter.ToString, 0, Action)
                SetCustomInfo(objCadPart, PreString & "Allowance on Minor Diameter", "str", objACMEScrewThreadSet.Allowance_on_Minor_Diameter.ToString, 0, Action)
                SetCustomInfo(objCadPart, PreString & "Allowance on Major Diameter", "str", objACMEScrewThreadSet.Allowance_on_Major_Diameter.ToString, 0, Action)
                ' Addendum, dedendum and basic tooth height come from three separate properties,
                ' and none is computed here.
                SetCustomInfo(objCadPart, PreString & "Addendum", "str", objACMEScrewThreadSet.Addendum.ToString, 0, Action)
                SetCustomInfo(objCadPart, PreString & "Dedendum", "str", objACMEScrewThreadSet.Dedendum.ToString, 0, Action)
                SetCustomInfo(objCadPart, PreString & "Basic Tooth Height", "str", objACMEScrewThreadSet.Basic_Tooth_Height.ToString, 0, Action)
                ' The Ext limits are written maximum first, and the Int limits further down
                ' minimum first. Each key name says Max or Min, so the order does not change what
                ' a key holds.
                SetCustomInfo(objCadPart, PreString & "Major Diameter Max Ext", "str", objACMEScrewThreadSet.Major_Diameter_Max_Ext.ToString, 0, Action)
                SetCustomInfo(objCadPart, PreString & "Major Diameter Min Ext", "str", objACMEScrewThreadSet.Major_Diameter_Min_Ext.ToString, 0, Action)
                SetCustomInfo(objCadPart, PreString & "Pitch Diameter Max Ext", "str", objACMEScrewThreadSet.Pitch_Diameter_Max_Ext.ToString, 0, Action)
                SetCustomInfo(objCadPart, PreString & "Pitch Diameter Min Ext", "str", objACMEScrewThreadSet.Pitch_Diameter_Min_Ext.ToString, 0, Action)
                SetCustomInfo(objCadPart, PreString & "Minor Diameter Max Ext", "str", objACMEScrewThreadSet.Minor_Diameter_Max_Ext.ToString, 0, Action)
                SetCustomInfo(objCadPart, PreString & "Minor Diameter Min Ext", "str", objACMEScrewThreadSet.Minor_Diameter_Min_Ext.ToString, 0, Action)
                SetCustomInfo(objCadPart, PreString & "Major Diameter Min Int", "str", objACMEScrewThreadSet.Major_Diameter_Min_Int.ToString, 0, Action)
                SetCustomInfo(objCadPart, PreString & "Major Diameter Max Int", "str", objACMEScrewThreadSet.Major_Diameter_Max_Int.ToString, 0, Action)
                SetCustomInfo(objCadPart, PreString & "Pitch Diameter Min Int", "str", objACMEScrewThreadSet.Pitch_Diameter_Min_Int.ToString, 0, Action)
                SetCustomInfo(objCadPart, PreString & "Pitch Diameter Max Int", "str", objACMEScrewThreadSet.Pitch_Diameter_Max_Int.ToString, 0, Action)
                SetCustomInfo(objCadPart, PreString & "Minor Diameter Min Int", "str", objACMEScrewThreadSet.Minor_Diameter_Min_Int.ToString, 0, Action)
                SetCustomInfo(objCadPart, PreString & "Minor Diameter Max Int", "str", objACMEScrewThreadSet.Minor_Diameter_Max_Int.ToString, 0, Action)
                SetCustomInfo(objCadPart, PreString & "InternalID", "str", objACMEScrewThreadSet.strInternalID, 0, Action)
                SetCustomInfo(objCadPart, PreString & "Name", "str", objACMEScrewThreadSet.strName, 0, Action)
            End With
            '---------------------------------------------------Cycloidal------------------------------------------------------------
        ElseIf TypeOf objComponent Is CycloidalSet Then
            Dim objCycloidalSet As CycloidalSet = objComponent
            With objCycloidalSet
                ' The same rule applies here: strPostString is appended directly to "CYCLOIDAL".
                SetCustomInfo(objCadPart, PreString & "ProductType", "str", "CYCLOIDAL" & strPostString, 0, Action)
                SetCustomInfo(objCadPart, PreString & "Units", "str", objCycloidalSet.LengthUnits, 0, Action)
                SetCustomInfo(objCadPart, PreString & "InternalID", "str", objCycloidalSet.strInternalID, 0, Action)
                SetCustomInfo(objCadPart, PreString & "Name", "str", objCycloidalSet.strName, 0, Action)
                SetCustomInfo(objCadPart, PreString & "Bore", "str", objCycloidalSet.Bore, 0, Action)
                SetCustomInfo(objCadPart, PreString & "Pitch Diameter", "str", objCycloidalSet.Pitch_Diameter, 0, Action)
                SetCustomInfo(objCadPart, PreString & "Pin Diameter", "str", objCycloidalSet.Pin_Diameter, 0, Action)
                ' Number_of_Lobes is stored under the short key Lobes, while the elliptical branch
                ' uses Number of Lobes.
                SetCustomInfo(objCadPart, PreString & "Lobes", "str", objCycloidalSet.Number_of_Lobes, 0, Action)
                SetCustomInfo(objCadPart, PreString & "r1", "str", objCycloidalSet.r1, 0, Action)
                SetCustomInfo(objCadPart, PreString & "r2", "str", objCycloidalSet.r2, 0, Action)
                ' Thickness uses the same key text as the elliptical branch.
                SetCustomInfo(objCadPart, PreString & "Thickness", "str", objCycloidalSet.Thickness, 0, Action)
                SetCustomInfo(objCadPart, PreString & "Eccentric Radius", "str", objCycloidalSet.Eccentric_Radius, 0, Action)
                ' Tangency is converted with CType to String. All other cycloidal values are
                ' passed as they are.
                SetCustomInfo(objCadPart, PreString & "Tangency", "str", CType(objCycloidalSet.Tangency, String), 0, Action)
            End With
            '-------------------------------------------------------Elliptical Gear------------------------------------------------------------
        ElseIf TypeOf objComponent Is Elliptical Then
            Dim objElliptical As Elliptical = objComponent
            ' The same rule applies here: strPostString is appended directly to "ELLIPTICAL".
            SetCustomInfo(objCadPart, PreString & "ProductType", "str", "ELLIPTICAL" & strPostString, 0, Action)
            ' InternalID and Name are written straight after ProductType in this branch. Units
            ' comes near the end, after Bore.
            SetCustomInfo(objCadPart, PreString & "InternalID", "str", objElliptical.strInternalID, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Name", "str", objElliptical.strName, 0, Action)
            ' Diametral pitch, module and circular pitch are passed unconverted, while the tooth
            ' and lobe counts below go through ToString.
            SetCustomInfo(objCadPart, PreString & "Diametral Pitch", "str", objElliptical.Pitch_Diametral, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Module", "str", objElliptical.Module_, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Circular Pitch", "str", objElliptical.Pitch_Circular, 0, Action)
            ' Pitch_Length_of_Curve is stored under Pitch Curve Length.
            SetCustomInfo(objCadPart, PreString & "Pitch Curve Length", "str", objElliptical.Pitch_Length_of_Curve, 0, Action)
            ' Outside radii are written for the major axis and then the minor axis.
            SetCustomInfo(objCadPart, PreString & "Major Outside Radius", "str", objElliptical.Major_Outside_Radius, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Minor Outside Radius", "str", objElliptical.Minor_Outside_Radius, 0, Action)
            ' Major_Radius and Minor_Radius are stored under keys that say Pitch Radius.
            SetCustomInfo(objCadPart, PreString & "Major Pitch Radius", "str", objElliptical.Major_Radius, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Minor Pitch Radius", "str", objElliptical.Minor_Radius, 0, Action)
            ' With ToString, 30 teeth and 2 lobes are stored as "30" and "2".
            SetCustomInfo(objCadPart, PreString & "Number of Teeth", "str", objElliptical.intNumberOfTeeth.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Number of Lobes", "str", objElliptical.intLobes.ToString, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Thickness", "str", objElliptical.Thickness, 0, Action)
            ' These keys put the word Coefficient last, unlike the spur branch's Coefficient
            ' Addendum key.
            SetCustomInfo(objCadPart, PreString & "Addendum Coefficient", "str", objElliptical.Coefficient_Addendum, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Clearance Coefficient", "str", objElliptical.Coefficient_Clearance, 0, Action)
            ' Backlash and Pressure Angle reuse key texts from the spur branch, so the same lookup
            ' works on both product types.
            SetCustomInfo(objCadPart, PreString & "Backlash", "str", objElliptical.Backlash, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Pressure Angle", "str", objElliptical.Pressure_Angle, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Bore", "str", objElliptical.Bore, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Units", "str", objElliptical.LengthUnits, 0, Action)
            SetCustomInfo(objCadPart, PreString & "Major Outside Radius", "str", objElliptical.Major_Outside_Radius, 0, Action)
            ' Setting the local to Nothing drops only this reference. objComponent still refers to
            ' the same object, so the caller's component is untouched.
            objElliptical = Nothing
        End If
        ' This restores the Decimal_Places value saved on entry. It runs after every branch,
        ' including when no branch matched.
        objOptions.Decimal_Places = objOldOptions
    End Sub

End Module
