' Connects the sizing form's input controls to the two gear models and the two sizing
' calculations. Each numeric text box commits its value when it loses focus, and most also commit
' on Enter because their KeyPress handler calls that LostFocus handler directly. A value goes to
' objSpurGear1/objSpurGear2, objAPSpurGear1/objAPSpurGear2 or objSpurSizingp/objSpurSizingg,
' sometimes to one side and sometimes to both, and every LostFocus handler ends with
' UpdateTextBoxes so the fields follow the model. The loading type, the refresh button and three
' of the check boxes run Recalculate on both sizing objects before UpdateTextBoxes. For those
' three check boxes, blnIsLoading skips that recalculation while the boxes are set by code.
Partial Public Class frmSizing
    Inherits System.Windows.Forms.Form

    Private Sub txtRPMp_LostFocus(sender As Object, e As System.EventArgs) Handles txtRPMp.LostFocus
        ' The text is assigned as-is, with no range check, to objAPSpurGear1 only; conversion to
        ' the property's type is left to Visual Basic's late-bound assignment.
        objAPSpurGear1.RPM = sender.Text
        UpdateTextBoxes()
    End Sub

    ''' <summary>
    ''' Empty, like the other TextChanged handlers here: typing changes nothing in the model until
    ''' the box loses focus or, where a KeyPress handler exists, Enter is pressed.
    ''' </summary>
    Private Sub txtRPMp_TextChanged(sender As Object, e As EventArgs) Handles txtRPMp.TextChanged

    End Sub

    Private Sub btnRefresh_Click(sender As Object, e As EventArgs) Handles btnRefresh.Click
        ' Both sizing objects are recalculated before the main picture repaints and the fields
        ' refresh, so the picture and the fields show results from the current inputs.
        objSpurSizingp.Recalculate()
        objSpurSizingg.Recalculate()
        frmGearTrax.picScreen.Refresh()
        UpdateTextBoxes()
    End Sub

    Private Sub txtSafePSIp_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtSafePSIp.KeyPress
        ' Enter commits by calling the LostFocus handler directly; focus stays in the box, so the
        ' same handler runs again when the user later leaves it.
        If e.KeyChar = ChrW(Keys.Enter) Then
            Me.txtSafePSIp_LostFocus(sender, e)
            ' Marking the key handled stops the text box from processing the Enter character
            ' itself.
            e.Handled = True
        End If
    End Sub

    Private Sub txtSafePSIp_LostFocus(sender As Object, e As System.EventArgs) Handles txtSafePSIp.LostFocus
        ' The text goes to Safe_Bending_Strength_PSI in objSpurSizingp's myS member only;
        ' txtSafePSIg writes the same setting for objSpurSizingg.
        objSpurSizingp.myS.Safe_Bending_Strength_PSI = sender.Text
        UpdateTextBoxes()
    End Sub

    Private Sub txtSafePSIp_TextChanged(sender As Object, e As EventArgs) Handles txtSafePSIp.TextChanged

    End Sub

    Private Sub txtSafePSIg_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtSafePSIg.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            Me.txtSafePSIg_LostFocus(sender, e)
            e.Handled = True
        End If
    End Sub

    Private Sub txtSafePSIg_LostFocus(sender As Object, e As System.EventArgs) Handles txtSafePSIg.LostFocus
        objSpurSizingg.myS.Safe_Bending_Strength_PSI = sender.Text
        UpdateTextBoxes()

    End Sub

    Private Sub txtSafePSIg_TextChanged(sender As Object, e As EventArgs) Handles txtSafePSIg.TextChanged

    End Sub

    Private Sub txtW_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtW.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            Me.txtW_LostFocus(sender, e)
            e.Handled = True
        End If
    End Sub

    Private Sub txtW_LostFocus(sender As Object, e As System.EventArgs) Handles txtW.LostFocus
        ' One tooth load feeds both sizing objects, so the two sides always receive the same text.
        objSpurSizingp.ToothLoad = sender.Text
        objSpurSizingg.ToothLoad = sender.Text
        UpdateTextBoxes()

    End Sub

    Private Sub txtW_TextChanged(sender As Object, e As EventArgs) Handles txtW.TextChanged

    End Sub

    Private Sub txtTorquep_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtTorquep.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            Me.txtTorquep_LostFocus(sender, e)
            e.Handled = True
        End If
    End Sub

    Private Sub txtTorquep_LostFocus(sender As Object, e As System.EventArgs) Handles txtTorquep.LostFocus
        ' Nothing from this box is stored; the handler only calls UpdateTextBoxes.
        UpdateTextBoxes()

    End Sub

    Private Sub txtTorquep_TextChanged(sender As Object, e As EventArgs) Handles txtTorquep.TextChanged

    End Sub

    Private Sub txtHPp_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtHPp.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            Me.txtHPp_LostFocus(sender, e)
            e.Handled = True
            e.Handled = True
        End If
    End Sub

    Private Sub txtHPp_LostFocus(sender As Object, e As System.EventArgs) Handles txtHPp.LostFocus
        ' Horsepower is set on objSpurSizingp only.
        objSpurSizingp.HorsePower = sender.Text
        UpdateTextBoxes()

    End Sub

    Private Sub txtHPp_TextChanged(sender As Object, e As EventArgs) Handles txtHPp.TextChanged

    End Sub

    Private Sub cboLoadingType_MouseWheel(sender As Object, e As MouseEventArgs) Handles cboLoadingType.MouseWheel
        ' Hands the wheel event to the form's own OnMouseWheel, so the form's wheel handling also
        ' runs while the pointer is over this combo box.
        Me.OnMouseWheel(e)
    End Sub

    Private Sub cboLoadingType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboLoadingType.SelectedIndexChanged

        With Me
            ' The combo box text must match a LoadingType member name exactly; this Enum.Parse
            ' overload is case-sensitive and throws an ArgumentException for any other text.
            Dim TypeLoad As LoadingType = CType([Enum].Parse(GetType(LoadingType), sender.text), LoadingType)

            ' Both gear models store the enum's underlying integer, so a member whose value is 2
            ' is stored as 2.
            Dim q As Integer = TypeLoad
            objSpurGear2.intLoadingType = q
            objSpurGear1.intLoadingType = q
            ' Recalculation starts only after both gears hold the new loading type, so neither
            ' sizing result is computed from a mixed state before the fields refresh.
            objSpurSizingp.Recalculate()
            objSpurSizingg.Recalculate()
            UpdateTextBoxes()
        End With

    End Sub


    Private Sub btnClipboard_Click(sender As Object, e As EventArgs) Handles btnClipboard.Click

        ' CaptureForm1 replaces m_Image with a fresh bitmap of the form, which is then placed on
        ' the clipboard.
        Me.CaptureForm1()
        ' With a single argument, SetDataObject does not keep the image on the clipboard after the
        ' application exits.
        System.Windows.Forms.Clipboard.SetDataObject(m_Image)

        MessageBox.Show("The image was saved to the clipboard.", "GearTrax - Capture to clipboard")

    End Sub
    Private Sub CaptureForm1()

        ' exitFlag is cleared before Pause(500) is called, and the capture starts only after Pause
        ' returns.
        exitFlag = False
        Pause(500)

        Using g As Graphics = Me.CreateGraphics()
            ' The bitmap is sized to the form's Width and Height and takes its resolution from g.
            Dim bmp As New Bitmap(Me.Width, Me.Height, g)
            Using dst As Graphics = Graphics.FromImage(bmp)
                ' dstHDC holds the form's device context and srcHDC the bitmap's; both are needed
                ' for the Win32 BitBlt call.
                Dim dstHDC As IntPtr = g.GetHdc()
                Dim srcHDC As IntPtr = dst.GetHdc()
                ' BitBlt copies Width by Height pixels from the form's context (passed in the
                ' source position) into the bitmap at 0,0; SRCCOPY copies them unchanged.
                GDI32.BitBlt(srcHDC, 0, 0, Me.Width, Me.Height, dstHDC, 0, 0,
                       TernaryRasterOperations.SRCCOPY)

                ' Both HDCs are released before the bitmap is cloned, because GDI+ cannot use a
                ' Graphics object while its HDC is held out.
                g.ReleaseHdc(dstHDC)
                dst.ReleaseHdc(srcHDC)

                ' The previous capture is disposed before it is replaced, so its GDI+ resources
                ' are freed rather than left to the finalizer.
                If m_Image IsNot Nothing Then m_Image.Dispose()
                ' A clone is kept because bmp itself is disposed before this method returns.
                m_Image = CType(bmp.Clone(), Bitmap)

                g.Dispose()
                dst.Dispose()

            End Using
            bmp.Dispose()
        End Using


    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub txtKo_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtKo.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            Me.txtKo_LostFocus(sender, e)
            e.Handled = True
            e.Handled = True
        End If
    End Sub

    Private Sub txtKo_LostFocus(sender As Object, e As System.EventArgs) Handles txtKo.LostFocus

        Dim dblValue As Double
        Dim strTemp As String
        Dim blnValid As Boolean

        ' ExtractSimpleValue does the parsing; this handler reads dblValue and blnValid after the
        ' call and acts only on a valid result.
        strTemp = sender.text
        ExtractSimpleValue(strTemp, dblValue, 4, blnValid)
        If blnValid = True Then

            blnValid = False
            ' Only values above 0.5 and up to 2 are stored, in both gears: 1.25 and 2 are
            ' accepted, while 0.5 or 2.5 leave the previous factor in place without any message.
            If dblValue > 0.5 And dblValue <= 2 Then
                objSpurGear2.dblKo = dblValue
                objSpurGear1.dblKo = dblValue
            End If

        End If

        ' UpdateTextBoxes runs on every path, whether the value was accepted, out of range or
        ' unparsable.
        UpdateTextBoxes()


    End Sub

    Private Sub txtKo_TextChanged(sender As Object, e As EventArgs) Handles txtKo.TextChanged

    End Sub

    Private Sub txtKv_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtKv.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            Me.txtKv_LostFocus(sender, e)
            e.Handled = True
        End If
    End Sub

    Private Sub txtKv_LostFocus(sender As Object, e As System.EventArgs) Handles txtKv.LostFocus

        Dim dblValue As Double
        Dim strTemp As String
        Dim blnValid As Boolean

        strTemp = sender.text
        ExtractSimpleValue(strTemp, dblValue, 4, blnValid)
        If blnValid = True Then

            blnValid = False
            ' Same 0.5 < value <= 2 window as txtKo, and an accepted value goes to both gears.
            If dblValue > 0.5 And dblValue <= 2 Then
                objSpurGear2.dblKv = dblValue
                objSpurGear1.dblKv = dblValue
            End If

        End If

        UpdateTextBoxes()

    End Sub

    Private Sub txtKv_TextChanged(sender As Object, e As EventArgs) Handles txtKv.TextChanged

    End Sub

    Private Sub txtKs_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtKs.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            Me.txtKs_LostFocus(sender, e)
            e.Handled = True
        End If
    End Sub

    Private Sub txtKs_LostFocus(sender As Object, e As System.EventArgs) Handles txtKs.LostFocus

        Dim dblValue As Double
        Dim strTemp As String
        Dim blnValid As Boolean

        strTemp = sender.text
        ExtractSimpleValue(strTemp, dblValue, 4, blnValid)
        If blnValid = True Then

            blnValid = False
            ' Ks follows the same rule: a valid value in the window is written to both gears,
            ' anything else is dropped.
            If dblValue > 0.5 And dblValue <= 2 Then
                objSpurGear2.dblKs = dblValue
                objSpurGear1.dblKs = dblValue
            End If

        End If

        UpdateTextBoxes()
    End Sub

    Private Sub txtKs_TextChanged(sender As Object, e As EventArgs) Handles txtKs.TextChanged

    End Sub

    Private Sub txtZN_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtZN.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            Me.txtZN_LostFocus(sender, e)
            e.Handled = True
        End If
    End Sub

    Private Sub txtZN_LostFocus(sender As Object, e As System.EventArgs) Handles txtZN.LostFocus

        Dim dblValue As Double
        Dim strTemp As String
        Dim blnValid As Boolean

        strTemp = sender.text
        ExtractSimpleValue(strTemp, dblValue, 4, blnValid)
        If blnValid = True Then

            blnValid = False
            ' ZN uses the same window, so for example 0.9 is stored in both gears and 0.4 is
            ' ignored.
            If dblValue > 0.5 And dblValue <= 2 Then
                objSpurGear2.dblZN = dblValue
                objSpurGear1.dblZN = dblValue
            End If

        End If

        UpdateTextBoxes()
    End Sub

    Private Sub txtZN_TextChanged(sender As Object, e As EventArgs) Handles txtZN.TextChanged

    End Sub

    Private Sub txtCH_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtCH.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            Me.txtCH_LostFocus(sender, e)
            e.Handled = True
        End If
    End Sub

    Private Sub txtCH_LostFocus(sender As Object, e As System.EventArgs) Handles txtCH.LostFocus

        Dim dblValue As Double
        Dim strTemp As String
        Dim blnValid As Boolean

        strTemp = sender.text
        ExtractSimpleValue(strTemp, dblValue, 4, blnValid)
        If blnValid = True Then

            blnValid = False
            ' CH is accepted only in the same 0.5 to 2 window and is kept identical on both gears.
            If dblValue > 0.5 And dblValue <= 2 Then
                objSpurGear2.dblCH = dblValue
                objSpurGear1.dblCH = dblValue
            End If

        End If

        UpdateTextBoxes()
    End Sub

    Private Sub txtCH_TextChanged(sender As Object, e As EventArgs) Handles txtCH.TextChanged

    End Sub

    Private Sub txtSH_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtSH.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            Me.txtSH_LostFocus(sender, e)
            e.Handled = True
        End If
    End Sub

    Private Sub txtSH_LostFocus(sender As Object, e As System.EventArgs) Handles txtSH.LostFocus

        Dim dblValue As Double
        Dim strTemp As String
        Dim blnValid As Boolean

        strTemp = sender.text
        ExtractSimpleValue(strTemp, dblValue, 4, blnValid)
        If blnValid = True Then

            blnValid = False
            ' SH follows the same window and both-gear update as the other factors.
            If dblValue > 0.5 And dblValue <= 2 Then
                objSpurGear2.dblSH = dblValue
                objSpurGear1.dblSH = dblValue
            End If

        End If

        UpdateTextBoxes()
    End Sub

    Private Sub txtSH_TextChanged(sender As Object, e As EventArgs) Handles txtSH.TextChanged

    End Sub

    Private Sub txtKT_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtKT.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            Me.txtKT_LostFocus(sender, e)
            e.Handled = True
        End If
    End Sub

    Private Sub txtKT_LostFocus(sender As Object, e As System.EventArgs) Handles txtKT.LostFocus

        Dim dblValue As Double
        Dim strTemp As String
        Dim blnValid As Boolean

        strTemp = sender.text
        ExtractSimpleValue(strTemp, dblValue, 4, blnValid)
        If blnValid = True Then

            blnValid = False
            ' KT uses the same window; an exact 2 passes because the upper bound is inclusive.
            If dblValue > 0.5 And dblValue <= 2 Then
                objSpurGear2.dblKT = dblValue
                objSpurGear1.dblKT = dblValue
            End If

        End If

        UpdateTextBoxes()
    End Sub

    Private Sub txtKT_TextChanged(sender As Object, e As EventArgs) Handles txtKT.TextChanged

    End Sub

    Private Sub txtKR_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtKR.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            Me.txtKR_LostFocus(sender, e)
            e.Handled = True
        End If
    End Sub

    Private Sub txtKR_LostFocus(sender As Object, e As System.EventArgs) Handles txtKR.LostFocus

        Dim dblValue As Double
        Dim strTemp As String
        Dim blnValid As Boolean

        strTemp = sender.text
        ExtractSimpleValue(strTemp, dblValue, 4, blnValid)
        If blnValid = True Then

            blnValid = False
            ' KR uses the same window; a value of exactly 0.5 fails because the lower bound is
            ' exclusive.
            If dblValue > 0.5 And dblValue <= 2 Then
                objSpurGear2.dblKR = dblValue
                objSpurGear1.dblKR = dblValue
            End If

        End If

        UpdateTextBoxes()
    End Sub

    Private Sub txtKR_TextChanged(sender As Object, e As EventArgs) Handles txtKR.TextChanged

    End Sub

    Private Sub txtup_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtup.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            Me.txtup_LostFocus(sender, e)
            e.Handled = True
        End If
    End Sub

    Private Sub txtup_LostFocus(sender As Object, e As System.EventArgs) Handles txtup.LostFocus

        Dim sngValue As Single
        Dim strTemp As String
        Dim dblTemp As New Double
        Dim blnValid As Boolean

        strTemp = sender.text
        ' Commas are removed before parsing, as in the other material inputs below.
        strTemp = Replace(strTemp, ",", "")
        ' dblTemp starts from sngValue, which is 0 for this freshly declared local, before
        ' ExtractSimpleValue writes the parsed value.
        dblTemp = sngValue
        ExtractSimpleValue(strTemp, dblTemp, 4, blnValid)
        ' The parsed Double is narrowed to Single here, so the stored ratio carries Single
        ' precision.
        sngValue = dblTemp
        If blnValid = True Then
            'alter the model
            blnValid = False
            ' No range check: any valid number becomes objSpurGear1's Poisson's ratio, and txtug
            ' sets objSpurGear2's.
            objSpurGear1.sngPoissonsRatio = sngValue
        End If

        UpdateTextBoxes()

    End Sub

    Private Sub txtup_TextChanged(sender As Object, e As EventArgs) Handles txtup.TextChanged

    End Sub

    Private Sub txtug_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtug.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            Me.txtug_LostFocus(sender, e)
            e.Handled = True
        End If
    End Sub

    Private Sub txtug_LostFocus(sender As Object, e As System.EventArgs) Handles txtug.LostFocus

        Dim sngValue As Single
        Dim strTemp As String
        Dim dblTemp As New Double
        Dim blnValid As Boolean

        strTemp = sender.text
        strTemp = Replace(strTemp, ",", "")
        dblTemp = sngValue
        ExtractSimpleValue(strTemp, dblTemp, 4, blnValid)
        sngValue = dblTemp
        If blnValid = True Then
            'alter the model
            blnValid = False
            objSpurGear2.sngPoissonsRatio = sngValue
        End If

        UpdateTextBoxes()

    End Sub

    Private Sub txtug_TextChanged(sender As Object, e As EventArgs) Handles txtug.TextChanged

    End Sub

    Private Sub txtEp_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtEp.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            Me.txtEp_LostFocus(sender, e)
            e.Handled = True
        End If
    End Sub

    Private Sub txtEp_LostFocus(sender As Object, e As System.EventArgs) Handles txtEp.LostFocus

        Dim sngValue As Single
        Dim strTemp As String
        Dim dblTemp As New Double
        Dim blnValid As Boolean

        strTemp = sender.text
        ' Stripping commas lets grouped input parse: "30,000,000" becomes "30000000" before
        ' ExtractSimpleValue sees it.
        strTemp = Replace(strTemp, ",", "")
        dblTemp = sngValue
        ExtractSimpleValue(strTemp, dblTemp, 4, blnValid)
        ' As a Single the modulus keeps only 24 bits of mantissa, so 30000000 is held exactly but
        ' 30000001 rounds to 30000000.
        sngValue = dblTemp
        If blnValid = True Then
            'alter the model
            blnValid = False
            ' Only objSpurGear1 receives this modulus; txtEg writes objSpurGear2's.
            objSpurGear1.sngModulusOfElasticityPSI = sngValue
        End If

        UpdateTextBoxes()

    End Sub

    Private Sub txtEp_TextChanged(sender As Object, e As EventArgs) Handles txtEp.TextChanged

    End Sub

    Private Sub txtEg_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtEg.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            Me.txtEg_LostFocus(sender, e)
            e.Handled = True
        End If
    End Sub

    Private Sub txtEg_LostFocus(sender As Object, e As System.EventArgs) Handles txtEg.LostFocus

        Dim sngValue As Single
        Dim strTemp As String
        Dim dblTemp As New Double
        Dim blnValid As Boolean

        strTemp = sender.text
        strTemp = Replace(strTemp, ",", "")
        dblTemp = sngValue
        ExtractSimpleValue(strTemp, dblTemp, 4, blnValid)
        sngValue = dblTemp
        If blnValid = True Then
            'alter the model
            blnValid = False
            objSpurGear2.sngModulusOfElasticityPSI = sngValue
        End If

        UpdateTextBoxes()

    End Sub

    Private Sub txtEg_TextChanged(sender As Object, e As EventArgs) Handles txtEg.TextChanged

    End Sub



    Private Sub txtI_TextChanged(sender As Object, e As EventArgs) Handles txtI.TextChanged

    End Sub

    Private Sub txtPSIAllowable_sac_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtPSIAllowable_sac.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            Me.txtPSIAllowable_sac_LostFocus(sender, e)
            e.Handled = True
        End If
    End Sub

    Private Sub txtPSIAllowable_sac_LostFocus(sender As Object, e As System.EventArgs) Handles txtPSIAllowable_sac.LostFocus

        Dim sngValue As Single
        Dim strTemp As String
        Dim dblTemp As New Double
        Dim blnValid As Boolean

        strTemp = sender.text
        strTemp = Replace(strTemp, ",", "")
        dblTemp = sngValue
        ExtractSimpleValue(strTemp, dblTemp, 4, blnValid)
        ' sngValue is Single, so the allowable stress written to both gears carries Single
        ' precision, whatever dblSac's own type is.
        sngValue = dblTemp
        If blnValid = True Then
            'alter the model
            blnValid = False
            ' Unlike the Poisson's ratio and modulus boxes, this value is written to both gears,
            ' with no range check.
            objSpurGear2.dblSac = sngValue
            objSpurGear1.dblSac = sngValue
        End If

        UpdateTextBoxes()

    End Sub

    Private Sub ckbShowParabolic_CheckedChanged(sender As Object, e As EventArgs) Handles ckbShowParabolic.CheckedChanged
        ' The main form's cursor is saved so it can be put back after the wait cursor.
        Dim myCur As Cursor = frmGearTrax.Cursor
        frmGearTrax.Cursor = Cursors.WaitCursor

        ' The option flag simply mirrors the check state.
        If CBool(sender.Checked) = True Then
            objOptions.blnShowParabolic = True
        Else
            objOptions.blnShowParabolic = False
        End If
        frmGearTrax.Cursor = myCur
        ' The repaint is skipped until this form's window handle exists, so a check change made
        ' before that only updates the option.
        If Me.IsHandleCreated Then frmGearTrax.picScreen.Refresh()
    End Sub

    ' Checked/Unchecked: Minimum tooth thickness at root diameter is input
    Private Sub chbMinimumToothThickness_CheckedChanged(sender As Object, e As EventArgs) Handles chbMinimumToothThickness.CheckedChanged
        ' Ignore this proc if changing the state of the check box programmatically
        If Not blnIsLoading Then
            ' No setting is read from the check box here; the handler recalculates both sides,
            ' refreshes the fields, then repaints the main picture.
            With Me
                ' Get the current mouse cursor.
                Dim myCur As Cursor = frmGearTrax.Cursor

                frmGearTrax.Cursor = Cursors.WaitCursor

                ' Both sizing objects recalculate before UpdateTextBoxes, so the fields show
                ' results that match the new check state.
                objSpurSizingp.Recalculate()
                objSpurSizingg.Recalculate()
                UpdateTextBoxes()
                frmGearTrax.picScreen.Refresh()

                ' return the mouse cursor to its former shape.
                frmGearTrax.Cursor = myCur
            End With
        End If
    End Sub

    Private Sub chkUseAlternativeSizingMethod_CheckedChanged(sender As Object, e As EventArgs) Handles chkUseAlternativeSizingMethod.CheckedChanged
        ' The setting is stored on both gear objects, 1 when checked and 0 when cleared, even
        ' while blnIsLoading is set; only the recalculation below is skipped then.
        If (sender.checked = True) Then
            objAPSpurGear2.intSpurSizingMethod = 1
            objAPSpurGear1.intSpurSizingMethod = 1
        Else
            objAPSpurGear2.intSpurSizingMethod = 0
            objAPSpurGear1.intSpurSizingMethod = 0
        End If

        ' Ignore this proc if changing the state of the check box programmatically
        If Not blnIsLoading Then
            With Me
                ' Get the current mouse cursor.
                Dim myCur As Cursor = frmGearTrax.Cursor

                frmGearTrax.Cursor = Cursors.WaitCursor

                ' Recalculation follows the stored setting, so both sizing results use the same
                ' method before the fields and picture refresh.
                objSpurSizingp.Recalculate()
                objSpurSizingg.Recalculate()
                UpdateTextBoxes()
                frmGearTrax.picScreen.Refresh()

                ' return the mouse cursor to its former shape.
                frmGearTrax.Cursor = myCur
            End With
        End If

    End Sub

    Private Sub chkUseHobTip_CheckedChanged(sender As Object, e As EventArgs) Handles chkUseHobTip.CheckedChanged
        ' As with the sizing method, both gears get 1 or 0 before the blnIsLoading check, so
        ' loading code still changes the stored setting.
        If (sender.checked = True) Then
            objAPSpurGear2.intUseHobTipAsMinRadius = 1
            objAPSpurGear1.intUseHobTipAsMinRadius = 1
        Else
            objAPSpurGear2.intUseHobTipAsMinRadius = 0
            objAPSpurGear1.intUseHobTipAsMinRadius = 0
        End If

        ' Ignore this proc if changing the state of the check box programmatically
        If Not blnIsLoading Then
            With Me
                ' Get the current mouse cursor.
                Dim myCur As Cursor = frmGearTrax.Cursor

                frmGearTrax.Cursor = Cursors.WaitCursor

                ' Both sides are recalculated together so the two sizing results agree on the
                ' hob-tip setting before the fields and picture refresh.
                objSpurSizingp.Recalculate()
                objSpurSizingg.Recalculate()
                UpdateTextBoxes()
                frmGearTrax.picScreen.Refresh()

                ' return the mouse cursor to its former shape.
                frmGearTrax.Cursor = myCur
            End With
        End If
    End Sub

    Private Sub txtLoadPAp_TextChanged(sender As Object, e As EventArgs) Handles txtLoadPAp.TextChanged

    End Sub

End Class
