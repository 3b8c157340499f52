''' <summary>
''' Tools > CAD tools > Draw spline: draws a spline through the X Y points typed (one pair a line,
''' or loaded from a text file) in a new sketch of the open CAD part, on the chosen plane and in
''' the chosen units. The form is built in code.
''' </summary>
Public Class frmCADSketchSpline
    Inherits System.Windows.Forms.Form

    Private WithEvents txtPoints As New TextBox With {.Multiline = True, .AcceptsReturn = True, .ScrollBars = ScrollBars.Vertical, .Left = 10, .Top = 30, .Width = 300, .Height = 220}
    Private lblPoints As New Label With {.Text = "X Y points, one pair a line:", .Left = 10, .Top = 8, .Width = 300}
    Private cboPlane As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Left = 10, .Top = 260, .Width = 90}
    Private cboUnits As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Left = 110, .Top = 260, .Width = 60}
    Private txtName As New TextBox With {.Text = "SplineSketch", .Left = 180, .Top = 260, .Width = 130}
    Private WithEvents btnLoad As New Button With {.Text = "Load...", .Left = 10, .Top = 292, .Width = 90}
    Private WithEvents btnDraw As New Button With {.Text = "Draw", .Left = 130, .Top = 292, .Width = 85}
    Private WithEvents btnClose As New Button With {.Text = "Close", .Left = 225, .Top = 292, .Width = 85}

    Public Sub New()
        Text = "Draw spline"
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False : MinimizeBox = False
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(320, 325)
        cboPlane.Items.AddRange(New Object() {PartFeaturesALL.PlanesCI.Front, PartFeaturesALL.PlanesCI.Top, PartFeaturesALL.PlanesCI.Right})
        cboPlane.SelectedIndex = 0
        cboUnits.Items.AddRange(New Object() {"in", "mm"})
        cboUnits.SelectedIndex = 0
        Controls.AddRange(New Control() {lblPoints, txtPoints, cboPlane, cboUnits, txtName, btnLoad, btnDraw, btnClose})
        AcceptButton = btnDraw : CancelButton = btnClose
    End Sub

    ''' <summary>The points as x, y pairs; lines that do not hold two numbers are skipped.</summary>
    Public Function GetPoints() As Double()
        Dim lst As New List(Of Double)
        For Each strLine As String In txtPoints.Lines
            Dim parts() As String = strLine.Split(New Char() {" "c, ","c, ";"c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
            If parts.Length >= 2 AndAlso IsNumeric(parts(0)) AndAlso IsNumeric(parts(1)) Then
                lst.Add(Val(parts(0))) : lst.Add(Val(parts(1)))
            End If
        Next
        Return lst.ToArray
    End Function

    Private Sub btnLoad_Click(sender As Object, e As EventArgs) Handles btnLoad.Click
        Using dlg As New OpenFileDialog With {.Filter = "Text files (*.txt;*.csv)|*.txt;*.csv|All files (*.*)|*.*"}
            If dlg.ShowDialog(Me) = DialogResult.OK Then txtPoints.Text = IO.File.ReadAllText(dlg.FileName)
        End Using
    End Sub

    Private Sub btnDraw_Click(sender As Object, e As EventArgs) Handles btnDraw.Click
        Dim DB() As Double = GetPoints()
        If DB.Length < 4 Then
            MessageBox.Show("At least two X Y points are needed.", "GearTrax", MessageBoxButtons.OK)
            Exit Sub
        End If
        Dim objPart As Object
        Try
            objPart = CadRoutines.GetOpenCADDoc()
        Catch ex As Exception
            objPart = Nothing
        End Try
        If objPart Is Nothing Then
            ' The setting Last_Session is the CAD system last run, named as the create dialog names it.
            Dim strCAD As String = If(objOptions.CAD_Version = Options.SWVersion.Last_Session, "SOLIDWORKS", Replace(objOptions.CAD_Version.ToString, "_", " "))
            MessageBox.Show("Open a part in " & strCAD & " first.", "GearTrax", MessageBoxButtons.OK)
            Exit Sub
        End If
        Dim mySpline As New SplineCI
        mySpline.DB = DB
        mySpline.Construction = False
        mySpline.Is2d = True
        Dim col As New Collection
        col.Add(mySpline)
        Dim dblScale As Double = If(cboUnits.Text = "mm", 0.001, 0.0254)
        CadRoutines.DrawSketch(objPart, col, CType(cboPlane.SelectedItem, PartFeaturesALL.PlanesCI), Nothing, Nothing, txtName.Text, Nothing, dblScale, 0, False)
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Close()
    End Sub
End Class
