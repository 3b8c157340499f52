Imports System.Drawing
Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms

''' <summary>
''' The options screen (Tools > General Options), undo and redo, and caption editing, each run from
''' the program's start with the mouse on PIX and the program's own dialogs answered. Every value a
''' test changes in the saved options is put back when it ends.
''' </summary>
Public Class OptionsScreenTests
    Implements IDisposable

    Private ReadOnly f As Form1
    Private ReadOnly m_strDir As String = Path.Combine(Path.GetTempPath(), "opt_" & Guid.NewGuid.ToString("N"))
    Private ReadOnly m_objStyle As Style

    Public Sub New()
        f = StartedForm1()
        Directory.CreateDirectory(m_strDir)
        m_objStyle = objOptions.Style
        f.mnuToolsGeneralOptions.PerformClick()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        objOptions.Default_Units = ciUnits.Inches
        objOptions.Decimal_Places = Options.enmDecimalPlaces.Four
        objOptions.Tether_Graphics_Form = True
        objOptions.Style = m_objStyle
        objOptions.Language.myLang = Languages.English
        SaveOptionsGTX()
        Pick(cboGearTraxTabs, "Spur_Helical")
        Directory.Delete(m_strDir, True)
    End Sub

    Private Shared Sub Raise(target As Control, strOn As String, e As EventArgs)
        GetType(Control).GetMethod(strOn, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(target, {e})
    End Sub

    Private Sub ClickOn(c As BasicInherit)
        ClickAt(c.Left + c.Width \ 2, c.Top + c.Height \ 2)
    End Sub

    Private Sub ClickAt(x As Integer, y As Integer)
        Dim e As New MouseEventArgs(MouseButtons.Left, 1, x, y, 0)
        Raise(f.PIX, "OnMouseDown", e)
        Raise(f.PIX, "OnMouseUp", e)
    End Sub

    ''' <summary>Opens the combo's list (List1) and picks the entry strItem.</summary>
    Private Sub Pick(c As ComboBoxKC, strItem As String)
        ClickOn(c)
        Assert.True(f.List1.Visible)
        f.List1.SelectedIndex = f.List1.Items.Cast(Of Object).ToList.FindIndex(Function(o) o.ToString = strItem)
    End Sub

    ''' <summary>The control on the active screen or open panel named strName (UniqueName or PropertyName).</summary>
    Private Function OnScreen(Of T As BasicInherit)(strName As String) As T
        For Each col In {f.colActive, colExpandedCollection}
            For Each c As Object In col
                If TypeOf c Is T AndAlso (c.UniqueName = strName OrElse c.PropertyName = strName) Then Return CType(c, T)
            Next
        Next
        Return Nothing
    End Function

    Private Shared Function OptionsFile() As String
        Return File.ReadAllText(Path_Options() & "\" & GearTrax.My.MyProject.Forms.Form1.OptionsFileName())
    End Function

    <Fact>
    Public Sub UnitsDecimalsAndPrecisionArePickedAndSaved()
        Assert.Same(colControlsOptions, f.colActive)
        Pick(cboDefaultUnits, "Metric")
        Pick(cboDecimalPlaces, "Two")
        Pick(cboInvolutePrecision, "Low")
        Assert.False(f.List1.Visible)
        Assert.Equal(ciUnits.Metric, objOptions.Default_Units)
        Assert.Equal(Options.enmDecimalPlaces.Two, objOptions.Decimal_Places)
        Assert.Equal(Options.InvolutePrecision.Low, objOptions.Involute_Precision)
        Assert.Equal("Metric", cboDefaultUnits.Text)
        ' Each pick saves the options file at once.
        Assert.Contains(">Metric<", OptionsFile())
    End Sub

    <Fact>
    Public Sub ColourAndFontComeFromTheirDialogsAndTheStyleIsSavedAndLoaded()
        objOptions.Style = New Style
        Dim frmG = GearTrax.My.MyProject.Forms.frmGearTrax
        Dim shown = Answering(Sub() Pick(OnScreen(Of ComboBoxKC)("cboColorsOption"), "Main_Screen"),
                              New Action(Of Form)(Sub(d) frmG.ColorDialog1.Color = Color.Olive))
        Assert.Equal({"Color"}, shown.ToArray)
        Assert.Equal(Color.Olive.ToArgb, objOptions.Style.Color_Main_Screen.ToArgb)
        ' The screen's gradient is made from the picked colour.
        Assert.Equal(GetGradientColor(Color.Olive, True), objOptions.Style.Color_Main_Screen_Upper)
        Answering(Sub() Pick(OnScreen(Of ComboBoxKC)("cboFontOptions"), "Text_Box"),
                  New Action(Of Form)(Sub(d) frmG.FontDialog1.Font = New Font(FontFamily.GenericSerif, 11)))
        Assert.Equal(FontFamily.GenericSerif.Name, objOptions.Style.FontTextbox.FontFamily.Name)
        Assert.Equal(11.0F, objOptions.Style.FontTextbox.Size)

        ' Save, change, load: the saved colour comes back.
        Dim strFile = Path.Combine(m_strDir, "style.gtxcsf")
        Answering(Sub() ClickOn(OnScreen(Of ButtonTxtKC)("Save_Color_Font_Style")), strFile)
        Assert.True(File.Exists(strFile))
        objOptions.Style.Color_Main_Screen = Color.Red
        shown = Answering(Sub() ClickOn(OnScreen(Of ButtonTxtKC)("Load_Color_Font_Style")), strFile)
        Assert.Equal({"Load GearTrax Color Style File"}, shown.ToArray)
        Assert.Equal(Color.Olive.ToArgb, objOptions.Style.Color_Main_Screen.ToArgb)
    End Sub

    <Fact>
    Public Sub GradientSliderMovesTheShadesAndIsSaved()
        objOptions.Style = New Style
        ' The middle of the slider is factor 0: each gradient is flat, its colour top and bottom.
        Dim x = slrColorGradient.Left + slrColorGradient.Width \ 2, y = slrColorGradient.Top + slrColorGradient.Height \ 2
        ' The slider takes the mouse's position (MSX) that the move over PIX keeps.
        Raise(f.PIX, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, x, y, 0))
        ClickAt(x, y)
        With objOptions.Style
            Assert.Equal(0.0, .dblGradientFactor)
            Assert.Equal(.Color_Main_Screen.ToArgb, .Color_Main_Screen_Upper.ToArgb)
            Assert.Equal(.Color_Main_Screen.ToArgb, .Color_Main_Screen_Lower.ToArgb)
            Assert.Equal(.Color_Textbox_Readonly.ToArgb, .Color_Textbox_Readonly_Lower.ToArgb)
        End With
        Assert.Contains("dblGradientFactor>0<", OptionsFile())
    End Sub

    <Fact>
    Public Sub ConstrainInvoluteSketchBoxSetsAndSavesTheOption()
        ' The box shows the option (as the screens are refreshed, e.g. at start).
        objOptions.Constrain_Involute_Sketch = True
        f.ResetValuesAll()
        Assert.True(chkConstrainInvoluteSketch.Checked)
        ClickOn(chkConstrainInvoluteSketch)
        Assert.False(objOptions.Constrain_Involute_Sketch)
        Assert.False(chkConstrainInvoluteSketch.Checked)
        Assert.Contains("Constrain_Involute_Sketch>false<", OptionsFile())
        ClickOn(chkConstrainInvoluteSketch)
        Assert.True(objOptions.Constrain_Involute_Sketch)
    End Sub

    <Fact>
    Public Sub FontStyleIsKeptAcrossARestart()
        Dim frmG = GearTrax.My.MyProject.Forms.frmGearTrax
        Answering(Sub() Pick(OnScreen(Of ComboBoxKC)("cboFontOptions"), "Text_Box"),
                  New Action(Of Form)(Sub(d) frmG.FontDialog1.Font = New Font(FontFamily.GenericSerif, 11, FontStyle.Bold Or FontStyle.Italic)))
        ' The pick saved the options; a start loads them.
        Dim objBefore As Options = objOptions
        Try
            objOptions = Nothing
            CType(Runtime.Serialization.FormatterServices.GetUninitializedObject(GetType(Form1)), Form1).LoadOptionsGTX_1ST()
            Assert.Equal(FontStyle.Bold Or FontStyle.Italic, objOptions.Style.FontTextbox.Style)
            Assert.Equal(GraphicsUnit.Point, objOptions.Style.FontTextbox.Unit)
            Assert.Equal(11.0F, objOptions.Style.FontTextbox.Size)
            Assert.Equal(FontStyle.Bold, objOptions.Style.FontColumnLabel.Style)
        Finally
            objOptions = objBefore
        End Try
    End Sub

    <Fact>
    Public Sub LanguageIsSavedSwitchedExportedAndImported()
        Dim strLanguages = Path.Combine(Path_Options(), "Languages")
        Pick(cboLanguages, "English")
        File.Delete(Path.Combine(strLanguages, "LanguageGerman.gtxlng"))
        ' Save writes the current language into the options folder and asks the user to share it.
        Dim shown = Answering(Sub() ClickOn(OnScreen(Of ButtonTxtKC)("Save_Language")))
        Assert.StartsWith("Please share your language changes", shown.Single)
        Assert.True(File.Exists(Path.Combine(strLanguages, "LanguageEnglish.gtxlng")))

        ' Only English ships: switching to German tells the file is missing; the captions stay.
        Dim strCaption = OnScreen(Of LabelKC)("Default_Units").Text
        shown = Answering(Sub() Pick(cboLanguages, "German"))
        Assert.StartsWith("The language file could not be located.", shown.Single)
        Assert.Equal(strCaption, OnScreen(Of LabelKC)("Default_Units").Text)

        ' Export into <folder>\Languages (made when the folder has none), then import that file as
        ' German: it goes where the switch reads it, and switching to German now loads it without a message.
        Pick(cboLanguages, "English")
        shown = Answering(Sub() ClickOn(OnScreen(Of ButtonTxtKC)("btnExportLanguage")),
                          New Action(Of Form)(Sub(d) GearTrax.My.MyProject.Forms.frmGearTrax.FolderBrowserDialog1.SelectedPath = m_strDir), DialogResult.OK)
        Dim strExported = Path.Combine(m_strDir, "Languages", "LanguageEnglish.gtxlng")
        Assert.True(File.Exists(strExported))
        Dim strGerman = Path.Combine(m_strDir, "LanguageGerman.gtxlng")
        File.Copy(strExported, strGerman)
        Answering(Sub() ClickOn(OnScreen(Of ButtonTxtKC)("btnImportLanguage")), strGerman)
        Assert.True(File.Exists(Path.Combine(strLanguages, "LanguageGerman.gtxlng")))
        shown = Answering(Sub() Pick(cboLanguages, "German"))
        Assert.Empty(shown)
        Assert.Equal(Languages.German, objOptions.Language.myLang)
        File.Delete(Path.Combine(strLanguages, "LanguageGerman.gtxlng"))
        Pick(cboLanguages, "English")
    End Sub

    <Fact>
    Public Sub CaptionIsEditedWithLabelEditingOnAndCtrlHeld()
        Dim lbl = OnScreen(Of LabelKC)("Default_Units")
        Dim strCaption = objOptions.Language.Default_Units
        If Not chkEnableLabelEdit.Checked Then ClickOn(chkEnableLabelEdit)
        Assert.True(chkEnableLabelEdit.Checked)
        ' Ctrl held: Mono reads Control.ModifierKeys from its X11 keyboard state table.
        Dim kb = GetType(Control).Assembly.GetType("System.Windows.Forms.XplatUIX11").GetField("Keyboard", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
        Dim keys = CType(kb.GetType.GetField("key_state_table", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(kb), Byte())
        keys(&H11) = &H80
        Try
            Assert.Equal(Windows.Forms.Keys.Control, Control.ModifierKeys)
            ' On the caption's text (an editable caption is hit in a 100 × 20 box at its corner).
            ClickAt(lbl.Left + 10, lbl.Top + 8)
        Finally
            keys(&H11) = 0
        End Try
        Assert.True(f.Text1.Visible)
        Assert.Equal(lbl.Text, f.Text1.Text)
        f.Text1.Text = "Units of new parts"
        Raise(f.Text1, "OnKeyPress", New KeyPressEventArgs(ChrW(13)))
        ' The caption goes into the language (kept without the colon the screen adds) and every
        ' label showing it is rewritten.
        Assert.False(f.Text1.Visible)
        Assert.Equal("Units of new parts", objOptions.Language.Default_Units)
        Assert.Equal("Units of new parts:", lbl.Text)
        ' Without Ctrl a click on the caption opens no editor.
        ClickAt(lbl.Left + 10, lbl.Top + 8)
        Assert.False(f.Text1.Visible)
        objOptions.Language.Default_Units = strCaption
        ClickOn(chkEnableLabelEdit)
        Assert.False(chkEnableLabelEdit.Checked)
    End Sub

    <Fact>
    Public Sub CompanyStandardsAreExportedAndImportedFromTheAGMAPanel()
        Pick(cboGearTraxTabs, "Spur_Helical")
        objSpurGear1.Gear_Standard = Spur.Standards.Coarse_Pitch_Involute_20deg
        Dim btnPanel = OnScreen(Of SideButtonKC)("SpurGearStandard")
        ClickOn(btnPanel)
        Dim strFile = Path.Combine(m_strDir, "standards.xml")
        objOptions.objCS2.Pressure_Angle_Normal = "22.5"
        Dim shown = Answering(Sub() ClickOn(OnScreen(Of ButtonTxtKC)("btnExportCompanyStandards")), strFile)
        Assert.Equal({"Export Company Standards"}, shown.ToArray)
        objOptions.objCS2.Pressure_Angle_Normal = "20"
        Answering(Sub() ClickOn(OnScreen(Of ButtonTxtKC)("btnImportCompanyStandards")), strFile)
        Assert.Equal("22.5000°", objOptions.objCS2.Pressure_Angle_Normal)
        objOptions.objCS2.Pressure_Angle_Normal = "20"
        ClickOn(btnPanel)
    End Sub

    <Fact>
    Public Sub CompanyStandardsFileHoldingAnotherTypeIsRefused()
        Pick(cboGearTraxTabs, "Spur_Helical")
        objSpurGear1.Gear_Standard = Spur.Standards.Coarse_Pitch_Involute_20deg
        Dim btnPanel = OnScreen(Of SideButtonKC)("SpurGearStandard")
        ClickOn(btnPanel)
        ' The standards as the export writes them, with one item of a type the program never writes.
        objOptions.objCS2.Pressure_Angle_Normal = "22.5"
        Dim cstd As New CompanyStandards
        cstd.Items.Add(objOptions.objCS1) : cstd.Items.Add(objOptions.objCS2) : cstd.Items.Add(objOptions.objCS3)
        cstd.Items.Add(New Point(1, 2))
        Dim strFile = Path.Combine(m_strDir, "standards.xml")
        Using fs As New FileStream(strFile, FileMode.Create)
            Dim sf As New Runtime.Serialization.Formatters.Soap.SoapFormatter
            sf.Serialize(fs, cstd)
        End Using
        objOptions.objCS2.Pressure_Angle_Normal = "20"
        Dim shown = Answering(Sub() ClickOn(OnScreen(Of ButtonTxtKC)("btnImportCompanyStandards")), strFile)
        Assert.Equal({"Import Company Standards", "Invalid file."}, shown.ToArray)
        Assert.Equal("20.0000°", objOptions.objCS2.Pressure_Angle_Normal)
        ClickOn(btnPanel)
    End Sub

    <Fact>
    Public Sub CadTemplateAndTetherAreSet()
        Dim strTemplate = Path.Combine(m_strDir, "gear.prtdot")
        File.WriteAllText(strTemplate, "")
        Dim strBefore = objOptions.strTemplateFilePart
        Answering(Sub() ClickOn(OnScreen(Of SideButtonKC)("btnPartTemplateFile")), strTemplate)
        Assert.Equal(strTemplate, objOptions.strTemplateFilePart)
        Assert.Equal(strTemplate, txtPartTemplateFile.Text)
        objOptions.strTemplateFilePart = strBefore

        ' The tether button on the frame toggles the option and saves it.
        objOptions.Tether_Graphics_Form = True : chkTetherGraphicsForm.Checked = True
        ClickOn(btnTether)
        Assert.False(objOptions.Tether_Graphics_Form)
        Assert.Contains("Tether_Graphics_Form>false<", OptionsFile())
        ClickOn(btnTether)
        Assert.True(objOptions.Tether_Graphics_Form)
    End Sub

    <Fact>
    Public Sub UndoAndRedoAnEditOnTheSpurScreen()
        Pick(cboGearTraxTabs, "Spur_Helical")
        objSpurGear1.dblDiametralPitch = 10 : objSpurGear2.dblDiametralPitch = 10
        colUndoSpur.Clear() : colRedoSpur.Clear()
        Dim txt = OnScreen(Of TextBoxKC)("Pitch_Diametral")
        ClickOn(txt)
        f.Text1.Text = "7"
        Raise(f.Text1, "OnKeyPress", New KeyPressEventArgs(ChrW(13)))
        Assert.Equal(7.0, objSpurGear2.dblDiametralPitch, 9)
        ' Undo puts 10 back on both gears and the box; redo puts 7 back.
        ClickOn(btnUndo)
        Assert.Equal(10.0, objSpurGear1.dblDiametralPitch, 9)
        Assert.Equal(10.0, objSpurGear2.dblDiametralPitch, 9)
        Assert.Equal("10.0000", txt.Text)
        Assert.Equal(0, colUndoSpur.Count)
        ClickOn(btnRedo)
        Assert.Equal(7.0, objSpurGear1.dblDiametralPitch, 9)
        Assert.Equal(7.0, objSpurGear2.dblDiametralPitch, 9)
        Assert.Equal("7.0000", txt.Text)
        ' With nothing left to redo a second click changes nothing.
        ClickOn(btnRedo)
        Assert.Equal(7.0, objSpurGear1.dblDiametralPitch, 9)
        objSpurGear1.dblDiametralPitch = 10 : objSpurGear2.dblDiametralPitch = 10
    End Sub
End Class
