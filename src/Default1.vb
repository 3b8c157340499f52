Imports System.IO
Imports System.Text.RegularExpressions

''' <summary>
''' Global state of the program that is not tied to one gear family: the options, the active
''' assembly, position, component and control, the list of all components, flags and the shared
''' helpers for reading typed values and number formats.
''' </summary>
Partial Module Default1

    ''' <summary>
    ''' The settings; LoadOptionsGTX_1ST replaces them at start with those of the options file.
    ''' Made new here, as the windows' Move and Resize handlers read them while being made.
    ''' </summary>
    Public objOptions As New Options
    ''' <summary>
    ''' The assembly of the family on screen; CreateAssemblies starts it as the spur assembly. Made
    ''' empty at start, as the positions DefaultGTX makes look for free names in it.
    ''' </summary>
    Public objAssemblyGearTeq As New AssemblyGTX
    Public objActiveComponent As Object
    Public objActivePosition As AssyPosition
    ''' <summary>
    ''' The owner-drawn control under the mouse or being edited on Form1.
    ''' </summary>
    Public objActiveControl As Object
    ''' <summary>
    ''' Every component of every family, in the order CreateAssemblies adds them.
    ''' </summary>
    Public colGears As New Collection

    Public objSpurSizingp As New SpurSizing
    Public objSpurSizingg As New SpurSizing

    Public Const strPartExtension As String = ".SLDPRT"
    Public Const strAssemblyExtension As String = ".SLDASM"
    ''' <summary>
    ''' Unit text after formatted angles.
    ''' </summary>
    Public Const Angle_Units As String = "°"
    ''' <summary>
    ''' Micrometre unit text.
    ''' </summary>
    Public ReadOnly um As String = ChrW(&HB5) & "m"

    ''' <summary>
    ''' Form widths of the expanding panels: (0) the closed form, (1) the left edge of the open
    ''' panel (the retractor button sits 40 to its left) and (2) the open form.
    ''' </summary>
    Public intFormWidthStandard() As Short = {800, 800, 1300}
    Public intFormWidthRetracted As Short = 800
    Public intFormWidthSplineCAD() As Short = {800, 800, 1350}
    Public intFormWidthSplineChart() As Short = {800, 800, 1350}
    Public intFormWidthSplineDiameter() As Short = {800, 800, 1350}
    Public intFormWidthSplineInspect() As Short = {800, 800, 1350}
    Public intFormWidthSplineOptions() As Short = {800, 800, 1350}
    Public intFormWidthSplineSpaceWidth() As Short = {800, 800, 1350}
    Public intFormWidthWGSCAD() As Short = {800, 800, 1300}
    Public intFormWidthWGSHub() As Short = {800, 800, 1300}
    Public intFormWidthWGSInspect() As Short = {800, 800, 1300}
    Public intFormWidthWGSCrowning() As Short = {800, 800, 1300}

    ''' <summary>
    ''' While set, RecalculateALL does nothing (set while a model is being created from the active
    ''' component).
    ''' </summary>
    Public blnDoNotRecalculate As Boolean = False
    Public blnCenterDistanceLocked As Boolean = False
    ''' <summary>
    ''' Set by a panel button that leaves the property grid open after the click.
    ''' </summary>
    Public blnKeep_grdDataAlive As Boolean = False
    Public frmSizingIsHandleCreated As Boolean = False
    ''' <summary>
    ''' Set to end a Pause early.
    ''' </summary>
    Public exitFlag As Boolean = False
    Public CreatingNewComponent As Boolean = False
    Public AddingNewComponent As Boolean = False

    Public Enum ComponentActiveType
        NoComponentActive = 0
        ComponentActive = 1
    End Enum

    ''' <summary>
    ''' Old name of the planetary figure test; None is the value of Options.PlanetMode.None.
    ''' </summary>
    Public Enum PLANETSTYLE
        None = 0
    End Enum

    Public Function ComponentActive() As ComponentActiveType
        If objActiveComponent Is Nothing Then Return ComponentActiveType.NoComponentActive
        Return ComponentActiveType.ComponentActive
    End Function

    ''' <summary>
    ''' Recalculates every component of the active assembly: components that cache results get
    ''' their Recalculate flag set, those with a Recalculate method run it; a spur gear meshed to
    ''' its parent has its contact ratio (and so its approach and recess lengths) worked out anew.
    ''' Skipped while blnDoNotRecalculate is set.
    ''' </summary>
    Public Sub RecalculateALL()
        If blnDoNotRecalculate OrElse objAssemblyGearTeq Is Nothing Then Exit Sub
        For Each objC As Object In objAssemblyGearTeq.colAssyComponents
            If objC Is Nothing Then Continue For
            Dim p As Reflection.PropertyInfo = objC.GetType.GetProperty("Recalculate")
            If p IsNot Nothing AndAlso p.PropertyType Is GetType(Boolean) AndAlso p.CanWrite Then
                p.SetValue(objC, True, Nothing)
            Else
                Dim m As Reflection.MethodInfo = objC.GetType.GetMethod("Recalculate", Type.EmptyTypes)
                If m IsNot Nothing Then m.Invoke(objC, Nothing)
            End If
        Next
        For Each ap As AssyPosition In objAssemblyGearTeq.colAssyPositions
            If TypeOf ap.objComponent Is Spur AndAlso ap.Mate_Type = MateType.Gear Then
                Dim dblRatio As Double = ap.dblContactRatio
            End If
        Next
    End Sub

    ''' <summary>
    ''' Folder of the options file (and its Languages folder): GearTrax in the user's application
    ''' data; made when missing.
    ''' </summary>
    Public Function Path_Options() As String
        Dim strPath As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "GearTrax")
        If Not Directory.Exists(strPath) Then Directory.CreateDirectory(strPath)
        Return strPath
    End Function

    ''' <summary>
    ''' Number format with the given decimal places, e.g. 3 gives "0.000".
    ''' </summary>
    Public Function DecimalFormat(ByVal intPlaces As Integer) As String
        If intPlaces <= 0 Then Return "0"
        Return "0." & New String("0"c, intPlaces)
    End Function

    ''' <summary>
    ''' Text for CAD annotations is written in capitals, the drafting convention.
    ''' </summary>
    Public Function CadCase(ByVal strText As String) As String
        Return UCase(strText)
    End Function

    ''' <summary>
    ''' Waits the given milliseconds while the forms keep painting.
    ''' </summary>
    Public Sub WAIT(ByVal intMilliseconds As Integer)
        Dim t As Date = Now.AddMilliseconds(intMilliseconds)
        Do While Now < t
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    ''' <summary>
    ''' Waits the given milliseconds, letting the forms repaint, or until exitFlag is set.
    ''' </summary>
    Public Sub Pause(ByVal intMilliseconds As Integer)
        Dim t As Date = Now.AddMilliseconds(intMilliseconds)
        Do While Now < t AndAlso Not exitFlag
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    ''' <summary>
    ''' Reads a plain number from typed text (surrounding text such as units is dropped) rounded to
    ''' intDecimals places. blnValid tells whether a number was found; dblValue is left as it was
    ''' when not.
    ''' </summary>
    Public Sub ExtractSimpleValue(ByVal strValue As String, ByRef dblValue As Double, ByVal intDecimals As Short, ByRef blnValid As Boolean)
        Dim dbl As Double
        blnValid = ReadNumber(strValue, dbl)
        If blnValid Then dblValue = Math.Round(dbl, intDecimals)
    End Sub

    ''' <summary>
    ''' Reads a length typed with or without units ("25.4 mm", "1 in", "1""") into strUnits
    ''' (" in" or " mm"); a number without units is taken in strUnits. Rounded to intDecimals
    ''' places.
    ''' </summary>
    Public Sub ExtractLinearValue(ByVal strValue As String, ByRef dblValue As Double, ByVal intDecimals As Short, ByVal strUnits As String, ByRef blnValid As Boolean)
        Dim dbl As Double
        blnValid = ReadNumber(strValue, dbl)
        If Not blnValid Then Exit Sub
        Dim strText As String = LCase(strValue)
        Dim blnToMM As Boolean = LCase(Trim(strUnits)) = "mm"
        Dim blnTypedMM As Boolean = strText.Contains("mm")
        Dim blnTypedInch As Boolean = strText.Contains("in") Or strText.Contains("""")
        If blnToMM And blnTypedInch Then dbl *= 25.4
        If Not blnToMM And blnTypedMM Then dbl /= 25.4
        dblValue = Math.Round(dbl, intDecimals)
    End Sub

    ''' <summary>
    ''' Reads an angle in degrees: decimal ("20.5", "20.5°") or degrees, minutes and seconds
    ''' ("20° 30' 15"""), rounded to intDecimals places.
    ''' </summary>
    Public Sub ExtractDegreeValue(ByVal strValue As String, ByRef dblValue As Double, ByVal intDecimals As Short, ByRef blnValid As Boolean)
        Dim m As MatchCollection = Regex.Matches(If(strValue, ""), "[-+]?\d*[.,]?\d+(?:[eE][-+]?\d+)?")
        blnValid = m.Count > 0
        If Not blnValid Then Exit Sub
        Dim dbl As Double = Val(m(0).Value.Replace(",", "."))
        If m.Count > 1 AndAlso (strValue.Contains("'") Or strValue.Contains("°")) Then
            Dim dblSign As Double = If(dbl < 0 Or m(0).Value.StartsWith("-"), -1.0#, 1.0#)
            dbl = Math.Abs(dbl) + Math.Abs(Val(m(1).Value)) / 60
            If m.Count > 2 Then dbl += Math.Abs(Val(m(2).Value)) / 3600
            dbl *= dblSign
        End If
        dblValue = Math.Round(dbl, intDecimals)
    End Sub

    ''' <summary>
    ''' First number in the text; False when there is none.
    ''' </summary>
    Private Function ReadNumber(ByVal strValue As String, ByRef dbl As Double) As Boolean
        Dim m As Match = Regex.Match(If(strValue, ""), "[-+]?\d*[.,]?\d+(?:[eE][-+]?\d+)?")
        If Not m.Success Then Return False
        dbl = Val(m.Value.Replace(",", "."))
        Return True
    End Function

    ''' <summary>
    ''' Makes a SOAP file (assembly, options, language, colour style, company standards) written by
    ''' another version of the program readable: the version in the assembly names of its types is
    ''' set to this build's version. The file is rewritten only when something changed.
    ''' </summary>
    Public Sub ConvertFile(ByVal strFile As String)
        If Not File.Exists(strFile) Then Exit Sub
        Dim strText As String = File.ReadAllText(strFile)
        Dim strVersion As String = Reflection.Assembly.GetExecutingAssembly.GetName.Version.ToString
        Dim strNew As String = Regex.Replace(strText, "(GearTrax(?:%2C|,)(?:%20| )Version(?:%3D|=))[0-9.]+", "${1}" & strVersion)
        If strNew <> strText Then File.WriteAllText(strFile, strNew)
    End Sub

End Module
