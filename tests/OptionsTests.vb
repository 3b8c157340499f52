Imports System.Drawing
Imports System.IO
Imports System.Runtime.Serialization

''' <summary>The options file, the recalculation of the active assembly and the company standards file.</summary>
Public Class OptionsTests
    Implements IDisposable

    ''' <summary>The tests put new options objects in objOptions; the screens stay bound to the one the program loaded.</summary>
    Private ReadOnly m_objOptions As Options

    Public Sub New()
        StartedForm1()
        m_objOptions = objOptions
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        objOptions = m_objOptions
    End Sub

    <Fact>
    Public Sub OptionsSaveAndLoadRoundTrip()
        Dim strDir As String = UseTempOptionsFolder()
        Assert.StartsWith(strDir, Path_Options())
        ' LoadOptionsGTX_1ST and OptionsFileName use no part of the window, so a Form1 is taken
        ' without building its controls.
        Dim frm As Form1 = CType(FormatterServices.GetUninitializedObject(GetType(Form1)), Form1)
        ' No options file yet: the first load makes the defaults.
        objOptions = Nothing
        frm.LoadOptionsGTX_1ST()
        Assert.Equal(ciUnits.Inches, objOptions.Default_Units)
        ' Values set as the options screen sets them; AddRecentFile saves the file.
        objOptions.Default_Units = ciUnits.Metric
        objOptions.Decimal_Places = Options.enmDecimalPlaces.Three
        objOptions.CAD_Version = Options.SWVersion.SOLIDWORKS_2021
        objOptions.Tether_Graphics_Form = False
        objOptions.strTemplateFilePart = "C:\Templates\gear.prtdot"
        objOptions.Style.Color_Graphics_Screen_Upper = Color.Navy
        objOptions.objCS1.Pressure_Angle_Normal = "25"
        objOptions.AddRecentFile("C:\Gears\pair.gtx")
        ' Saved where the first load looks: Path_Options() & "\" & OptionsFileName() as both write it.
        Assert.True(File.Exists(Path_Options() & "\" & frm.OptionsFileName()))
        objOptions = Nothing
        frm.LoadOptionsGTX_1ST()
        Assert.Equal(ciUnits.Metric, objOptions.Default_Units)
        Assert.Equal(Options.enmDecimalPlaces.Three, objOptions.Decimal_Places)
        Assert.Equal(Options.SWVersion.SOLIDWORKS_2021, objOptions.CAD_Version)
        Assert.False(objOptions.Tether_Graphics_Form)
        Assert.Equal("C:\Templates\gear.prtdot", objOptions.strTemplateFilePart)
        Assert.Equal(Color.Navy.ToArgb, objOptions.Style.Color_Graphics_Screen_Upper.ToArgb)
        Assert.Equal("25.0000°", objOptions.objCS1.Pressure_Angle_Normal)
        Assert.Equal({"C:\Gears\pair.gtx"}, objOptions.RecentFiles.ToArray)
        Directory.Delete(strDir, True)
    End Sub

    <Fact>
    Public Sub RecalculateAllRecalculatesTheActiveAssembly()
        DefaultSpurPair()
        ' 20 and 40 teeth, 10 diametral pitch, 20°, standard addendum 0.1 at centre distance 3.
        objSpurGear1.intNumberOfTeeth = 20
        objSpurGear2.intNumberOfTeeth = 40
        objSpurGear1.Recalculate = False
        RecalculateALL()
        ' The cached tooth data is marked stale.
        Assert.True(objSpurGear1.Recalculate)
        ' Recess (on the pinion's addendum) = √(1.1² - 0.9396926²) - 1 · sin 20° = 0.5718198 - 0.3420201 = 0.2297996
        Assert.Equal(0.2297996, objAPSpurGear2.dblRecessLength, 5)
        ' Approach = √(2.1² - 1.8793852²) - 2 · sin 20° = 0.9369690 - 0.6840403 = 0.2529288
        Assert.Equal(0.2529288, objAPSpurGear2.dblApproachLength, 5)
        ' While blnDoNotRecalculate is set nothing is recalculated.
        objSpurGear1.intNumberOfTeeth = 30
        blnDoNotRecalculate = True
        RecalculateALL()
        blnDoNotRecalculate = False
        Assert.Equal(0.2297996, objAPSpurGear2.dblRecessLength, 5)
        ' Then, 30 teeth: √(1.6² - 1.4095389²) - 1.5 · sin 20° = 0.7570997 - 0.5130302 = 0.2440695
        RecalculateALL()
        Assert.Equal(0.2440695, objAPSpurGear2.dblRecessLength, 5)
    End Sub

    <Fact>
    Public Sub CompanyStandardsExportAndImport()
        objOptions = New Options
        objOptions.objCS1.Coefficient_Addendum = "0.8"
        objOptions.objCS2.Pressure_Angle_Normal = "22.5°"
        objOptions.objCS3.Coefficient_Fillet = "0.38"
        ' Export as btnExportCompanyStandards writes it.
        Dim cstd As New CompanyStandards
        cstd.Items.Add(objOptions.objCS1)
        cstd.Items.Add(objOptions.objCS2)
        cstd.Items.Add(objOptions.objCS3)
        Dim strFile As String = Path.Combine(Path.GetTempPath(), "gtx_cs_" & Guid.NewGuid.ToString("N") & ".xml")
        ' The SoapFormatter of Form1.ButtonMouseUp.vb (the test project has no reference to its assembly).
        Dim formatter As IFormatter = CType(Activator.CreateInstance(Type.GetType("System.Runtime.Serialization.Formatters.Soap.SoapFormatter, " &
            "System.Runtime.Serialization.Formatters.Soap, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a", True),
            Nothing, New StreamingContext(StreamingContextStates.File)), IFormatter)
        Using fs As New FileStream(strFile, FileMode.Create)
            formatter.Serialize(fs, cstd)
        End Using
        ' A file from another version: ConvertFile sets this build's version in the type names.
        File.WriteAllText(strFile, File.ReadAllText(strFile).Replace(GetType(Options).Assembly.GetName.Version.ToString, "1.2.3.4"))
        ConvertFile(strFile)
        Assert.DoesNotContain("1.2.3.4", File.ReadAllText(strFile))
        ' Import as btnImportCompanyStandards reads it, into fresh options.
        objOptions = New Options
        Using fs As New FileStream(strFile, FileMode.Open)
            cstd = CType(formatter.Deserialize(fs), CompanyStandards)
        End Using
        File.Delete(strFile)
        Dim cs2 As CompanyStandard = CType(cstd.Items(2), CompanyStandard)
        objOptions.objCS2.Pressure_Angle_Normal = cs2.Pressure_Angle_Normal
        Assert.Equal("0.8000", CType(cstd.Items(1), CompanyStandard).Coefficient_Addendum)
        Assert.Equal("22.5000°", objOptions.objCS2.Pressure_Angle_Normal)
        Assert.Equal("0.3800", CType(cstd.Items(3), CompanyStandard).Coefficient_Fillet)
    End Sub

End Class
