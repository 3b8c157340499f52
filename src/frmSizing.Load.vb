' Fills the sizing form with bending and pitting figures for a pinion (objSpurGear1) and gear
' (objSpurGear2) pair, and derives the pitting values it shows. On load it fills the loading-type
' list from the enum and sets checkboxes from stored options while blnIsLoading is True. It then
' clears the flag, recalculates both sizing objects and calls UpdateTextBoxes, which copies
' geometry, loads and factors into the text boxes. dblF, dblK, dblCG, dbld, dblmg and dblsc are
' read-only properties that recompute from the shared gear objects on every read, so they always
' match the current gear data.
Option Strict Off
Option Explicit On

Partial Public Class frmSizing
    Inherits System.Windows.Forms.Form

    Private Sub frmSizing_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        blnIsLoading = True

        cboLoadingType.Items.Clear()
        For Each ItemName As Object In [Enum].GetValues(GetType(GearTrax.LoadingType))
            cboLoadingType.Items.Add(ItemName)
        Next


        ' Setting SelectedIndex can raise SelectedIndexChanged, which happens here while
        ' blnIsLoading is still True.
        cboLoadingType.SelectedIndex = objSpurGear2.intLoadingType

        ' Marks which sizing object stands for the pinion and which for the gear before either is
        ' recalculated.
        objSpurSizingp.blnPinion = True
        objSpurSizingg.blnPinion = False

        'Options
        'Sets the Parabolic Checkbox to options "Show Parabolic"
        If objOptions.blnShowParabolic = True Then
            ckbShowParabolic.Checked = True
        Else
            ckbShowParabolic.Checked = False
        End If




        'Sets the Use Alternative Method Check box based on the APSpurGear setting variable   intSpurSizingMethod
        If objAPSpurGear2.intSpurSizingMethod = 1 Then
            chkUseAlternativeSizingMethod.Checked = True
        Else
            chkUseAlternativeSizingMethod.Checked = False
        End If

        'Sets the Use Hob Tip Radius Checkbox based on objAPSpurGear2.intUseHobTipAsMinRadius
        If objAPSpurGear2.intUseHobTipAsMinRadius = 1 Then
            chkUseHobTip.Checked = True
        Else
            chkUseHobTip.Checked = False
        End If

        ' The flag is cleared before recalculation, so the work below runs as a normal update.
        blnIsLoading = False

        ' Both sides are recalculated before UpdateTextBoxes reads their results.
        objSpurSizingp.Recalculate()
        objSpurSizingg.Recalculate()

        UpdateTextBoxes()
    End Sub

    ''' <summary>
    ''' Besides filling text boxes, this pushes the current RPMs into both sizing objects and copies
    ''' the pinion's tooth load to the gear's, so both sides are shown against one transmitted load.
    ''' </summary>
    Sub UpdateTextBoxes()
        Dim myGear As Spur
        myGear = objSpurGear1
        txtDP.Text = myGear.Pitch_Diametral_Normal
        txtHelixAngle.Text = myGear.Helix_Angle
        txtFaceWidthp.Text = myGear.Face_Width
        txtNumTeethp.Text = myGear.Number_of_teeth.ToString
        txtSafePSIp.Text = myGear.Safe_Bending_Strength_PSI
        myGear = Nothing

        myGear = objSpurGear2
        txtFaceWidthg.Text = myGear.Face_Width
        txtNumTeethg.Text = myGear.Number_of_teeth.ToString
        txtSafePSIg.Text = myGear.Safe_Bending_Strength_PSI
        myGear = Nothing

        objSpurSizingp.dblRPM = objAPSpurGear1.dblRPM
        objSpurSizingg.dblRPM = objAPSpurGear2.dblRPM
        ' The gear side shares the pinion's tooth load, since both mesh at the same pitch line.
        objSpurSizingg.dblToothLoad = objSpurSizingp.dblToothLoad
        Dim objTSpurSizing As SpurSizing
        objTSpurSizing = objSpurSizingp

        With objTSpurSizing
            txtTorquep.Text = .Torque
            txtHPp.Text = .HorsePower
            txtW.Text = .ToothLoad
            txtRPMp.Text = .RPM
            txtPLVp.Text = .PitchLineVelocity
            txtToothThicknessAreap.Text = .ToothThicknessArea
            txtPSICapp.Text = .ToothThicknessPSIcap
            txtPSIActualp.Text = .ToothThicknessPSIactual
            txtLoadPAp.Text = .LoadPAdeg
            txtYp.Text = .Y_ToothFormFactor
            txtJp.Text = .J_GeometryFactorBending
            txthFp.Text = .hF_HeightofLewisParabola
            txtChp.Text = .Ch
            txtKpsip.Text = .Kpsi
            txtmNp.Text = .mN
            txtmFp.Text = .mF
            txtCVp.Text = .CV
            txtStressCorrectionFactorp.Text = .Kf_StressCorrectionFactor
            txtsFp.Text = .sF_ToothThicknessAtCriticalSection
            txtToothLoadSafep.Text = .ToothLoadSafe
            txtoFp.Text = .oF_MinRadOfCurvature
            ' Yellow marks a load that equals or exceeds the safe load; only a strictly smaller
            ' load keeps the default colour.
            If objSpurSizingp.dblToothLoad < .dblToothLoadSafe Then
                txtToothLoadSafep.BackColor = System.Windows.Forms.Control.DefaultBackColor
            Else
                txtToothLoadSafep.BackColor = Color.Yellow
            End If
            ' Yellow when the allowed stress is not strictly above the actual stress, so equal
            ' values are flagged.
            If .dblToothThicknessPSIcap > .dblToothThicknessPSIactual Then
                txtPSIActualp.BackColor = System.Windows.Forms.Control.DefaultBackColor
            Else

                txtPSIActualp.BackColor = Color.Yellow
            End If

        End With
        objTSpurSizing = Nothing
        With objSpurSizingg
            txtTorqueg.Text = .Torque
            txtRPMg.Text = .RPM
            txtToothThicknessAreag.Text = .ToothThicknessArea
            txtPSICapg.Text = .ToothThicknessPSIcap
            txtPSIActualg.Text = .ToothThicknessPSIactual
            txtLoadPAg.Text = .LoadPAdeg
            txtYg.Text = .Y_ToothFormFactor
            txtJg.Text = .J_GeometryFactorBending
            txthFg.Text = .hF_HeightofLewisParabola
            txtChg.Text = .Ch
            txtKpsig.Text = .Kpsi
            txtmNg.Text = .mN
            txtmFg.Text = .mF
            txtCVg.Text = .CV
            txtStressCorrectionFactorg.Text = .Kf_StressCorrectionFactor
            txtsFg.Text = .sF_ToothThicknessAtCriticalSection
            txtToothLoadSafeg.Text = .ToothLoadSafe
            txtoFg.Text = .oF_MinRadOfCurvature
            If objSpurSizingp.dblToothLoad < .dblToothLoadSafe Then
                txtToothLoadSafeg.BackColor = System.Windows.Forms.Control.DefaultBackColor
            Else
                txtToothLoadSafeg.BackColor = Color.Yellow
            End If
            If .dblToothThicknessPSIcap > .dblToothThicknessPSIactual Then
                txtPSIActualg.BackColor = System.Windows.Forms.Control.DefaultBackColor
            Else
                txtPSIActualg.BackColor = Color.Yellow
            End If
        End With

        ' These factors are taken from the pinion object and shown to two decimals.
        txtCp.Text = Format(objSpurGear1.dblCp, "0.00") 'Electric Factor Cp
        txtWt.Text = Format(objSpurSizingp.dblToothLoad, "0.0") 'Transmitted Load
        txtKo.Text = Format(objSpurGear1.dblKo, "0.00") 'Overload Factor Ko
        txtKv.Text = Format(objSpurGear1.dblKv, "0.00")
        txtKs.Text = Format(objSpurGear1.dblKs, "0.00")
        txtKm.Text = Format(objSpurGear1.dblKm, "0.00") 'Load Distribution Factor
        txtCf.Text = Format(objSpurGear1.dblCf, "0.00") 'Surface Condition Factor
        txtZN.Text = Format(objSpurGear1.dblZN, "0.00") 'Stress Cycle Life Factor
        txtCH.Text = Format(objSpurGear1.dblCH, "0.00") 'Pitting Cycle Life Factor
        txtSH.Text = Format(objSpurGear1.dblSH, "0.00") 'Pitting Factor of Safety
        txtKT.Text = Format(objSpurGear1.dblKT, "0.00") 'Temperature Factor
        txtKR.Text = Format(objSpurGear1.dblKR, "0.00") 'Reliability Factor
        ' The face width text carries the unit string appended directly after the number.
        txtF.Text = Format(dblF, "0.00") & objSpurGear1.LengthUnits
        txtI.Text = objSpurSizingp.I_GeometryFactorPitting
        txtK.Text = Format(dblK, "0.00")
        txtCG.Text = Format(dblCG, "0.00")
        txtKac.Text = Format(objSpurSizingp.dblKac, "0.00")
        txtup.Text = Format(objSpurGear1.sngPoissonsRatio, "#,##0.0")
        txtug.Text = Format(objSpurGear2.sngPoissonsRatio, "#,##0.0")
        txtEp.Text = Format(objSpurGear1.sngModulusOfElasticityPSI, "#,##0.0")
        txtEg.Text = Format(objSpurGear2.sngModulusOfElasticityPSI, "#,##0.0")
        txtPSIActual.Text = Format(dblsc, "#,##0.0")
        txtPSIAllowable_sac.Text = Format(objSpurGear2.dblSac, "#,##0.0")
        ' Redraws the main form's picture so it reflects the new values.
        frmGearTrax.picScreen.Refresh()
    End Sub

    ''' <summary>
    ''' Effective face width is the narrower of the two gears; for 1.0 and 0.75 it gives 0.75, and
    ''' equal widths return the pinion's.
    ''' </summary>
    Public ReadOnly Property dblF() As Double
        Get
            'Get smalles width between pinion and gear as effective width.
            If objSpurGear2.dblFaceWidth < objSpurGear1.dblFaceWidth Then
                dblF = objSpurGear2.dblFaceWidth
            Else
                dblF = objSpurGear1.dblFaceWidth
            End If

        End Get
    End Property

    Public ReadOnly Property dblK() As Double
        Get
            ' K = W / (SF_t(0) * F) / CG * Inch^2; with W = 500, SF_t(0) = 5, F = 1 and CG = 0.75
            ' this gives 133.3 before the Inch factor. A zero divisor yields a Double infinity,
            ' not an exception.
            dblK = (objSpurSizingp.dblToothLoad / (objAPSpurGear2.SF_t(0) * dblF)) * (1 / dblCG) * (objSpurGear1.Inch ^ 2)
        End Get
    End Property

    Public ReadOnly Property dblCG() As Double 'Gear curvature factor
        Get
            ' With 40 and 20 teeth, mg = 2, so an internal gear gives 2/1 = 2 and an external one
            ' 2/3 ≈ 0.67.
            If objSpurGear2.External_Internal_Rack = Spur.ExternalInternalRack.Internal Then
                dblCG = dblmg / (dblmg - 1)
            Else
                dblCG = dblmg / (dblmg + 1)
            End If
        End Get
    End Property

    Public ReadOnly Property CG() As String 'Gear curvature factor
        Get
            CG = Format(dblCG, "0.00")
        End Get
    End Property

    Public ReadOnly Property dbld() As Double
        Get
            With objSpurGear2
                ' A value of 0 divides by mg + 1 and any other value by mg - 1; with a center
                ' distance of 3 and mg = 2 the first gives 2 * 3 / 3 = 2.
                If .External_Internal_Rack = 0 Then
                    dbld = 2 * objAPSpurGear2.dblCenterDistanceActual / (dblmg + 1)
                Else
                    dbld = 2 * objAPSpurGear2.dblCenterDistanceActual / (dblmg - 1)
                End If
            End With
        End Get
    End Property

    Public ReadOnly Property dblmg() As Double 'Gear Ratio
        Get
            With objSpurGear2
                ' VB's / converts the integer tooth counts to Double, so 25 / 20 gives 1.25 rather
                ' than truncating to 1.
                dblmg = .intNumberOfTeeth / objSpurGear1.intNumberOfTeeth
            End With
        End Get
    End Property

    Public ReadOnly Property dblsc() As Double   'used for pitting resistance
        Get

            Dim myGear2 As Spur
            myGear2 = objSpurGear2
            With objSpurGear2
                ' sc = Cp * sqrt(W * Ko * Kv * Ks * Km / (SF_t(0) * F) * Cf / I) * Inch; Cp comes
                ' from the pinion object, while Ko through Cf here come from the gear object.
                dblsc = (objSpurGear1.dblCp * (((objSpurSizingp.dblToothLoad * .dblKo * .dblKv * .dblKs * ((.dblKm / (objAPSpurGear2.SF_t(0) * dblF)) * (.dblCf / objSpurSizingp.dblI()))) ^ 0.5))) * objSpurGear2.Inch

            End With
            myGear2 = Nothing
        End Get
    End Property

    Private Sub txtRPMp_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtRPMp.KeyPress
        ' Enter is handled as leaving the field, so the RPM is applied without a focus change;
        ' Handled keeps the key from being processed further by the text box.
        If e.KeyChar = ChrW(Keys.Enter) Then
            txtRPMp_LostFocus(sender, e)
            e.Handled = True
        End If
    End Sub

End Class
