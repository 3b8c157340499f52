Imports System.Drawing
Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms

''' <summary>
''' The Spur screen as the program starts it: Form1's default instance is shown, so Form1_Load
''' builds the controls (av) and switches to the Spur screen. The mouse and keys go through the
''' handlers the program wires on PIX and Text1.
''' </summary>
Public Class ControlsTests

    ''' <summary>
    ''' Starts the form before a test body is compiled: Mono may run a module's initializer when a
    ''' method naming it is compiled, and the program first uses its modules from Form1.
    ''' </summary>
    Public Sub New()
        DefaultSpurPair()
        StartedForm1().ResetValuesAll()
    End Sub

    ''' <summary>Raises a control's event the way Windows Forms does, through its protected On... method.</summary>
    Private Shared Sub Raise(target As Control, strOn As String, e As EventArgs)
        GetType(Control).GetMethod(strOn, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(target, {e})
    End Sub

    ''' <summary>A left click (down, up) on PIX at the centre of the control.</summary>
    Private Shared Sub ClickOn(f As Form1, c As BasicInherit)
        Dim e As New MouseEventArgs(MouseButtons.Left, 1, c.Left + c.Width \ 2, c.Top + c.Height \ 2, 0)
        Raise(f.PIX, "OnMouseDown", e)
        Raise(f.PIX, "OnMouseUp", e)
    End Sub

    ''' <summary>The first control of type T on the active screen bound to strProperty for the given gear.</summary>
    Private Shared Function Bound(Of T As BasicInherit)(f As Form1, strProperty As String, Optional objComponent As Object = Nothing) As T
        For Each c As Object In f.colActive
            If TypeOf c Is T AndAlso c.PropertyName = strProperty AndAlso
               (objComponent Is Nothing OrElse c.Components(1) Is objComponent) Then Return CType(c, T)
        Next
        Return Nothing
    End Function

    <Fact>
    Public Sub SpurScreenIsDrawnOnPIX()
        Dim f = StartedForm1()
        Assert.Same(colControlsSpur, f.colActive)
        Dim txt = Bound(Of TextBoxKC)(f, "Pitch_Diametral")
        Assert.True(txt.Visible)

        ' A point inside the box, left of its right-aligned text: PIX's Paint draws it with the
        ' text box fill (a gradient between the style's two text box colours); hidden, the screen shows.
        Dim x = txt.Left + 3, y = txt.Top + txt.Height \ 2
        Dim bmp As New Bitmap(f.PIX.Width, f.PIX.Height)
        f.PIX.DrawToBitmap(bmp, New Rectangle(0, 0, bmp.Width, bmp.Height))
        Dim pxShown = bmp.GetPixel(x, y)
        txt.Visible = False
        f.PIX.DrawToBitmap(bmp, New Rectangle(0, 0, bmp.Width, bmp.Height))
        Dim pxHidden = bmp.GetPixel(x, y)
        txt.Visible = True

        Dim cU = objOptions.Style.Color_Textbox_Upper, cL = objOptions.Style.Color_Textbox_Lower
        Assert.InRange(CInt(pxShown.R), Math.Min(cU.R, cL.R) - 2, Math.Max(cU.R, cL.R) + 2)
        Assert.InRange(CInt(pxShown.G), Math.Min(cU.G, cL.G) - 2, Math.Max(cU.G, cL.G) + 2)
        Assert.InRange(CInt(pxShown.B), Math.Min(cU.B, cL.B) - 2, Math.Max(cU.B, cL.B) + 2)
        Assert.NotEqual(pxShown, pxHidden)
    End Sub

    <Fact>
    Public Sub TextBoxClickOpensEditorAndEnterWritesAndRecalculates()
        Dim f = StartedForm1()
        Dim txt = Bound(Of TextBoxKC)(f, "Pitch_Diametral")
        Dim txtPD = Bound(Of TextBoxKC)(f, "Diameter_Pitch", objSpurGear1)

        Dim strPDBefore = txtPD.Text

        ClickOn(f, txt)
        Assert.True(f.Text1.Visible)
        Assert.Equal(New Point(txt.Left, txt.Top), f.Text1.Location)
        Assert.Equal(txt.Text, f.Text1.Text)

        f.Text1.Text = "8"
        Raise(f.Text1, "OnKeyPress", New KeyPressEventArgs(ChrW(13)))

        ' Written to every gear of the text box; the pinion's pitch diameter, 18 teeth / 8 = 2.25 in,
        ' is recalculated and its box shows the new value.
        Assert.False(f.Text1.Visible)
        Assert.Equal(8.0, objSpurGear1.dblDiametralPitch, 9)
        Assert.Equal(8.0, objSpurGear2.dblDiametralPitch, 9)
        Assert.Equal(2.25 * objSpurGear1.Inch, objSpurGear1.dblPitchDiameter, 9)
        Assert.Equal(objSpurGear1.Diameter_Pitch, txtPD.Text)
        Assert.NotEqual(strPDBefore, txtPD.Text)
        Assert.Equal("8.0000", txt.Text)
    End Sub

    <Fact>
    Public Sub CheckBoxClickTogglesItAndItsProperty()
        Dim f = StartedForm1()
        Dim chk = Bound(Of CheckBoxKC)(f, "Visiblep")
        Dim blnBefore = chk.Checked

        ClickOn(f, chk)
        Assert.Equal(Not blnBefore, chk.Checked)
        Assert.Equal(chk.Checked, objSpurGear1.Visiblep)

        ClickOn(f, chk)
        Assert.Equal(blnBefore, chk.Checked)
        Assert.Equal(blnBefore, objSpurGear1.Visiblep)
    End Sub
    <Fact>
    Public Sub TetherButtonOnTheWindowUntethersAndTethersAndIsSaved()
        Dim f = StartedForm1()
        Dim g = GearTrax.My.MyProject.Forms.frmGearTrax
        Dim strOptions = Path.Combine(Path_Options(), f.OptionsFileName())
        ' The buttons placed from the window's height at start lie on it.
        Assert.InRange(btnTether.Top + btnTether.Height, 0, f.ClientSize.Height)
        Assert.InRange(btnSpurSizingRefresh.Top + btnSpurSizingRefresh.Height, 0, f.ClientSize.Height)
        Assert.Equal(f.Top + f.Height, g.Top)

        ClickOn(f, btnTether)
        Assert.False(objOptions.Tether_Graphics_Form)
        Assert.Contains("Tether_Graphics_Form>false<", File.ReadAllText(strOptions))
        Assert.Equal(f.Top + f.Height + 20, g.Top)
        ' A double-click on its top edge stretches it to the screen's height: one that high already stays so.
        g.Top = 0 : g.Height = Screen.PrimaryScreen.Bounds.Height
        Raise(g.picScreen2, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, 100, 3, 0))
        Raise(g.picScreen2, "OnDoubleClick", EventArgs.Empty)
        Assert.Equal(Screen.PrimaryScreen.Bounds.Height, g.Height)

        ClickOn(f, btnTether)
        Assert.True(objOptions.Tether_Graphics_Form)
        Assert.Contains("Tether_Graphics_Form>true<", File.ReadAllText(strOptions))
        Assert.Equal(f.Top + f.Height, g.Top)
    End Sub

    <Fact>
    Public Sub GraphicsWindowShowsWhenTheUntetheredProgramStarts()
        Dim f = StartedForm1()
        Dim g = GearTrax.My.MyProject.Forms.frmGearTrax
        objOptions.Tether_Graphics_Form = False
        g.Visible = False
        Try
            GetType(Form).GetMethod("OnShown", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f, {EventArgs.Empty})
            Assert.True(g.Visible)
        Finally
            objOptions.Tether_Graphics_Form = True
            g.Visible = True
            f.Tether(True)
        End Try
    End Sub

    <Fact>
    Public Sub OpenBalancePanelShowsTheAutoAdjustSplit()
        Dim f = StartedForm1()
        ClickOn(f, btnBalanceSpur)
        Dim txt = colExpandedCollection.OfType(Of TextBoxKC).First(Function(c) c.PropertyName = "Addendum_Modification_Coefficient" AndAlso c.Components(1) Is objSpurGear1)
        Try
            ClickOn(f, colExpandedCollection.OfType(Of ButtonImgKC).First(Function(c) c.UniqueName = "btnAutoAdjust"))
            Assert.NotEqual(0.0, objSpurGear1.dblAddModCoef)
            Assert.Equal(objSpurGear1.Addendum_Modification_Coefficient, txt.Text)
        Finally
            ClickOn(f, btnBalanceSpur)
        End Try
    End Sub

    <Fact>
    Public Sub OpenedFileIsRepaintedOnPIX()
        Dim f = StartedForm1()
        Dim strFile = Path.Combine(Path.GetTempPath(), "ctl_" & Guid.NewGuid.ToString("N") & ".gtx")
        Answering(Sub() f.mnuFileSaveAsAssembly.PerformClick(), strFile)
        objSpurGear1.Pitch_Diametral = "8"
        f.ResetValuesAll()
        Application.DoEvents()
        Dim txt = Bound(Of TextBoxKC)(f, "Pitch_Diametral")
        Dim strPainted As String = Nothing
        Dim onPaint As PaintEventHandler = Sub() strPainted = txt.Text
        AddHandler f.PIX.Paint, onPaint
        Try
            ' File > Recent files opens the saved pair (pitch 10); the screen is painted with it.
            f.mnuNewRecentFilesItem0.PerformClick()
            Application.DoEvents()
            Assert.Equal("10.0000", strPainted)
        Finally
            RemoveHandler f.PIX.Paint, onPaint
            File.Delete(strFile)
        End Try
    End Sub

    <Fact>
    Public Sub RenamedLabelLeavesTheNextTextButtonAlone()
        Dim f = StartedForm1()
        f.mnuToolsGeneralOptions.PerformClick()
        Dim lbl = f.colActive.OfType(Of LabelKC).First(Function(c) c.PropertyName = "Default_Units")
        Dim btn = f.colActive.OfType(Of ButtonTxtKC).First(Function(c) c.PropertyName = "Save_Language")
        Dim strCaption = objOptions.Language.Default_Units, strSave = btn.Text1
        ClickOn(f, chkEnableLabelEdit)
        ' Ctrl held (Mono's X11 keyboard state) on the caption: its editor opens; the new caption and Return.
        Dim kb = GetType(Control).Assembly.GetType("System.Windows.Forms.XplatUIX11").GetField("Keyboard", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
        Dim keys = CType(kb.GetType.GetField("key_state_table", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(kb), Byte())
        keys(&H11) = &H80
        Dim e As New MouseEventArgs(MouseButtons.Left, 1, lbl.Left + 10, lbl.Top + 8, 0)
        Raise(f.PIX, "OnMouseDown", e)
        Raise(f.PIX, "OnMouseUp", e)
        keys(&H11) = 0
        f.Text1.Text = "Units of new parts"
        Raise(f.Text1, "OnKeyPress", New KeyPressEventArgs(ChrW(13)))
        Try
            Answering(Sub() ClickOn(f, btn))
            Assert.Equal(strSave, btn.Text1)
            Assert.Equal(strSave, objOptions.Language.Save_Language)
        Finally
            objOptions.Language.Default_Units = strCaption
            ClickOn(f, chkEnableLabelEdit)
            ClickOn(f, cboGearTraxTabs)
            f.List1.SelectedIndex = f.List1.Items.Cast(Of Object).ToList.FindIndex(Function(o) o.ToString = "Spur_Helical")
        End Try
    End Sub

    <Fact>
    Public Sub EscapedEditIsWrittenNowhere()
        Dim f = StartedForm1()
        ' Escape in the pitch box, then a click that opens the pinion's tooth count (closed with Return).
        Dim nud = Bound(Of NumericUpDownBoxKC)(f, "Number_of_teeth", objSpurGear1)
        ClickOn(f, Bound(Of TextBoxKC)(f, "Pitch_Diametral"))
        f.Text1.Text = "7"
        Raise(f.Text1, "OnKeyPress", New KeyPressEventArgs(ChrW(27)))
        Dim e As New MouseEventArgs(MouseButtons.Left, 1, nud.Left + 3, nud.Top + nud.Height \ 2, 0)
        Raise(f.PIX, "OnMouseDown", e)
        Raise(f.PIX, "OnMouseUp", e)
        Raise(f.Text1, "OnKeyPress", New KeyPressEventArgs(ChrW(13)))
        Assert.Equal("18", objSpurGear1.Number_of_teeth)
        Assert.Equal(10.0, objSpurGear1.dblDiametralPitch, 9)
        ' Escape in General options' Max Number of Teeth, then Save Language.
        f.mnuToolsGeneralOptions.PerformClick()
        Dim txt = Bound(Of TextBoxKC)(f, "Max_Number_of_Teeth")
        Dim btn = f.colActive.OfType(Of ButtonTxtKC).First(Function(c) c.PropertyName = "Save_Language")
        Dim strTeeth = objOptions.Max_Number_of_Teeth, strSave = btn.Text1
        ClickOn(f, txt)
        f.Text1.Text = "777"
        Raise(f.Text1, "OnKeyPress", New KeyPressEventArgs(ChrW(27)))
        Try
            Answering(Sub() ClickOn(f, btn))
            Assert.Equal(strTeeth, objOptions.Max_Number_of_Teeth)
            Assert.Equal(strSave, btn.Text1)
            Assert.Equal(strSave, objOptions.Language.Save_Language)
        Finally
            objOptions.Language.Save_Language = strSave
            btn.Text1 = strSave
            ClickOn(f, cboGearTraxTabs)
            f.List1.SelectedIndex = f.List1.Items.Cast(Of Object).ToList.FindIndex(Function(o) o.ToString = "Spur_Helical")
        End Try
    End Sub

    <Fact>
    Public Sub EditLeftOpenGoesIntoItsOwnBox()
        Dim f = StartedForm1()
        ' 25 typed into the pinion's tooth count and left open; then a click on the gear's up arrow.
        ClickOn(f, Bound(Of NumericUpDownBoxKC)(f, "Number_of_teeth", objSpurGear1))
        f.Text1.Text = "25"
        Dim nud = Bound(Of NumericUpDownBoxKC)(f, "Number_of_teeth", objSpurGear2)
        Dim e As New MouseEventArgs(MouseButtons.Left, 1, nud.Left + nud.Width - 3, nud.Top + 3, 0)
        Raise(f.PIX, "OnMouseDown", e)
        Raise(f.PIX, "OnMouseUp", e)
        Assert.Equal({25, 29}, {objSpurGear1.intNumberOfTeeth, objSpurGear2.intNumberOfTeeth})
    End Sub
End Class
