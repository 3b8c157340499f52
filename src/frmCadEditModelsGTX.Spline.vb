''' <summary>
''' The revised limit boxes of the spline tabs. Each takes a length (numbers only), is marked while
''' it differs from the current value beside it, and on leaving writes a value that differs to the
''' spline being revised, which then keeps entered limits (no tolerance class) and is recalculated.
''' </summary>
Partial Public Class frmCadEditModelsGTX
    ''' <summary>
    ''' Filters typing into the external spline's limit boxes. Enter writes the value at once
    ''' through the LostFocus handler, without leaving the box. Any character but a digit, a control
    ''' key, ".", "," or "-" is swallowed, so a box holds a sign, digits and a decimal mark of
    ''' either kind, though several signs or marks can still be typed.
    ''' </summary>
    Private Sub txtSplineEXTRevised_KeyPress(sender As Object, e As KeyPressEventArgs) Handles _
        txtSplineEXTDiameterMajorMaximumRevised.KeyPress, _
        txtSplineEXTDiameterMajorMinimumRevised.KeyPress, _
        txtSplineEXTDiameterMinorMaximumRevised.KeyPress, _
        txtSplineEXTDiameterMinorMinimumRevised.KeyPress, _
        txtSplineEXTToothThicknessActualMaximumRevised.KeyPress, _
        txtSplineEXTToothThicknessActualMinimumRevised.KeyPress, _
        txtSplineEXTToothThicknessEffectiveMaximumRevised.KeyPress, _
        txtSplineEXTToothThicknessEffectiveMinimumRevised.KeyPress
        If e.KeyChar = ControlChars.Cr Then
            txtSplineEXTRevised_LostFocus(sender, EventArgs.Empty)
            ' Marked handled so the Enter key itself never reaches the text box.
            e.Handled = True
        ElseIf Not (Char.IsDigit(e.KeyChar) OrElse Char.IsControl(e.KeyChar) OrElse e.KeyChar = "."c OrElse e.KeyChar = ","c OrElse e.KeyChar = "-"c) Then
            ' Rejected characters are dropped here; Backspace and other control characters passed
            ' the test above, so editing keys still work.
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Marks a limit box light yellow while its number differs from the current box beside it. That
    ''' box is found by the same name without "Revised" (txtSplineEXTDiameterMajorMaximum for the
    ''' major diameter maximum box). This runs on every keystroke and again when the LostFocus
    ''' handler reformats the text.
    ''' </summary>
    Private Sub txtSplineEXTRevised_TextChanged(sender As Object, e As EventArgs) Handles _
        txtSplineEXTDiameterMajorMaximumRevised.TextChanged, _
        txtSplineEXTDiameterMajorMinimumRevised.TextChanged, _
        txtSplineEXTDiameterMinorMaximumRevised.TextChanged, _
        txtSplineEXTDiameterMinorMinimumRevised.TextChanged, _
        txtSplineEXTToothThicknessActualMaximumRevised.TextChanged, _
        txtSplineEXTToothThicknessActualMinimumRevised.TextChanged, _
        txtSplineEXTToothThicknessEffectiveMaximumRevised.TextChanged, _
        txtSplineEXTToothThicknessEffectiveMinimumRevised.TextChanged
        Dim txtRevised As TextBox = CType(sender, TextBox)
        Dim txtCurrent As Control = Me.Controls.Find(txtRevised.Name.Replace("Revised", ""), True).FirstOrDefault
        ' Val stops at a comma, so "12,7" compares here as 12 while the LostFocus handler reads it
        ' as 12.7; when no current box is found, the box is never marked.
        Dim blnChanged As Boolean = txtCurrent IsNot Nothing AndAlso Val(txtRevised.Text) <> Val(txtCurrent.Text)
        txtRevised.BackColor = If(blnChanged, Color.LightYellow, SystemColors.Window)
    End Sub

    ''' <summary>
    ''' Writes a revised limit to the field mySplineEXT itself, so the value reaches the new spline
    ''' that Link makes for a legacy part. Runs on leaving the box and, through KeyPress, on Enter.
    ''' </summary>
    Private Sub txtSplineEXTRevised_LostFocus(sender As Object, e As EventArgs) Handles _
        txtSplineEXTDiameterMajorMaximumRevised.LostFocus, _
        txtSplineEXTDiameterMajorMinimumRevised.LostFocus, _
        txtSplineEXTDiameterMinorMaximumRevised.LostFocus, _
        txtSplineEXTDiameterMinorMinimumRevised.LostFocus, _
        txtSplineEXTToothThicknessActualMaximumRevised.LostFocus, _
        txtSplineEXTToothThicknessActualMinimumRevised.LostFocus, _
        txtSplineEXTToothThicknessEffectiveMaximumRevised.LostFocus, _
        txtSplineEXTToothThicknessEffectiveMinimumRevised.LostFocus
        Dim txtRevised As TextBox = CType(sender, TextBox)
        ' An empty box leaves the spline's limit as it is rather than writing 0.
        If txtRevised.Text.Trim = "" Then Exit Sub
        ' The comma becomes a point so both decimal marks read alike: "12,7" gives 12.7, and
        ' "-0.5" gives -0.5.
        Dim dblValue As Double = Val(txtRevised.Text.Replace(",", "."))
        ' A value equal to the current one changes nothing, so tabbing through a box does not drop
        ' the tolerance class: typing "1.25" against a current "1.2500" ends here.
        If dblValue = Val(CurrentBox(txtRevised).Text) Then Exit Sub
        With mySplineEXT
            ' Entered limits hold only without a tolerance class; the limits computed so far are kept.
            Select Case .Standard
                ' Each standard keeps its class in a different property: DIN 5480 and 5482 in
                ' Deviation, JIS B 1603 in the JIS tolerance class, any other standard in
                ' Tolerance_Class. Only that one property is set to No_Class, and the others keep
                ' their values.
                Case SplineInherit.InternationalStandard.DIN_5480, SplineInherit.InternationalStandard.DIN_5482
                    .Deviation = SplineExternal.enmTolerance_Position.No_Class
                Case SplineInherit.InternationalStandard.JIS_B_1603
                    .Tolerance_Class_JIS = SplineExternal.enumTolerance_ClassJIS.No_Class
                Case Else
                    .Tolerance_Class = SplineExternal.enumTolerance_Class.No_Class
            End Select
            ' Only the limit named by the box is set. It is then shown back in the spline's
            ' strDecimals format, which fires TextChanged again to refresh the mark.
            Select Case txtRevised.Name
                Case "txtSplineEXTDiameterMajorMaximumRevised" : .dblMajorDiameterMax = dblValue : txtRevised.Text = Format(.dblMajorDiameterMax, .strDecimals)
                Case "txtSplineEXTDiameterMajorMinimumRevised" : .dblMajorDiameterMin = dblValue : txtRevised.Text = Format(.dblMajorDiameterMin, .strDecimals)
                Case "txtSplineEXTDiameterMinorMaximumRevised" : .dblMinorDiameterMax = dblValue : txtRevised.Text = Format(.dblMinorDiameterMax, .strDecimals)
                Case "txtSplineEXTDiameterMinorMinimumRevised" : .dblMinorDiameterMin = dblValue : txtRevised.Text = Format(.dblMinorDiameterMin, .strDecimals)
                Case "txtSplineEXTToothThicknessActualMaximumRevised" : .dblMaxActualToothThickness = dblValue : txtRevised.Text = Format(.dblMaxActualToothThickness, .strDecimals)
                Case "txtSplineEXTToothThicknessActualMinimumRevised" : .dblMinActualToothThickness = dblValue : txtRevised.Text = Format(.dblMinActualToothThickness, .strDecimals)
                Case "txtSplineEXTToothThicknessEffectiveMaximumRevised" : .dblMaxEffectiveToothThickness = dblValue : txtRevised.Text = Format(.dblMaxEffectiveToothThickness, .strDecimals)
                Case "txtSplineEXTToothThicknessEffectiveMinimumRevised" : .dblMinEffectiveToothThickness = dblValue : txtRevised.Text = Format(.dblMinEffectiveToothThickness, .strDecimals)
            End Select
            ' Set after the class and the limit are both in place.
            .Recalculate = True
        End With
    End Sub

    ''' <summary>
    ''' Same filter for the internal spline's limit boxes, whose widths are of spaces rather than
    ''' teeth.
    ''' </summary>
    Private Sub txtSplineINTRevised_KeyPress(sender As Object, e As KeyPressEventArgs) Handles _
        txtSplineINTDiameterMajorMaximumRevised.KeyPress, _
        txtSplineINTDiameterMajorMinimumRevised.KeyPress, _
        txtSplineINTDiameterMinorMaximumRevised.KeyPress, _
        txtSplineINTDiameterMinorMinimumRevised.KeyPress, _
        txtSplineINTSpaceWidthActualMaximumRevised.KeyPress, _
        txtSplineINTSpaceWidthActualMinimumRevised.KeyPress, _
        txtSplineINTSpaceWidthEffectiveMaximumRevised.KeyPress, _
        txtSplineINTSpaceWidthEffectiveMinimumRevised.KeyPress
        If e.KeyChar = ControlChars.Cr Then
            txtSplineINTRevised_LostFocus(sender, EventArgs.Empty)
            e.Handled = True
        ElseIf Not (Char.IsDigit(e.KeyChar) OrElse Char.IsControl(e.KeyChar) OrElse e.KeyChar = "."c OrElse e.KeyChar = ","c OrElse e.KeyChar = "-"c) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' As for the external boxes: yellow while the number differs from the current box of the same
    ''' name without "Revised". A comma cuts Val short here too.
    ''' </summary>
    Private Sub txtSplineINTRevised_TextChanged(sender As Object, e As EventArgs) Handles _
        txtSplineINTDiameterMajorMaximumRevised.TextChanged, _
        txtSplineINTDiameterMajorMinimumRevised.TextChanged, _
        txtSplineINTDiameterMinorMaximumRevised.TextChanged, _
        txtSplineINTDiameterMinorMinimumRevised.TextChanged, _
        txtSplineINTSpaceWidthActualMaximumRevised.TextChanged, _
        txtSplineINTSpaceWidthActualMinimumRevised.TextChanged, _
        txtSplineINTSpaceWidthEffectiveMaximumRevised.TextChanged, _
        txtSplineINTSpaceWidthEffectiveMinimumRevised.TextChanged
        Dim txtRevised As TextBox = CType(sender, TextBox)
        Dim txtCurrent As Control = Me.Controls.Find(txtRevised.Name.Replace("Revised", ""), True).FirstOrDefault
        Dim blnChanged As Boolean = txtCurrent IsNot Nothing AndAlso Val(txtRevised.Text) <> Val(txtCurrent.Text)
        txtRevised.BackColor = If(blnChanged, Color.LightYellow, SystemColors.Window)
    End Sub

    ''' <summary>
    ''' Writes a revised limit to mySplineINT, with the same steps as the external handler: empty
    ''' and unchanged values are skipped, the comma is read as a point, the standard's class is set
    ''' to No_Class, and the box is reformatted.
    ''' </summary>
    Private Sub txtSplineINTRevised_LostFocus(sender As Object, e As EventArgs) Handles _
        txtSplineINTDiameterMajorMaximumRevised.LostFocus, _
        txtSplineINTDiameterMajorMinimumRevised.LostFocus, _
        txtSplineINTDiameterMinorMaximumRevised.LostFocus, _
        txtSplineINTDiameterMinorMinimumRevised.LostFocus, _
        txtSplineINTSpaceWidthActualMaximumRevised.LostFocus, _
        txtSplineINTSpaceWidthActualMinimumRevised.LostFocus, _
        txtSplineINTSpaceWidthEffectiveMaximumRevised.LostFocus, _
        txtSplineINTSpaceWidthEffectiveMinimumRevised.LostFocus
        Dim txtRevised As TextBox = CType(sender, TextBox)
        If txtRevised.Text.Trim = "" Then Exit Sub
        Dim dblValue As Double = Val(txtRevised.Text.Replace(",", "."))
        If dblValue = Val(CurrentBox(txtRevised).Text) Then Exit Sub
        With mySplineINT
            ' Entered limits hold only without a tolerance class; the limits computed so far are kept.
            Select Case .Standard
                ' DIN 5480 and 5482 clear Deviation, JIS B 1603 the JIS class, and other standards
                ' Tolerance_Class, each through the internal spline's own enumerations.
                Case SplineInherit.InternationalStandard.DIN_5480, SplineInherit.InternationalStandard.DIN_5482
                    .Deviation = SplineInternal.enmTolerance_Position.No_Class
                Case SplineInherit.InternationalStandard.JIS_B_1603
                    .Tolerance_Class_JIS = SplineInternal.enumTolerance_ClassJIS.No_Class
                Case Else
                    .Tolerance_Class = SplineInternal.enumTolerance_Class.No_Class
            End Select
            ' The four space-width boxes map to space-width fields where the external spline has
            ' tooth thickness; the diameter boxes map alike on both splines.
            Select Case txtRevised.Name
                Case "txtSplineINTDiameterMajorMaximumRevised" : .dblMajorDiameterMax = dblValue : txtRevised.Text = Format(.dblMajorDiameterMax, .strDecimals)
                Case "txtSplineINTDiameterMajorMinimumRevised" : .dblMajorDiameterMin = dblValue : txtRevised.Text = Format(.dblMajorDiameterMin, .strDecimals)
                Case "txtSplineINTDiameterMinorMaximumRevised" : .dblMinorDiameterMax = dblValue : txtRevised.Text = Format(.dblMinorDiameterMax, .strDecimals)
                Case "txtSplineINTDiameterMinorMinimumRevised" : .dblMinorDiameterMin = dblValue : txtRevised.Text = Format(.dblMinorDiameterMin, .strDecimals)
                Case "txtSplineINTSpaceWidthActualMaximumRevised" : .dblMaxActualSpaceWidth = dblValue : txtRevised.Text = Format(.dblMaxActualSpaceWidth, .strDecimals)
                Case "txtSplineINTSpaceWidthActualMinimumRevised" : .dblMinActualSpaceWidth = dblValue : txtRevised.Text = Format(.dblMinActualSpaceWidth, .strDecimals)
                Case "txtSplineINTSpaceWidthEffectiveMaximumRevised" : .dblMaxEffectiveSpaceWidth = dblValue : txtRevised.Text = Format(.dblMaxEffectiveSpaceWidth, .strDecimals)
                Case "txtSplineINTSpaceWidthEffectiveMinimumRevised" : .dblMinEffectiveSpaceWidth = dblValue : txtRevised.Text = Format(.dblMinEffectiveSpaceWidth, .strDecimals)
            End Select
            ' Raised last, once the cleared class and the new limit are both set.
            .Recalculate = True
        End With
    End Sub

End Class
