' Stand-in for the CAD system's API (namespace SldWorks), reached by the program through
' CreateObject("SldWorks.Application"). It is no CAD kernel: it keeps the documents, configurations,
' custom properties, planes, sketches with their entities (coordinates in metres), relations,
' dimensions, features, components and mates it is given, and writes a saved document out as a
' readable text listing of them at the path SaveAs gets. Only the members the program calls are here;
' feature and mate methods take the leading parameters of their namesakes. There is one running
' application per process: every instance shares the same open documents.
Imports System.Globalization
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text

Namespace SldWorks

    ''' <summary>The application object.</summary>
    <ProgId("SldWorks.Application"), ComVisible(True)>
    Public Class SldWorks
        Private Shared ReadOnly m_Docs As New List(Of ModelDoc2)
        Private Shared m_Active As ModelDoc2
        Private Shared m_Count As Integer

        Public Property Visible As Boolean

        ''' <summary>The open documents, oldest first.</summary>
        Public Shared ReadOnly Property Documents As List(Of ModelDoc2)
            Get
                Return m_Docs
            End Get
        End Property

        ''' <summary>Closes every document (for a fresh run).</summary>
        Public Shared Sub Reset()
            m_Docs.Clear() : m_Active = Nothing : m_Count = 0
        End Sub

        Private Shared ReadOnly m_Toggles As New Dictionary(Of Integer, Boolean)

        ''' <summary>A user preference switch (swUserPreferenceToggle_e); all start on.</summary>
        Public Function GetUserPreferenceToggle(ByVal prefId As Integer) As Boolean
            ' A preference never set in this run reads True here. The real call reports the user's
            ' actual setting, which may be off.
            Dim v As Boolean
            If m_Toggles.TryGetValue(prefId, v) Then Return v
            Return True
        End Function

        Public Function SetUserPreferenceToggle(ByVal prefId As Integer, ByVal value As Boolean) As Boolean
            m_Toggles(prefId) = value
            Return True
        End Function

        Public Function RevisionNumber() As String
            ' This always returns the same revision string. The real call reports the revision of
            ' the running installation, so code that branches on the revision takes only one path
            ' here.
            Return "16.0.0"
        End Function

        Public ReadOnly Property ActiveDoc As Object
            Get
                Return m_Active
            End Get
        End Property

        Public ReadOnly Property IActiveDoc2 As ModelDoc2
            Get
                Return m_Active
            End Get
        End Property

        Public Function GetUserPreferenceStringValue(ByVal prefId As Integer) As String
            ' This returns a bare template name with no folder. The real call returns the template
            ' path set in the user's options. NewDocument here never opens the template and only
            ' looks at its extension.
            If prefId = SwConst.swUserPreferenceStringValue_e.swDefaultTemplateAssembly Then Return "Assembly.asmdot"
            Return "Part.prtdot"
        End Function

        ''' <summary>Starts a document from a template: an .asmdot template gives an assembly, any other a part.</summary>
        Public Function NewDocument(ByVal templateName As String, ByVal paperSize As Integer, ByVal width As Double, ByVal height As Double) As Object
            Dim doc As ModelDoc2
            ' paperSize, width and height are ignored, and no template file is read. Only the
            ' name's ending chooses between assembly and part. A drawing template, which the real
            ' call turns into a drawing, gives a part here.
            m_Count += 1
            If templateName.ToLowerInvariant.EndsWith(".asmdot") Then
                doc = New AssemblyDoc("Assem" & m_Count)
            Else
                doc = New PartDoc("Part" & m_Count)
            End If
            m_Docs.Add(doc) : m_Active = doc
            Return doc
        End Function

        Public Function GetOpenDocSpec(ByVal fileName As String) As DocumentSpecification
            Return New DocumentSpecification With {.FileName = fileName}
        End Function

        Public Function OpenDoc7(ByVal spec As DocumentSpecification) As ModelDoc2
            Dim e, w As Integer
            Return OpenDoc6(spec.FileName, spec.DocumentType, If(spec.Silent, 1, 0), spec.ConfigurationName, e, w)
        End Function

        ''' <summary>
        ''' Opens a document: one already open or saved in this run under the same path is made
        ''' active again; a file made elsewhere opens as an empty document of its type. A missing file
        ''' gives Nothing with errors = 2 (file not found).
        ''' </summary>
        Public Function OpenDoc6(ByVal fileName As String, ByVal docType As Integer, ByVal options As Integer, ByVal configuration As String, ByRef errors As Integer, ByRef warnings As Integer) As ModelDoc2
            ' options and configuration are ignored. The real call loads the model from the file,
            ' but here a file found on disk is never read. The new document holds only the default
            ' planes and origin. Any docType other than assembly, drawing included, gives a part.
            errors = 0 : warnings = 0
            For Each d In m_Docs
                If String.Equals(d.GetPathName, fileName, StringComparison.OrdinalIgnoreCase) Then m_Active = d : Return d
            Next
            If Not File.Exists(fileName) Then errors = 2 : Return Nothing
            Dim doc As ModelDoc2
            Dim title = Path.GetFileNameWithoutExtension(fileName)
            If docType = SwConst.swDocumentTypes_e.swDocASSEMBLY Then doc = New AssemblyDoc(title) Else doc = New PartDoc(title)
            doc.SetPath(fileName)
            m_Docs.Add(doc) : m_Active = doc
            Return doc
        End Function

        Public Function ActivateDoc2(ByVal name As String, ByVal silent As Boolean, ByRef errors As Integer) As Object
            errors = 0
            For Each d In m_Docs
                If String.Equals(d.GetTitle, name, StringComparison.OrdinalIgnoreCase) OrElse String.Equals(d.GetPathName, name, StringComparison.OrdinalIgnoreCase) Then m_Active = d : Return d
            Next
            errors = 1
            Return Nothing
        End Function

        Public Sub CloseDoc(ByVal name As String)
            m_Docs.RemoveAll(Function(d) String.Equals(d.GetTitle, name, StringComparison.OrdinalIgnoreCase) OrElse String.Equals(d.GetPathName, name, StringComparison.OrdinalIgnoreCase))
            If m_Active IsNot Nothing AndAlso Not m_Docs.Contains(m_Active) Then m_Active = If(m_Docs.Count > 0, m_Docs(m_Docs.Count - 1), Nothing)
        End Sub
    End Class

    Public Class DocumentSpecification
        Public Property FileName As String
        Public Property DocumentType As Integer
        Public Property ViewOnly As Boolean
        Public Property Silent As Boolean
        Public Property ConfigurationName As String = ""
    End Class

    ''' <summary>The older document interface; the stand-in keeps everything in ModelDoc2 below it.</summary>
    Public MustInherit Class ModelDoc
        Public MustOverride Function Parameter(ByVal name As String) As Dimension
        Public MustOverride Function SaveSilent() As Integer
    End Class

    ''' <summary>A part or assembly document.</summary>
    Public Class ModelDoc2
        Inherits ModelDoc

        Private m_Title As String
        Private m_Path As String = ""
        Friend ReadOnly Sel As New List(Of KeyValuePair(Of Object, Integer))
        Private m_CurveFile As List(Of Double())
        Private m_FeatCount As New Dictionary(Of String, Integer)

        ''' <summary>The features in tree order (planes, origin, axes, sketches, solids, patterns ...).</summary>
        Public ReadOnly Features As New List(Of Feature)
        Public ReadOnly Property ConfigurationManager As ConfigurationManager
        Public ReadOnly Property Extension As ModelDocExtension
        Public ReadOnly Property FeatureManager As FeatureManager
        Public ReadOnly Property SketchManager As SketchManager
        Public ReadOnly Property SelectionManager As SelectionMgr
        ''' <summary>The sketch origin point.</summary>
        Public ReadOnly Property Origin As New SketchPoint(0, 0, 0, "Point1@Origin")
        Public Property LengthUnit As Integer = SwConst.swLengthUnit_e.swMM
        Public Property DisplayMode As String = "Shaded"
        Public Property NamedView As String = "*Front"
        Public Property Visible As Boolean = True
        ''' <summary>How often the document was rebuilt.</summary>
        Public Property RebuildCount As Integer

        Friend Sub New(ByVal title As String)
            m_Title = title
            Origin.Doc = Me
            ConfigurationManager = New ConfigurationManager(Me)
            Extension = New ModelDocExtension(Me)
            FeatureManager = New FeatureManager(Me)
            SketchManager = New SketchManager(Me)
            SelectionManager = New SelectionMgr(Me)
            For Each p In {"Front Plane", "Top Plane", "Right Plane"}
                Features.Add(New Feature(Me, p, "RefPlane"))
            Next
            Features.Add(New Feature(Me, "Origin", "OriginProfileFeature"))
        End Sub

        Public Function GetTitle() As String
            Return m_Title
        End Function

        Public Function GetPathName() As String
            Return m_Path
        End Function

        Friend Sub SetPath(ByVal fileName As String)
            m_Path = fileName
            m_Title = Path.GetFileNameWithoutExtension(fileName)
        End Sub

        Friend Overridable ReadOnly Property DocKind As String
            Get
                Return "Part"
            End Get
        End Property

        ''' <summary>Gives the next default name for a feature type, e.g. Sketch3.</summary>
        Friend Function NextName(ByVal baseName As String) As String
            Dim n As Integer
            m_FeatCount.TryGetValue(baseName, n)
            n += 1 : m_FeatCount(baseName) = n
            Return baseName & n
        End Function

        Friend Function AddFeature(ByVal baseName As String, ByVal typeName As String) As Feature
            Dim f As New Feature(Me, NextName(baseName), typeName)
            Features.Add(f)
            Return f
        End Function

        Public Function FeatureByName(ByVal name As String) As Feature
            Return Features.FirstOrDefault(Function(f) String.Equals(f.Name, name, StringComparison.OrdinalIgnoreCase))
        End Function

        ''' <summary>The feature n places from the end of the tree (0: the newest).</summary>
        Public Function FeatureByPositionReverse(ByVal n As Integer) As Feature
            If n < 0 OrElse n >= Features.Count Then Return Nothing
            Return Features(Features.Count - 1 - n)
        End Function

        ''' <summary>A note with the text.</summary>
        Public Function InsertNote(ByVal text As String) As Object
            ' The note is stored as a feature in the tree, with its line breaks turned into " / ".
            ' The real call returns a Note annotation, not a tree feature.
            Dim f = AddFeature("Note", "Note")
            f.Props.Add("""" & text.Replace(vbCrLf, " / ").Replace(vbLf, " / ") & """")
            Return f
        End Function

        ''' <summary>A table of rows by columns; its cells are set through Text(row, column).</summary>
        Public Function InsertTableAnnotation(ByVal rows As Integer, ByVal columns As Integer) As TableAnnotation
            Dim t As New TableAnnotation(Me, NextName("Table"), rows, columns)
            Features.Add(t)
            Return t
        End Function

        Public Function FirstFeature() As Feature
            Return If(Features.Count > 0, Features(0), Nothing)
        End Function

        Public Function GetActiveSketch2() As Object
            Return SketchManager.ActiveSketch
        End Function

        Public Sub SetUnits(ByVal lengthUnit As Integer, ByVal fractBase As Integer, ByVal fractDenom As Integer, ByVal sigDigits As Integer, ByVal roundToFraction As Boolean)
            ' Only the length unit is kept. The fraction base, denominator, significant digits and
            ' rounding flag are dropped, whereas the real call applies them to how the document
            ' shows units.
            Me.LengthUnit = lengthUnit
        End Sub

        ''' <summary>A dimension by its full name ("D1@Sketch1"), or Nothing.</summary>
        Public Overrides Function Parameter(ByVal name As String) As Dimension
            For Each f In Features
                For Each d In f.Dimensions
                    If String.Equals(d.FullName, name, StringComparison.OrdinalIgnoreCase) Then Return d
                Next
            Next
            Return Nothing
        End Function

#Region "Custom properties"
        Private ReadOnly Property FileProps As CustomPropertyManager
            Get
                Return ConfigurationManager.FileProperties
            End Get
        End Property

        Public Property CustomInfo(ByVal fieldName As String) As String
            Get
                Return FileProps.Get(fieldName)
            End Get
            Set(value As String)
                FileProps.Add3(fieldName, SwConst.swCustomInfoType_e.swCustomInfoText, value, 1)
            End Set
        End Property

        Public Property CustomInfo2(ByVal configuration As String, ByVal fieldName As String) As String
            Get
                Return ConfigurationManager.PropertiesOf(configuration).Get(fieldName)
            End Get
            Set(value As String)
                ConfigurationManager.PropertiesOf(configuration).Add3(fieldName, SwConst.swCustomInfoType_e.swCustomInfoText, value, 1)
            End Set
        End Property

        ''' <summary>The names of the properties of a configuration ("" for the file's own).</summary>
        Public Function GetCustomInfoNames2(ByVal configuration As String) As Object
            Return ConfigurationManager.PropertiesOf(configuration).GetNames()
        End Function

        Public Function AddCustomInfo3(ByVal configuration As String, ByVal fieldName As String, ByVal fieldType As Integer, ByVal fieldValue As String) As Boolean
            Return ConfigurationManager.PropertiesOf(configuration).Add3(fieldName, fieldType, fieldValue, 0) = 0
        End Function
#End Region

        Public Function AddConfiguration3(ByVal name As String, ByVal comment As String, ByVal alternateName As String, ByVal options As Integer) As Configuration
            Return ConfigurationManager.AddConfiguration(name, comment, alternateName, options, "", "")
        End Function

        Public Function EditRebuild3() As Boolean
            ' This only counts the call, because no geometry exists to regenerate, and it always
            ' returns True. The real rebuild can fail and report errors.
            RebuildCount += 1
            Return True
        End Function

        Public Function ForceRebuild3(ByVal topOnly As Boolean) As Boolean
            ' topOnly is ignored, and the count rises by one just as for EditRebuild3. The real
            ' call forces every feature to rebuild, not only the changed ones.
            Return EditRebuild3()
        End Function

        ''' <summary>Moves a feature to stand after another one in the tree.</summary>
        Public Function ReorderFeature(ByVal featureName As String, ByVal afterName As String) As Boolean
            Dim f = FeatureByName(featureName), a = FeatureByName(afterName)
            If f Is Nothing OrElse a Is Nothing OrElse f Is a Then Return False
            Features.Remove(f)
            Features.Insert(Features.IndexOf(a) + 1, f)
            Return True
        End Function

#Region "View"
        Public Sub ShowNamedView2(ByVal viewName As String, ByVal viewId As Integer)
            NamedView = If(viewId = SwConst.swStandardViews_e.swIsometricView, "*Isometric", viewName)
        End Sub
        ''' <summary>
        ''' This body is empty. The real call fits the model to the window; here there is no window,
        ''' and nothing about zoom reaches the listing.
        ''' </summary>
        Public Sub ViewZoomtofit2()
        End Sub
        Public Sub ViewDisplayHiddenremoved()
            DisplayMode = "Hidden lines removed"
        End Sub
        Public Sub ViewDisplayHiddengreyed()
            DisplayMode = "Hidden lines visible"
        End Sub
        Public Sub ViewDisplayShaded()
            DisplayMode = "Shaded"
        End Sub
#End Region

#Region "Selection"
        Friend Sub SelectObject(ByVal obj As Object, ByVal append As Boolean, ByVal mark As Integer)
            If Not append Then Sel.Clear()
            Sel.Add(New KeyValuePair(Of Object, Integer)(obj, mark))
        End Sub

        Friend Function Selected(ByVal mark As Integer) As List(Of Object)
            Return Sel.Where(Function(s) mark = -1 OrElse s.Value = mark).Select(Function(s) s.Key).ToList
        End Function

        Public Sub ClearSelection2(ByVal all As Boolean)
            Sel.Clear()
        End Sub

        Public Sub ClearSelection()
            Sel.Clear()
        End Sub

        Public Function SelectByMark(ByVal name As String, ByVal type As String, ByVal x As Double, ByVal y As Double, ByVal z As Double, ByVal mark As Integer) As Boolean
            Return Extension.SelectByID2(name, type, x, y, z, False, mark, Nothing, 0)
        End Function

        ''' <summary>Renames the selected feature, or the newest one when none is selected.</summary>
        Public Function SelectedFeatureProperties(ByVal color As Integer, ByVal ambient As Double, ByVal diffuse As Double, ByVal specular As Double, ByVal shininess As Double, ByVal transparency As Double, ByVal emission As Double, ByVal usePartProps As Boolean, ByVal suppressed As Boolean, ByVal featureName As String) As Boolean
            ' Of all the arguments only featureName is used. The colour, lighting, transparency,
            ' part-property and suppression settings, which the real call applies to the selected
            ' feature, are all dropped.
            Dim f = TryCast(Selected(-1).FirstOrDefault(Function(o) TypeOf o Is Feature), Feature)
            If f Is Nothing AndAlso Features.Count > 0 Then f = Features(Features.Count - 1)
            If f Is Nothing Then Return False
            f.Name = featureName
            Return True
        End Function
#End Region

#Region "Sketch relations and dimensions (act on the selection in the active sketch)"
        ''' <summary>Adds a relation ("sgFIXED", "sgTANGENT" ...) between the selected sketch items.</summary>
        Public Sub SketchAddConstraints(ByVal relation As String)
            Dim sk = SketchManager.ActiveSketch
            If sk Is Nothing Then Return
            ' Only a text line is stored. For example, "sgTANGENT" with Line1 and Arc1 selected is
            ' stored as "TANGENT: Line1, Arc1". Unlike the real call, nothing is solved and no
            ' geometry moves, so a relation the real solver would reject is still kept.
            Dim names = Selected(-1).Select(Function(o) ItemName(o)).ToArray
            sk.Relations.Add(relation.Replace("sg", "") & ": " & String.Join(", ", names))
        End Sub

        Public Sub SketchConstraintsDelAll()
            If SketchManager.ActiveSketch IsNot Nothing Then SketchManager.ActiveSketch.Relations.Clear()
        End Sub

        Public Function AddDimension2(ByVal x As Double, ByVal y As Double, ByVal z As Double) As DisplayDimension
            Return AddSketchDimension("Smart", x, y)
        End Function
        Public Function AddHorizontalDimension2(ByVal x As Double, ByVal y As Double, ByVal z As Double) As DisplayDimension
            Return AddSketchDimension("Horizontal", x, y)
        End Function
        Public Function AddVerticalDimension2(ByVal x As Double, ByVal y As Double, ByVal z As Double) As DisplayDimension
            Return AddSketchDimension("Vertical", x, y)
        End Function
        Public Function AddDiameterDimension2(ByVal x As Double, ByVal y As Double, ByVal z As Double) As DisplayDimension
            Return AddSketchDimension("Diameter", x, y)
        End Function

        ''' <summary>
        ''' Measures the selected items: a line alone gives its length (or its x/y extent); two items
        ''' give the distance between their reference points (the angle between two lines for Smart);
        ''' Diameter gives twice the radius of an arc or circle, or twice a line's distance from the
        ''' sketch x axis (the revolve axis of the program's revolve sketches).
        ''' </summary>
        Private Function AddSketchDimension(ByVal kind As String, ByVal x As Double, ByVal y As Double) As DisplayDimension
            Dim sk = SketchManager.ActiveSketch
            If sk Is Nothing Then Return Nothing
            Dim items = Selected(-1)
            If items.Count = 0 Then Return Nothing
            ' The x and y placement is never used, and the value is measured once from the
            ' geometry as it stands. The real call places a display dimension at that point, and
            ' when the dimension drives the sketch, later edits to its value move geometry.
            ' Nothing here does that.
            Dim value As Double, a = RefPoint(items(0))
            Dim seg = TryCast(items(0), SketchSegment)
            If items.Count = 1 Then
                If seg Is Nothing Then Return Nothing
                Select Case kind
                    Case "Diameter"
                        If seg.Kind = "Line" OrElse seg.Kind = "Centerline" Then value = Math.Abs(seg.Pts(0)(1) + seg.Pts(1)(1)) Else value = 2 * seg.Radius
                    Case "Horizontal" : value = Math.Abs(seg.Pts(seg.Pts.Count - 1)(0) - seg.Pts(0)(0))
                    Case "Vertical" : value = Math.Abs(seg.Pts(seg.Pts.Count - 1)(1) - seg.Pts(0)(1))
                    Case Else
                        If seg.Radius > 0 Then value = 2 * seg.Radius Else value = Dist(seg.Pts(0), seg.Pts(seg.Pts.Count - 1))
                End Select
            Else
                Dim b = RefPoint(items(1)), seg2 = TryCast(items(1), SketchSegment)
                Select Case kind
                    Case "Horizontal" : value = Math.Abs(a(0) - b(0))
                    Case "Vertical" : value = Math.Abs(a(1) - b(1))
                    Case Else
                        If seg IsNot Nothing AndAlso seg2 IsNot Nothing AndAlso seg.Radius = 0 AndAlso seg2.Radius = 0 Then
                            Dim a1 = Math.Atan2(seg.Pts(1)(1) - seg.Pts(0)(1), seg.Pts(1)(0) - seg.Pts(0)(0))
                            Dim a2 = Math.Atan2(seg2.Pts(1)(1) - seg2.Pts(0)(1), seg2.Pts(1)(0) - seg2.Pts(0)(0))
                            value = Math.Abs(a1 - a2) Mod Math.PI
                            kind = "Angle"
                        Else
                            value = Dist(a, b)
                        End If
                End Select
            End If
            Dim d As New Dimension(sk, sk.NextDimName, value, kind, String.Join(", ", items.Select(Function(o) ItemName(o))))
            sk.Dimensions.Add(d)
            Return New DisplayDimension(d)
        End Function

        Private Shared Function Dist(ByVal a As Double(), ByVal b As Double()) As Double
            Return Math.Sqrt((a(0) - b(0)) ^ 2 + (a(1) - b(1)) ^ 2 + (a(2) - b(2)) ^ 2)
        End Function

        ''' <summary>A point standing for an item: a point itself, an arc's or circle's centre, a line's midpoint.</summary>
        Private Shared Function RefPoint(ByVal o As Object) As Double()
            If TypeOf o Is SketchPoint Then
                Dim p = DirectCast(o, SketchPoint)
                Return {p.X, p.Y, p.Z}
            End If
            Dim s = TryCast(o, SketchSegment)
            If s Is Nothing Then Return {0.0, 0.0, 0.0}
            If s.Centre IsNot Nothing Then Return s.Centre
            Dim p0 = s.Pts(0), p1 = s.Pts(s.Pts.Count - 1)
            Return {(p0(0) + p1(0)) / 2, (p0(1) + p1(1)) / 2, (p0(2) + p1(2)) / 2}
        End Function

        Friend Shared Function ItemName(ByVal o As Object) As String
            If TypeOf o Is SketchSegment Then Return DirectCast(o, SketchSegment).Name
            If TypeOf o Is SketchPoint Then Return DirectCast(o, SketchPoint).Name
            If TypeOf o Is Feature Then Return DirectCast(o, Feature).Name
            If TypeOf o Is Component2 Then Return DirectCast(o, Component2).Name2
            If TypeOf o Is NamedEntity Then Return DirectCast(o, NamedEntity).Name
            Return CStr(o)
        End Function
#End Region

#Region "Curves through points"
        Public Function InsertCurveFileBegin() As Boolean
            m_CurveFile = New List(Of Double())
            Return True
        End Function
        Public Function InsertCurveFilePoint(ByVal x As Double, ByVal y As Double, ByVal z As Double) As Boolean
            If m_CurveFile Is Nothing Then Return False
            m_CurveFile.Add({x, y, z})
            Return True
        End Function
        ''' <summary>Makes a curve-through-points feature of the points given since InsertCurveFileBegin and selects it.</summary>
        Public Function InsertCurveFileEnd() As Boolean
            If m_CurveFile Is Nothing OrElse m_CurveFile.Count < 2 Then Return False
            Dim f = AddFeature("Curve", "CurveInFile")
            f.Props.Add("points=" & m_CurveFile.Count & " " & String.Join(" ", m_CurveFile.Select(Function(p) Fmt(p))))
            m_CurveFile = Nothing
            SelectObject(f, False, 0)
            Return True
        End Function
        Public Function CreateLine2(ByVal x1 As Double, ByVal y1 As Double, ByVal z1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal z2 As Double) As SketchLine
            Return CType(SketchManager.CreateLine(x1, y1, z1, x2, y2, z2), SketchLine)
        End Function
#End Region

#Region "Saving and the listing"
        ''' <summary>Saves under a new name: writes the listing there. Returns 0 on success.</summary>
        Public Function SaveAs3(ByVal newName As String, ByVal saveAsVersion As Integer, ByVal options As Integer) As Integer
            Try
                ' This writes the plain-text listing, not a model file the real program could
                ' open. saveAsVersion and options are ignored, and any write failure returns 1.
                File.WriteAllText(newName, Listing())
            Catch ex As Exception
                Return 1
            End Try
            SetPath(newName)
            Return 0
        End Function

        ''' <summary>Saves under the current path; a document never saved is not written.</summary>
        Public Overrides Function SaveSilent() As Integer
            If m_Path = "" Then Return 1
            Return SaveAs3(m_Path, 0, 1)
        End Function

        Public Function Save3(ByVal options As Integer, ByRef errors As Integer, ByRef warnings As Integer) As Boolean
            ' options are ignored and warnings is always 0, whereas the real call reports save
            ' warnings through it.
            errors = SaveSilent() : warnings = 0
            Return errors = 0
        End Function

        Friend Shared Function Fmt(ByVal p As Double()) As String
            Return "(" & String.Join(", ", p.Select(Function(v) Num(v))) & ")"
        End Function

        Friend Shared Function Num(ByVal v As Double) As String
            Return Math.Round(v, 9).ToString("G10", CultureInfo.InvariantCulture)
        End Function

        ''' <summary>The document as text: configurations, custom properties, features with their sketches, components and mates.</summary>
        Public Function Listing() As String
            Dim sb As New StringBuilder
            sb.AppendLine("Document: " & m_Title)
            sb.AppendLine("Type: " & DocKind)
            sb.AppendLine("Units: " & CType(LengthUnit, SwConst.swLengthUnit_e).ToString)
            sb.AppendLine("View: " & NamedView & ", " & DisplayMode)
            sb.AppendLine("Rebuilds: " & RebuildCount)
            AppendProps(sb, "File properties", ConfigurationManager.FileProperties)
            For Each c In ConfigurationManager.Configurations
                sb.AppendLine("Configuration: " & c.Name & If(c Is ConfigurationManager.ActiveConfiguration, " (active)", "") & If(c.Comment <> "", " comment=""" & c.Comment & """", "") & If(c.AlternateName <> "", " alternate=""" & c.AlternateName & """", ""))
                AppendProps(sb, "Custom properties [" & c.Name & "]", c.CustomPropertyManager)
            Next
            sb.AppendLine("Features:")
            For Each f In Features
                f.AppendTo(sb)
            Next
            AppendAssembly(sb)
            Return sb.ToString
        End Function

        Private Shared Sub AppendProps(ByVal sb As StringBuilder, ByVal title As String, ByVal m As CustomPropertyManager)
            If m.Count = 0 Then Return
            sb.AppendLine(title & ":")
            For Each kv In m.Items
                sb.AppendLine("  " & kv.Key & " = " & kv.Value)
            Next
        End Sub

        Friend Overridable Sub AppendAssembly(ByVal sb As StringBuilder)
        End Sub
#End Region
    End Class

    Public Class PartDoc
        Inherits ModelDoc2
        Friend Sub New(ByVal title As String)
            MyBase.New(title)
        End Sub
    End Class

    ''' <summary>An assembly: components placed with a transform, and mates between named entities.</summary>
    Public Class AssemblyDoc
        Inherits ModelDoc2

        Public ReadOnly Components As New List(Of Component2)
        Public ReadOnly Mates As New List(Of Mate2)

        Friend Sub New(ByVal title As String)
            MyBase.New(title)
        End Sub

        Friend Overrides ReadOnly Property DocKind As String
            Get
                Return "Assembly"
            End Get
        End Property

        ''' <summary>Places a part file as the next instance ("Gear1-2"); the first component placed is fixed.</summary>
        Public Function AddComponent4(ByVal compName As String, ByVal configName As String, ByVal x As Double, ByVal y As Double, ByVal z As Double) As Component2
            ' The file is neither read nor checked, and configName is stored as given. A path to a
            ' missing file still becomes a component here, whereas the real call adds nothing
            ' unless that document is already loaded.
            Dim baseName = Path.GetFileNameWithoutExtension(compName)
            Dim n = Components.Where(Function(c) c.BaseName = baseName).Count + 1
            Dim comp As New Component2(baseName, n, compName, configName) With {.Transform2 = {1, 0, 0, 0, 1, 0, 0, 0, 1, x, y, z, 1, 0, 0, 0}}
            comp.IsFixed = (Components.Count = 0)
            Components.Add(comp)
            Return comp
        End Function

        Public Sub FixComponent()
            For Each c In Selected(-1).OfType(Of Component2)()
                c.IsFixed = True
            Next
        End Sub

        Public Sub UnfixComponent()
            For Each c In Selected(-1).OfType(Of Component2)()
                c.IsFixed = False
            Next
        End Sub

        ''' <summary>Mates the selected entities; gives Nothing with errorStatus 1 when fewer than two are selected.</summary>
        Public Function AddMate3(ByVal mateTypeFromEnum As Integer, ByVal alignFromEnum As Integer, ByVal flip As Boolean, ByVal distance As Double, ByVal distanceAbsUpperLimit As Double, ByVal distanceAbsLowerLimit As Double, ByVal gearRatioNumerator As Double, ByVal gearRatioDenominator As Double, ByVal angle As Double, ByVal angleAbsUpperLimit As Double, ByVal angleAbsLowerLimit As Double, ByVal forPositioningOnly As Boolean, ByRef errorStatus As Integer) As Mate2
            ' The mate is only recorded. Nothing is solved and no component's transform changes,
            ' whereas the real call moves the components and can fail on conflicting mates. The
            ' limit arguments and forPositioningOnly are dropped.
            Dim items = Selected(-1)
            If items.Count < 2 Then errorStatus = 1 : Return Nothing
            errorStatus = 0
            Dim m As New Mate2 With {.Name = NextName("Mate"), .Type = mateTypeFromEnum, .Align = alignFromEnum, .Flipped = flip,
                .Distance = distance, .Angle = angle, .RatioNumerator = gearRatioNumerator, .RatioDenominator = gearRatioDenominator}
            m.Entities.AddRange(items.Select(Function(o) ItemName(o)))
            Mates.Add(m)
            Return m
        End Function

        ''' <summary>The component whose part is being edited in context, or Nothing.</summary>
        Public Property EditTarget As Component2

        ''' <summary>Edits the selected component's part in context.</summary>
        Public Function EditPart2(ByVal silent As Boolean, ByVal allowReadOnly As Boolean, ByRef information As Integer) As Integer
            EditTarget = Selected(-1).OfType(Of Component2)().FirstOrDefault
            information = 0
            Return If(EditTarget Is Nothing, 1, 0)
        End Function

        Public Sub EditAssembly()
            EditTarget = Nothing
        End Sub

        ''' <summary>
        ''' Cuts the part being edited by the other selected components: a Cavity feature in that
        ''' part's document naming the tools and where they stand.
        ''' </summary>
        Public Function InsertCavity4(ByVal scaleX As Double, ByVal scaleY As Double, ByVal scaleZ As Double, ByVal isUniform As Boolean, ByVal scaleType As Integer, ByVal keepPieces As Integer) As Boolean
            ' scaleX, scaleY, scaleZ, isUniform, scaleType and keepPieces are ignored, so the
            ' recorded cavity carries no scale. The real cavity enlarges the tool bodies by the
            ' given scale.
            If EditTarget Is Nothing Then Return False
            Dim tools = Selected(-1).OfType(Of Component2)().Where(Function(c) c IsNot EditTarget).ToList
            If tools.Count = 0 Then Return False
            Dim partDoc = SldWorks.Documents.FirstOrDefault(Function(d) String.Equals(d.GetPathName, EditTarget.Path, StringComparison.OrdinalIgnoreCase))
            If partDoc Is Nothing Then Return False
            Dim f = partDoc.AddFeature("Cavity", "Cavity")
            f.Props.Add("tools=" & String.Join(",", tools.Select(Function(c) c.Name2 & " transform=" & Fmt(c.Transform2))))
            Return True
        End Function

        Friend Function FindComponent(ByVal name As String) As Component2
            Return Components.FirstOrDefault(Function(c) String.Equals(c.Name2, name, StringComparison.OrdinalIgnoreCase))
        End Function

        Friend Overrides Sub AppendAssembly(ByVal sb As StringBuilder)
            sb.AppendLine("Components:")
            For Each c In Components
                sb.AppendLine("  " & c.Name2 & " file=" & c.Path & " config=" & c.ReferencedConfiguration & If(c.IsFixed, " fixed", " floating") & " transform=" & Fmt(c.Transform2))
            Next
            sb.AppendLine("Mates:")
            For Each m In Mates
                sb.AppendLine("  " & m.ToString)
            Next
        End Sub
    End Class

    ''' <summary>
    ''' Transform2 here is a plain array of 16 values. In the real API it is a MathTransform object,
    ''' whose ArrayData holds values in this layout.
    ''' </summary>
    Public Class Component2
        Friend ReadOnly BaseName As String
        Public ReadOnly Property Name2 As String
        Public ReadOnly Property Path As String
        Public Property ReferencedConfiguration As String
        Public Property IsFixed As Boolean
        ''' <summary>Rotation (9 values, row by row), translation (3), scale, 3 unused.</summary>
        Public Property Transform2 As Double()
        Friend Sub New(ByVal baseName As String, ByVal instance As Integer, ByVal filePath As String, ByVal config As String)
            Me.BaseName = baseName
            Name2 = baseName & "-" & instance
            Path = filePath
            ReferencedConfiguration = config
        End Sub
        ''' <summary>
        ''' This returns True but selects nothing, whereas the real call adds the component to the
        ''' selection. A following mate, fix or cavity that expects this component finds it missing;
        ''' for example, AddMate3 then reports errorStatus 1 if this was one of its two picks.
        ''' SelectByID2 with type COMPONENT does select a component here.
        ''' </summary>
        Public Function Select4(ByVal append As Boolean, ByVal data As Object, ByVal callout As Boolean) As Boolean
            Return True
        End Function
    End Class

    Public Class Mate2
        Public Property Name As String
        Public Property Type As Integer
        Public Property Align As Integer
        Public Property Flipped As Boolean
        Public Property Distance As Double
        Public Property Angle As Double
        Public Property RatioNumerator As Double
        Public Property RatioDenominator As Double
        Public ReadOnly Entities As New List(Of String)
        Public Overrides Function ToString() As String
            Dim s = Name & " " & CType(Type, SwConst.swMateType_e).ToString.Replace("swMate", "") & " [" & String.Join(" | ", Entities) & "]" & " align=" & CType(Align, SwConst.swMateAlign_e).ToString.Replace("swMateAlign", "")
            If Flipped Then s &= " flipped"
            If Distance <> 0 Then s &= " distance=" & ModelDoc2.Num(Distance)
            If Angle <> 0 Then s &= " angle=" & ModelDoc2.Num(Angle)
            If RatioNumerator <> 0 OrElse RatioDenominator <> 0 Then s &= " ratio=" & ModelDoc2.Num(RatioNumerator) & ":" & ModelDoc2.Num(RatioDenominator)
            Return s
        End Function
    End Class

    ''' <summary>A named entity of a component in an assembly ("Front Plane@Gear1-1@Assem1"), as selected for a mate.</summary>
    Public Class NamedEntity
        Public ReadOnly Property Name As String
        Public ReadOnly Property Type As String
        Friend Sub New(ByVal name As String, ByVal type As String)
            Me.Name = name : Me.Type = type
        End Sub
    End Class

    Public Class ModelDocExtension
        Private ReadOnly m_Doc As ModelDoc2
        Friend Sub New(ByVal doc As ModelDoc2)
            m_Doc = doc
        End Sub

        ''' <summary>
        ''' Selects by name: a feature, sketch or plane of the document ("Top Plane", "Sketch1"), a
        ''' sketch item of the active sketch ("Line2"), the origin, or in an assembly a component
        ''' ("Gear1-1@Assem1") or an entity of a placed component ("Axis1@Gear1-1@Assem1").
        ''' </summary>
        Public Function SelectByID2(ByVal name As String, ByVal type As String, ByVal x As Double, ByVal y As Double, ByVal z As Double, ByVal append As Boolean, ByVal mark As Integer, ByVal callout As Object, ByVal selectOption As Integer) As Boolean
            ' x, y, z, callout and selectOption are ignored, and type matters only for COMPONENT
            ' and EXTSKETCHPOINT. A feature is found by its name whatever type is passed. The real
            ' call can select by coordinates when the name is empty; here an empty name finds no
            ' feature or segment and gives False.
            Dim target As Object = Nothing
            Dim parts = name.Split("@"c)
            Dim assy = TryCast(m_Doc, AssemblyDoc)
            If assy IsNot Nothing AndAlso parts.Length >= 2 Then
                If UCase(type) = "COMPONENT" Then
                    target = assy.FindComponent(parts(0))
                ElseIf assy.FindComponent(parts(1)) IsNot Nothing Then
                    target = New NamedEntity(parts(0) & "@" & parts(1), type)
                End If
            End If
            If target Is Nothing Then target = m_Doc.FeatureByName(parts(0))
            If target Is Nothing AndAlso (parts(0) = "Point1" OrElse UCase(type) = "EXTSKETCHPOINT") AndAlso name.Contains("Origin") Then target = m_Doc.Origin
            If target Is Nothing AndAlso m_Doc.SketchManager.ActiveSketch IsNot Nothing Then
                target = m_Doc.SketchManager.ActiveSketch.Segments.FirstOrDefault(Function(s) String.Equals(s.Name, parts(0), StringComparison.OrdinalIgnoreCase))
            End If
            If target Is Nothing Then Return False
            m_Doc.SelectObject(target, append, mark)
            Return True
        End Function

        Public Function SaveAs(ByVal name As String, ByVal version As Integer, ByVal options As Integer, ByVal exportData As Object, ByRef errors As Integer, ByRef warnings As Integer) As Boolean
            ' exportData is ignored and warnings is always 0. errors holds SaveAs3's result, 0 or
            ' 1.
            errors = m_Doc.SaveAs3(name, version, options) : warnings = 0
            Return errors = 0
        End Function
    End Class

    Public Class SelectionMgr
        Private ReadOnly m_Doc As ModelDoc2
        Friend Sub New(ByVal doc As ModelDoc2)
            m_Doc = doc
        End Sub
        ''' <summary>Count of selected items with this mark (-1: all).</summary>
        Public Function GetSelectedObjectCount2(ByVal mark As Integer) As Integer
            Return m_Doc.Selected(mark).Count
        End Function
        ''' <summary>The index-th (from 1) selected item with this mark (-1: any).</summary>
        Public Function GetSelectedObject6(ByVal index As Integer, ByVal mark As Integer) As Object
            Dim l = m_Doc.Selected(mark)
            If index < 1 OrElse index > l.Count Then Return Nothing
            Return l(index - 1)
        End Function
    End Class

    ''' <summary>A feature in the tree. Sketches are features with segments, relations and dimensions.</summary>
    Public Class Feature
        Friend ReadOnly Doc As ModelDoc2
        Public Property Name As String
        Private ReadOnly m_Type As String
        ''' <summary>What the feature was made from and with ("sketch=Sketch1", "D1=0.01" ...).</summary>
        Public ReadOnly Props As New List(Of String)
        Public ReadOnly Dimensions As New List(Of Dimension)

        Friend Sub New(ByVal doc As ModelDoc2, ByVal name As String, ByVal typeName As String)
            Me.Doc = doc : Me.Name = name : m_Type = typeName
        End Sub

        Public Function GetTypeName2() As String
            Return m_Type
        End Function

        Public Function Select2(ByVal append As Boolean, ByVal mark As Integer) As Boolean
            Doc.SelectObject(Me, append, mark)
            Return True
        End Function

        ''' <summary>Adds a named value of the feature, reachable as Parameter("name@Feature").</summary>
        Friend Sub AddValue(ByVal dimName As String, ByVal value As Double)
            Dimensions.Add(New Dimension(Me, dimName, value, "", ""))
        End Sub

        Friend Overridable Sub AppendTo(ByVal sb As StringBuilder)
            sb.Append("  " & m_Type & " """ & Name & """")
            For Each p In Props
                sb.Append(" " & p)
            Next
            For Each d In Dimensions
                sb.Append(" " & d.Name & "=" & ModelDoc2.Num(d.SystemValue))
            Next
            sb.AppendLine()
        End Sub
    End Class

    Public Class Sketch
        Inherits Feature
        Public ReadOnly Property PlaneName As String
        Public ReadOnly Segments As New List(Of SketchSegment)
        Public ReadOnly Relations As New List(Of String)
        Private m_SegCount As New Dictionary(Of String, Integer)
        Private m_DimCount As Integer

        Friend Sub New(ByVal doc As ModelDoc2, ByVal name As String, ByVal planeName As String)
            MyBase.New(doc, name, "ProfileFeature")
            Me.PlaneName = planeName
        End Sub

        Friend Function AddSegment(ByVal seg As SketchSegment) As SketchSegment
            Dim n As Integer
            m_SegCount.TryGetValue(seg.Kind, n)
            n += 1 : m_SegCount(seg.Kind) = n
            seg.Name = seg.Kind & n
            seg.Sketch = Me
            Segments.Add(seg)
            Return seg
        End Function

        Friend Function NextDimName() As String
            m_DimCount += 1
            Return "D" & m_DimCount
        End Function

        Friend Overrides Sub AppendTo(ByVal sb As StringBuilder)
            sb.AppendLine("  Sketch """ & Name & """ plane=" & PlaneName & " segments=" & Segments.Count)
            For Each s In Segments
                sb.AppendLine("    " & s.ToString)
            Next
            For Each r In Relations
                sb.AppendLine("    relation " & r)
            Next
            For Each d In Dimensions
                sb.AppendLine("    dimension " & d.FullName & " " & d.Kind & " [" & d.Items & "] = " & ModelDoc2.Num(d.SystemValue))
            Next
        End Sub
    End Class

    Public Class TableAnnotation
        Inherits Feature
        Private ReadOnly m_Cells(,) As String
        Friend Sub New(ByVal doc As ModelDoc2, ByVal name As String, ByVal rows As Integer, ByVal columns As Integer)
            MyBase.New(doc, name, "Table")
            ReDim m_Cells(rows - 1, columns - 1)
        End Sub
        Public Property Text(ByVal row As Integer, ByVal column As Integer) As String
            Get
                Return m_Cells(row, column)
            End Get
            Set(value As String)
                m_Cells(row, column) = value
            End Set
        End Property
        Friend Overrides Sub AppendTo(ByVal sb As StringBuilder)
            sb.AppendLine("  Table """ & Name & """ rows=" & (m_Cells.GetUpperBound(0) + 1))
            For r = 0 To m_Cells.GetUpperBound(0)
                Dim cells As New List(Of String)
                For c = 0 To m_Cells.GetUpperBound(1)
                    cells.Add(m_Cells(r, c))
                Next
                sb.AppendLine("    | " & String.Join(" | ", cells))
            Next
        End Sub
    End Class

    ''' <summary>
    ''' Changing SystemValue changes only the number in the listing. With a real driving dimension
    ''' the geometry follows after a rebuild, but no sketch segment here moves.
    ''' </summary>
    Public Class Dimension
        Private ReadOnly m_Owner As Feature
        Public Property Name As String
        ''' <summary>The value in metres (radians for angles).</summary>
        Public Property SystemValue As Double
        Friend ReadOnly Kind As String
        Friend ReadOnly Items As String
        Friend Sub New(ByVal owner As Feature, ByVal name As String, ByVal value As Double, ByVal kind As String, ByVal items As String)
            m_Owner = owner : Me.Name = name : SystemValue = value : Me.Kind = kind : Me.Items = items
        End Sub
        Public ReadOnly Property FullName As String
            Get
                Return Name & "@" & m_Owner.Name
            End Get
        End Property
    End Class

    Public Class DisplayDimension
        Private ReadOnly m_Dim As Dimension
        Friend Sub New(ByVal d As Dimension)
            m_Dim = d
        End Sub
        Public Function GetDimension2(ByVal index As Integer) As Dimension
            Return m_Dim
        End Function
        Public Function GetDimension() As Dimension
            Return m_Dim
        End Function
    End Class

    Public Class SketchPoint
        Public ReadOnly Property X As Double
        Public ReadOnly Property Y As Double
        Public ReadOnly Property Z As Double
        Public Property Name As String
        Friend Doc As ModelDoc2
        Friend Sub New(ByVal x As Double, ByVal y As Double, ByVal z As Double, ByVal name As String)
            Me.X = x : Me.Y = y : Me.Z = z : Me.Name = name
        End Sub
        Public Function [Select](ByVal append As Boolean) As Boolean
            Return Select4(append, Nothing)
        End Function
        ''' <summary>
        ''' data is ignored, so the mark is always 0. The real call takes the mark from the
        ''' SelectData passed, so FeatureManager methods that read marks 1, 2 or 4 will not see a
        ''' point selected this way.
        ''' </summary>
        Public Function Select4(ByVal append As Boolean, ByVal data As Object) As Boolean
            If Doc Is Nothing Then Return False
            Doc.SelectObject(Me, append, 0)
            Return True
        End Function
    End Class

    ''' <summary>A sketch item: line, centerline, arc, circle, ellipse or spline, with its points in metres.</summary>
    Public Class SketchSegment
        Public Property Name As String
        Public ReadOnly Property Kind As String
        Friend Sketch As Sketch
        ''' <summary>Line: start, end. Arc: start, end. Spline: its points. Ellipse: major and minor axis points.</summary>
        Public ReadOnly Pts As New List(Of Double())
        Public Property Centre As Double()
        Public Property Radius As Double
        ''' <summary>Arc direction: 1 counter-clockwise, -1 clockwise.</summary>
        Public Property Direction As Integer
        Public Property ConstructionGeometry As Boolean

        Friend Sub New(ByVal kind As String)
            Me.Kind = kind
        End Sub

        ''' <summary>
        ''' As with SketchPoint.Select4, data is ignored and the mark is 0, whereas the real call
        ''' uses the SelectData's mark. Select2 below does pass a mark through.
        ''' </summary>
        Public Function Select4(ByVal append As Boolean, ByVal data As Object) As Boolean
            Sketch.Doc.SelectObject(Me, append, 0)
            Return True
        End Function

        Public Function Select2(ByVal append As Boolean, ByVal mark As Integer) As Boolean
            Sketch.Doc.SelectObject(Me, append, mark)
            Return True
        End Function

        Public Function GetStartPoint2() As SketchPoint
            ' Each call makes a new, detached point named like "Start of Line1", which is not
            ' among the sketch's segments. The real call returns the sketch's own point. A
            ' relation or dimension on the returned point records this made-up name.
            Return New SketchPoint(Pts(0)(0), Pts(0)(1), Pts(0)(2), "Start of " & Name) With {.Doc = Sketch.Doc}
        End Function

        Public Function GetEndPoint2() As SketchPoint
            Dim p = Pts(Pts.Count - 1)
            Return New SketchPoint(p(0), p(1), p(2), "End of " & Name) With {.Doc = Sketch.Doc}
        End Function

        Public Overrides Function ToString() As String
            Dim s = Name & " " & Kind
            If Centre IsNot Nothing Then s &= " centre=" & ModelDoc2.Fmt(Centre)
            If Radius <> 0 Then s &= " radius=" & ModelDoc2.Num(Radius)
            If Kind = "Arc" Then s &= " direction=" & Direction
            If Kind = "Spline" Then s &= " points=" & Pts.Count
            s &= " " & String.Join(" ", Pts.Select(Function(p) ModelDoc2.Fmt(p)))
            If ConstructionGeometry Then s &= " construction"
            Return s
        End Function
    End Class

    Public Class SketchLine
        Inherits SketchSegment
        Friend Sub New(ByVal kind As String)
            MyBase.New(kind)
        End Sub
    End Class

    Public Class SketchManager
        Private ReadOnly m_Doc As ModelDoc2
        ''' <summary>The sketch being edited, or Nothing.</summary>
        Public Property ActiveSketch As Sketch

        Friend Sub New(ByVal doc As ModelDoc2)
            m_Doc = doc
        End Sub

        ''' <summary>
        ''' Opens a new sketch on the selected plane (the Front Plane when none is selected) or, when a
        ''' sketch is open, closes it.
        ''' </summary>
        Public Sub InsertSketch(ByVal updateEditRebuild As Boolean)
            ' updateEditRebuild is ignored, so closing a sketch here never raises RebuildCount.
            ' The real call rebuilds on leaving the sketch when it is True.
            If ActiveSketch IsNot Nothing Then
                ActiveSketch = Nothing
            Else
                Dim plane = TryCast(m_Doc.Selected(-1).FirstOrDefault(Function(o) TypeOf o Is Feature AndAlso DirectCast(o, Feature).GetTypeName2 = "RefPlane"), Feature)
                ActiveSketch = New Sketch(m_Doc, m_Doc.NextName("Sketch"), If(plane Is Nothing, "Front Plane", plane.Name))
                m_Doc.Features.Add(ActiveSketch)
            End If
            m_Doc.ClearSelection2(True)
        End Sub

        ''' <summary>Opens a 3D sketch, or closes the open sketch.</summary>
        Public Sub Insert3DSketch(ByVal updateEditRebuild As Boolean)
            If ActiveSketch IsNot Nothing Then
                ActiveSketch = Nothing
            Else
                ActiveSketch = New Sketch(m_Doc, m_Doc.NextName("3DSketch"), "3D")
                m_Doc.Features.Add(ActiveSketch)
            End If
            m_Doc.ClearSelection2(True)
        End Sub

        Public Function CreatePoint(ByVal x As Double, ByVal y As Double, ByVal z As Double) As SketchPoint
            If ActiveSketch Is Nothing Then Return Nothing
            Dim s As New SketchSegment("Point")
            s.Pts.Add({x, y, z})
            ActiveSketch.AddSegment(s)
            Return New SketchPoint(x, y, z, s.Name & "@" & ActiveSketch.Name) With {.Doc = m_Doc}
        End Function

        Private Function Add(ByVal seg As SketchSegment) As SketchSegment
            If ActiveSketch Is Nothing Then Return Nothing
            Return ActiveSketch.AddSegment(seg)
        End Function

        Public Function CreateLine(ByVal x1 As Double, ByVal y1 As Double, ByVal z1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal z2 As Double) As SketchSegment
            Dim s As New SketchLine("Line")
            s.Pts.Add({x1, y1, z1}) : s.Pts.Add({x2, y2, z2})
            Return Add(s)
        End Function

        Public Function CreateCenterLine(ByVal x1 As Double, ByVal y1 As Double, ByVal z1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal z2 As Double) As SketchSegment
            Dim s As New SketchLine("Centerline") With {.ConstructionGeometry = True}
            s.Pts.Add({x1, y1, z1}) : s.Pts.Add({x2, y2, z2})
            Return Add(s)
        End Function

        Public Function CreateArc(ByVal xc As Double, ByVal yc As Double, ByVal zc As Double, ByVal x1 As Double, ByVal y1 As Double, ByVal z1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal z2 As Double, ByVal direction As Short) As SketchSegment
            Dim s As New SketchSegment("Arc") With {.Centre = {xc, yc, zc}, .Direction = direction,
                .Radius = Math.Sqrt((x1 - xc) ^ 2 + (y1 - yc) ^ 2 + (z1 - zc) ^ 2)}
            s.Pts.Add({x1, y1, z1}) : s.Pts.Add({x2, y2, z2})
            Return Add(s)
        End Function

        Public Function CreateCircleByRadius(ByVal xc As Double, ByVal yc As Double, ByVal zc As Double, ByVal radius As Double) As SketchSegment
            Dim s As New SketchSegment("Circle") With {.Centre = {xc, yc, zc}, .Radius = radius}
            Return Add(s)
        End Function

        Public Function CreateEllipse(ByVal xc As Double, ByVal yc As Double, ByVal zc As Double, ByVal xMajor As Double, ByVal yMajor As Double, ByVal zMajor As Double, ByVal xMinor As Double, ByVal yMinor As Double, ByVal zMinor As Double) As SketchSegment
            Dim s As New SketchSegment("Ellipse") With {.Centre = {xc, yc, zc}}
            s.Pts.Add({xMajor, yMajor, zMajor}) : s.Pts.Add({xMinor, yMinor, zMinor})
            Return Add(s)
        End Function

        ''' <summary>A spline through the points given as x, y, z triples.</summary>
        Public Function CreateSpline(ByVal pointData As Object) As SketchSegment
            Dim v = CType(pointData, Double())
            If v.Length < 6 Then Return Nothing
            Dim s As New SketchSegment("Spline")
            For i = 0 To v.Length - 3 Step 3
                s.Pts.Add({v(i), v(i + 1), v(i + 2)})
            Next
            Return Add(s)
        End Function
    End Class

    ''' <summary>Makes features from the selection: marks as the program sets them (0 profile, 1 axis or loft profile, 2 guide curve, 4 seed).</summary>
    Public Class FeatureManager
        ''' <summary>
        ''' Each method only records names and values as text and returns a Feature. No body is
        ''' built, so none of them fails for geometric reasons as real features can, and any flag or
        ''' option not written into Props is ignored.
        ''' </summary>
        Private ReadOnly m_Doc As ModelDoc2
        Friend Sub New(ByVal doc As ModelDoc2)
            m_Doc = doc
        End Sub

        Private Function Names(ByVal mark As Integer) As String
            Return String.Join(",", m_Doc.Selected(mark).Select(Function(o) ModelDoc2.ItemName(o)))
        End Function

        Private Function SelectedSketch() As Sketch
            Return m_Doc.Selected(-1).OfType(Of Sketch)().FirstOrDefault
        End Function

        Private Function Finish(ByVal f As Feature) As Feature
            m_Doc.ClearSelection2(True)
            Return f
        End Function

        ''' <summary>Boss extrude of the selected sketch; end condition swEndConditions_e, depths in metres.</summary>
        Public Function FeatureExtrusion2(ByVal singleDirection As Boolean, ByVal flip As Boolean, ByVal dir As Boolean, ByVal t1 As Integer, ByVal t2 As Integer, ByVal d1 As Double, ByVal d2 As Double) As Feature
            Return Extrude("Boss-Extrude", "Extrusion", singleDirection, flip, t1, t2, d1, d2)
        End Function

        ''' <summary>Cut extrude of the selected sketch.</summary>
        Public Function FeatureCut3(ByVal singleDirection As Boolean, ByVal flip As Boolean, ByVal dir As Boolean, ByVal t1 As Integer, ByVal t2 As Integer, ByVal d1 As Double, ByVal d2 As Double) As Feature
            Return Extrude("Cut-Extrude", "Cut", singleDirection, flip, t1, t2, d1, d2)
        End Function

        Private Function Extrude(ByVal baseName As String, ByVal typeName As String, ByVal singleDirection As Boolean, ByVal flip As Boolean, ByVal t1 As Integer, ByVal t2 As Integer, ByVal d1 As Double, ByVal d2 As Double) As Feature
            Dim sk = SelectedSketch()
            If sk Is Nothing Then Return Nothing
            Dim f = m_Doc.AddFeature(baseName, typeName)
            f.Props.Add("sketch=" & sk.Name)
            f.Props.Add("end1=" & CType(t1, SwConst.swEndConditions_e).ToString.Replace("swEndCond", ""))
            If t1 = SwConst.swEndConditions_e.swEndCondBlind Then f.AddValue("D1", d1)
            If Not singleDirection Then
                f.Props.Add("end2=" & CType(t2, SwConst.swEndConditions_e).ToString.Replace("swEndCond", ""))
                If t2 = SwConst.swEndConditions_e.swEndCondBlind Then f.AddValue("D2", d2)
            End If
            If flip Then f.Props.Add("flipped")
            Return Finish(f)
        End Function

        ''' <summary>Revolve (or revolve cut) of the selected sketch about the selected axis line (mark 4) or its first centerline.</summary>
        Public Function FeatureRevolve2(ByVal singleDir As Boolean, ByVal isSolid As Boolean, ByVal isThin As Boolean, ByVal isCut As Boolean, ByVal reverseDir As Boolean, ByVal angle1 As Double, ByVal angle2 As Double) As Feature
            ' isSolid, isThin and reverseDir are ignored, so a thin or reversed revolve is listed
            ' as a plain one.
            Dim sk = SelectedSketch()
            If sk Is Nothing Then Return Nothing
            Dim axis = m_Doc.Selected(4).FirstOrDefault
            If axis Is Nothing Then axis = sk.Segments.FirstOrDefault(Function(s) s.ConstructionGeometry AndAlso s.Kind <> "Spline")
            If axis Is Nothing Then Return Nothing
            Dim f = m_Doc.AddFeature(If(isCut, "Cut-Revolve", "Revolve"), If(isCut, "RevCut", "Revolution"))
            f.Props.Add("sketch=" & sk.Name)
            f.Props.Add("axis=" & ModelDoc2.ItemName(axis))
            f.AddValue("D1", angle1)
            If Not singleDir Then f.AddValue("D2", angle2)
            Return Finish(f)
        End Function

        ''' <summary>Circular pattern of the selected features (mark 4) about the selected axis (mark 1); total counts the seed.</summary>
        Public Function FeatureCircularPattern4(ByVal total As Integer, ByVal spacing As Double, ByVal flipDirection As Boolean, ByVal dName As String, ByVal geometryPattern As Boolean, ByVal equalSpacing As Boolean, ByVal varyInstance As Boolean) As Feature
            ' flipDirection, dName and varyInstance are ignored. geometryPattern and equalSpacing
            ' only add a word to the listing and change no instance.
            Dim seeds = Names(4), axis = Names(1)
            If seeds = "" OrElse axis = "" OrElse total < 2 Then Return Nothing
            Dim f = m_Doc.AddFeature("CirPattern", "CirPattern")
            f.Props.Add("seeds=" & seeds)
            f.Props.Add("axis=" & axis)
            f.Props.Add("instances=" & total)
            If geometryPattern Then f.Props.Add("geometry-pattern")
            If equalSpacing Then f.Props.Add("equal-spacing")
            f.AddValue("D1", spacing)
            Return Finish(f)
        End Function

        ''' <summary>Linear pattern of the selected features (mark 4) along the selected direction (mark 1).</summary>
        Public Function FeatureLinearPattern4(ByVal num1 As Integer, ByVal spacing1 As Double, ByVal num2 As Integer, ByVal spacing2 As Double, ByVal flipDir1 As Boolean, ByVal flipDir2 As Boolean, ByVal dName1 As String, ByVal dName2 As String, ByVal geometryPattern As Boolean, ByVal varyInstance As Boolean) As Feature
            ' num2, spacing2, flipDir2 and dName2 are dropped, so a second pattern direction,
            ' which the real call would add, never appears in the listing.
            Dim seeds = Names(4), dir = Names(1)
            If seeds = "" OrElse dir = "" OrElse num1 < 2 Then Return Nothing
            Dim f = m_Doc.AddFeature("LPattern", "LPattern")
            f.Props.Add("seeds=" & seeds)
            f.Props.Add("direction=" & dir)
            f.Props.Add("instances=" & num1)
            If flipDir1 Then f.Props.Add("flipped")
            f.AddValue("D1", spacing1)
            Return Finish(f)
        End Function

        ''' <summary>Mirrors the selected features (mark 1) about the selected plane (mark 2).</summary>
        Public Function InsertMirrorFeature2(ByVal mirrorBody As Boolean, ByVal geometryPattern As Boolean, ByVal merge As Boolean, ByVal knit As Boolean, ByVal scope As Integer) As Feature
            ' mirrorBody, merge, knit and scope are ignored. The real call with mirrorBody True
            ' mirrors bodies rather than features; here the same record is made either way.
            Dim seeds = Names(1), plane = Names(2)
            If seeds = "" OrElse plane = "" Then Return Nothing
            Dim f = m_Doc.AddFeature("Mirror", "MirrorPattern")
            f.Props.Add("seeds=" & seeds)
            f.Props.Add("plane=" & plane)
            Return Finish(f)
        End Function

        ''' <summary>Loft of the selected profiles (mark 1) with guide curves (mark 2), as boss or cut.</summary>
        Public Function InsertProtrusionBlend(ByVal closed As Boolean) As Feature
            Return Loft("Loft", "Blend", closed)
        End Function

        Public Function InsertCutBlend(ByVal closed As Boolean) As Feature
            Return Loft("Cut-Loft", "BlendCut", closed)
        End Function

        Private Function Loft(ByVal baseName As String, ByVal typeName As String, ByVal closed As Boolean) As Feature
            Dim profiles = Names(1)
            If m_Doc.Selected(1).Count < 2 Then Return Nothing
            Dim f = m_Doc.AddFeature(baseName, typeName)
            f.Props.Add("profiles=" & profiles)
            If Names(2) <> "" Then f.Props.Add("guides=" & Names(2))
            If closed Then f.Props.Add("closed")
            Return Finish(f)
        End Function

        ''' <summary>Swept cut of the selected profile (mark 1) along the path (mark 4) with guide curves (mark 2).</summary>
        Public Function InsertCutSwept4(ParamArray options As Object()) As Feature
            Dim profile = Names(1), pathName = Names(4)
            If profile = "" OrElse pathName = "" Then Return Nothing
            Dim f = m_Doc.AddFeature("Cut-Sweep", "CutSweep")
            f.Props.Add("profile=" & profile)
            f.Props.Add("path=" & pathName)
            If Names(2) <> "" Then f.Props.Add("guides=" & Names(2))
            Return Finish(f)
        End Function

        ''' <summary>
        ''' A reference plane from the selected references (mark 0, 1, 2) and their constraints
        ''' (swRefPlaneReferenceConstraints_e): offset distance, angle or coincidence.
        ''' </summary>
        Public Function InsertRefPlane(ByVal firstConstraint As Integer, ByVal firstValue As Double, ByVal secondConstraint As Integer, ByVal secondValue As Double, ByVal thirdConstraint As Integer, ByVal thirdValue As Double) As Object
            Dim refs = m_Doc.Selected(-1)
            If refs.Count = 0 Then Return Nothing
            Dim f = m_Doc.AddFeature("Plane", "RefPlane")
            f.Props.Add("references=" & String.Join(",", refs.Select(Function(o) ModelDoc2.ItemName(o))))
            Dim k = 1
            For Each c In {New KeyValuePair(Of Integer, Double)(firstConstraint, firstValue), New KeyValuePair(Of Integer, Double)(secondConstraint, secondValue), New KeyValuePair(Of Integer, Double)(thirdConstraint, thirdValue)}
                If (c.Key And SwConst.swRefPlaneReferenceConstraints_e.swRefPlaneReferenceConstraint_Distance) <> 0 Then f.AddValue("D" & k, c.Value) : k += 1
                If (c.Key And SwConst.swRefPlaneReferenceConstraints_e.swRefPlaneReferenceConstraint_Angle) <> 0 Then f.AddValue("D" & k, c.Value) : k += 1
                If (c.Key And SwConst.swRefPlaneReferenceConstraints_e.swRefPlaneReferenceConstraint_OptionFlip) <> 0 Then f.Props.Add("flipped")
            Next
            Return Finish(f)
        End Function

        ''' <summary>A reference axis through the selected references (two planes, two points, or a line).</summary>
        Public Function InsertAxis2(ByVal autoSize As Boolean) As Boolean
            Dim refs = m_Doc.Selected(-1)
            If refs.Count = 0 Then Return False
            Dim f = m_Doc.AddFeature("Axis", "RefAxis")
            f.Props.Add("references=" & String.Join(",", refs.Select(Function(o) ModelDoc2.ItemName(o))))
            Finish(f)
            Return True
        End Function

        ''' <summary>A helix on the selected circle's sketch: pitch and revolutions, or height, in metres.</summary>
        Public Function InsertHelix(ByVal reversed As Boolean, ByVal clockwise As Boolean, ByVal taperHelix As Boolean, ByVal outward As Boolean, ByVal helixDef As Integer, ByVal height As Double, ByVal pitch As Double, ByVal revolution As Double, ByVal taperAngle As Double, ByVal startAngle As Double) As Feature
            ' taperHelix, outward, taperAngle and helixDef are ignored, and all four values are
            ' stored whichever definition was asked for. The real feature uses helixDef to choose
            ' which of height, pitch and revolutions define the helix.
            Dim sk = SelectedSketch()
            If sk Is Nothing Then Return Nothing
            Dim f = m_Doc.AddFeature("Helix/Spiral", "Helix")
            f.Props.Add("sketch=" & sk.Name)
            If reversed Then f.Props.Add("reversed")
            f.Props.Add(If(clockwise, "clockwise", "counterclockwise"))
            f.AddValue("Height", height) : f.AddValue("Pitch", pitch) : f.AddValue("Revolutions", revolution) : f.AddValue("StartAngle", startAngle)
            Return Finish(f)
        End Function

        ''' <summary>A cut swept along the selected path (mark 4) with the selected profile (mark 1), as for threads.</summary>
        Public Function InsertCutSwept(ByVal alignWithEndFaces As Boolean) As Feature
            Return InsertCutSwept4()
        End Function

        ''' <summary>A boss swept along the selected path (mark 4) with the selected profile (mark 1).</summary>
        Public Function InsertProtrusionSwept(ByVal alignWithEndFaces As Boolean) As Feature
            Dim profile = Names(1), pathName = Names(4)
            If profile = "" OrElse pathName = "" Then Return Nothing
            Dim f = m_Doc.AddFeature("Sweep", "Sweep")
            f.Props.Add("profile=" & profile)
            f.Props.Add("path=" & pathName)
            Return Finish(f)
        End Function
    End Class

    Public Class ConfigurationManager
        Private ReadOnly m_Doc As ModelDoc2
        Public ReadOnly Configurations As New List(Of Configuration)
        Friend ReadOnly FileProperties As New CustomPropertyManager
        Public Property ActiveConfiguration As Configuration

        Friend Sub New(ByVal doc As ModelDoc2)
            m_Doc = doc
            ActiveConfiguration = New Configuration("Default", "", "")
            Configurations.Add(ActiveConfiguration)
        End Sub

        ''' <summary>Adds a configuration and makes it active; an existing name gives Nothing.</summary>
        Public Function AddConfiguration(ByVal name As String, ByVal comment As String, ByVal alternateName As String, ByVal options As Integer, ByVal parentConfigName As String, ByVal description As String) As Configuration
            If Configurations.Any(Function(c) String.Equals(c.Name, name, StringComparison.OrdinalIgnoreCase)) Then Return Nothing
            Dim cfg As New Configuration(name, comment, alternateName)
            Configurations.Add(cfg)
            ActiveConfiguration = cfg
            Return cfg
        End Function

        Friend Function PropertiesOf(ByVal configName As String) As CustomPropertyManager
            If configName = "" Then Return FileProperties
            Dim c = Configurations.FirstOrDefault(Function(x) String.Equals(x.Name, configName, StringComparison.OrdinalIgnoreCase))
            Return If(c Is Nothing, FileProperties, c.CustomPropertyManager)
        End Function
    End Class

    Public Class Configuration
        Public ReadOnly Property Name As String
        Public Property Comment As String
        Public Property AlternateName As String
        Public ReadOnly Property CustomPropertyManager As New CustomPropertyManager
        Friend Sub New(ByVal name As String, ByVal comment As String, ByVal alternateName As String)
            Me.Name = name : Me.Comment = comment : Me.AlternateName = alternateName
        End Sub
    End Class

    ''' <summary>Named custom properties, in the order they were added.</summary>
    Public Class CustomPropertyManager
        Friend ReadOnly Items As New List(Of KeyValuePair(Of String, String))
        Private ReadOnly m_Types As New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)

        Public ReadOnly Property Count As Integer
            Get
                Return Items.Count
            End Get
        End Property

        Private Function IndexOf(ByVal fieldName As String) As Integer
            Return Items.FindIndex(Function(kv) String.Equals(kv.Key, fieldName, StringComparison.OrdinalIgnoreCase))
        End Function

        ''' <summary>Adds a property; overwriteExisting 0 keeps an existing one (result 1), else replaces it. Returns 0 when added or replaced.</summary>
        Public Function Add3(ByVal fieldName As String, ByVal fieldType As Integer, ByVal fieldValue As String, ByVal overwriteExisting As Integer) As Integer
            Dim i = IndexOf(fieldName)
            If i >= 0 AndAlso overwriteExisting = 0 Then Return 1
            Dim kv As New KeyValuePair(Of String, String)(fieldName, If(fieldValue, ""))
            If i >= 0 Then Items(i) = kv Else Items.Add(kv)
            m_Types(fieldName) = fieldType
            Return 0
        End Function

        Public Function [Get](ByVal fieldName As String) As String
            Dim i = IndexOf(fieldName)
            Return If(i >= 0, Items(i).Value, "")
        End Function

        Public Function Set2(ByVal fieldName As String, ByVal fieldValue As String) As Integer
            Dim i = IndexOf(fieldName)
            If i < 0 Then Return 1
            Items(i) = New KeyValuePair(Of String, String)(fieldName, fieldValue)
            Return 0
        End Function

        Public Function Delete2(ByVal fieldName As String) As Integer
            Dim i = IndexOf(fieldName)
            If i < 0 Then Return 1
            Items.RemoveAt(i)
            Return 0
        End Function

        Public Function GetNames() As Object
            Return Items.Select(Function(kv) kv.Key).ToArray
        End Function

        Public Function GetType2(ByVal fieldName As String) As Integer
            Dim t As Integer
            m_Types.TryGetValue(fieldName, t)
            Return t
        End Function
    End Class

End Namespace
