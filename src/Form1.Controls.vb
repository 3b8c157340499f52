Imports System.Reflection

''' <summary>
''' Form1's side of the owner-drawn controls: painting the active screen on PIX, tracking the
''' mouse for hover, resizing and moving the borderless form, the check box click, refreshing
''' captions and values, rebinding controls after a file is opened, and Redo.
''' </summary>
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>UniqueName of the side button whose panel is open; "nothing" when none is.</summary>
    Private btnLastExpansionButtonPushed As String = "nothing"
    ''' <summary>True while the annotation tab keeps grdData shown over its panel.</summary>
    Private blnKeep_grdDataAlive As Boolean

    ''' <summary>The width of the edge band in which the mouse resizes the form.</summary>
    Private Const intEdgeBand As Integer = 5

#Region "PIX events"

    ''' <summary>Paints the screen background, then the active screen's controls (DrawScreen0).</summary>
    Private Sub PIX_Paint(sender As Object, e As PaintEventArgs) Handles PIX.Paint
        Dim GFX As Graphics = e.Graphics
        GFX.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        If PIX.Width > 0 And PIX.Height > 0 Then
            Using myBrush As New Drawing2D.LinearGradientBrush(New Point(0, -1), New Point(0, PIX.Height + 1), objOptions.Style.Color_Main_Screen_Upper, objOptions.Style.Color_Main_Screen_Lower)
                GFX.FillRectangle(myBrush, PIX.ClientRectangle)
            End Using
        End If
        DrawScreen0(GFX)
    End Sub

    ''' <summary>
    ''' Starts a resize when the left button goes down on the right or bottom edge, or a move of
    ''' the form when it goes down on the title band away from any control. An edit left open in
    ''' Text1 is first ended into its own box, before the click picks another.
    ''' </summary>
    Private Sub PIX_MouseDown(sender As Object, e As MouseEventArgs) Handles PIX.MouseDown
        If Text1.Visible Then PIX.Focus()
        MouseIsDown = True
        sngMouseDownX = e.X
        sngMouseDownY = e.Y
        Select Case e.Button
            Case MouseButtons.Left : blnLMouseDown = True
            Case MouseButtons.Middle : blnMMouseDown = True
            Case MouseButtons.Right : blnRMouseDown = True
        End Select
        If e.Button <> MouseButtons.Left Then Exit Sub

        ResizeBy = EdgeAt(e.X, e.Y)
        If ResizeBy <> ResizeGTX.Nope Then
            Resizing = True
            RightEdge = CShort(Me.Width)
            BottomEdge = CShort(Me.Height)
        ElseIf e.Y < 24 AndAlso FindFormControl(False, e) Is Nothing Then
            ResizeBy = ResizeGTX.Drag
            Dragging = True
            DragX = Control.MousePosition.X
            DragY = Control.MousePosition.Y
            FormX = Me.Left
            FormY = Me.Top
        End If
    End Sub

    ''' <summary>
    ''' Records the mouse position for the controls' hover state, carries on a resize or move in
    ''' progress, and sets the resize cursor over the edges. The surface is repainted.
    ''' </summary>
    Private Sub PIX_MouseMove(sender As Object, e As MouseEventArgs) Handles PIX.MouseMove
        MSX = e.X
        MSY = e.Y
        If Resizing Then
            Select Case ResizeBy
                Case ResizeGTX.E
                    Me.Width = Math.Max(400, e.X + intEdgeBand \ 2)
                Case ResizeGTX.S
                    Me.Height = Math.Max(300, e.Y + intEdgeBand \ 2)
                Case ResizeGTX.SE
                    Me.Width = Math.Max(400, e.X + intEdgeBand \ 2)
                    Me.Height = Math.Max(300, e.Y + intEdgeBand \ 2)
            End Select
        ElseIf Dragging Then
            Me.Left = FormX + Control.MousePosition.X - DragX
            Me.Top = FormY + Control.MousePosition.Y - DragY
        Else
            Select Case EdgeAt(e.X, e.Y)
                Case ResizeGTX.E : PIX.Cursor = Cursors.SizeWE
                Case ResizeGTX.S : PIX.Cursor = Cursors.SizeNS
                Case ResizeGTX.SE : PIX.Cursor = Cursors.SizeNWSE
                Case Else : PIX.Cursor = Cursors.Default
            End Select
            Dim objOver As Object = Nothing
            For Each objC As Object In colActive
                If TypeOf objC Is BasicInherit AndAlso CType(objC, BasicInherit).Visible AndAlso CType(objC, BasicInherit).HitTest(e.X, e.Y) Then objOver = objC : Exit For
            Next
            MouseOverName = If(objOver Is Nothing, "", CType(objOver, BasicInherit).UniqueName)
        End If
        PIX.Invalidate()
    End Sub

    ''' <summary>Clears the hover state when the mouse leaves the surface.</summary>
    Private Sub PIX_MouseLeave(sender As Object, e As EventArgs) Handles PIX.MouseLeave
        ClearHover()
    End Sub

    Private Sub Form1_MouseLeave(sender As Object, e As EventArgs) Handles Me.MouseLeave
        ClearHover()
    End Sub

    ''' <summary>Keeps the form frame and the centred title on the surface's new size.</summary>
    Private Sub PIX_Resize(sender As Object, e As EventArgs) Handles PIX.Resize
        ' During InitializeComponent the form is still being built, and the controls' module
        ' (which reads Form1's size when first used) must not be touched yet.
        If Not Me.IsHandleCreated Then Exit Sub
        FormFrameMS.Width = PIX.Width
        FormFrameMS.Height = PIX.Height
        lblFormTitle.Left = PIX.Width \ 2
        PIX.Invalidate()
    End Sub

    Private Sub ClearHover()
        If Resizing Or Dragging Then Exit Sub
        MSX = -1
        MSY = -1
        MouseOverName = ""
        PIX.Cursor = Cursors.Default
        PIX.Invalidate()
    End Sub

    ''' <summary>The edge or corner of the form under X, Y: E, S, SE or Nope.</summary>
    Private Function EdgeAt(ByVal X As Integer, ByVal Y As Integer) As ResizeGTX
        Dim blnE As Boolean = X >= PIX.Width - intEdgeBand
        Dim blnS As Boolean = Y >= PIX.Height - intEdgeBand
        If blnE And blnS Then Return ResizeGTX.SE
        If blnE Then Return ResizeGTX.E
        If blnS Then Return ResizeGTX.S
        Return ResizeGTX.Nope
    End Function

#End Region

#Region "Control routines"

    ''' <summary>Hides the editors a previous click opened (Text1, List1 and the menu strip).</summary>
    Private Sub ResetControls()
        Text1.Visible = False
        Text1.BackColor = objOptions.Style.Color_Textbox
        List1.Visible = False
        MenuStrip1.Visible = False
    End Sub

    ''' <summary>
    ''' A check box click. With label editing on, Text1 opens over the caption. Otherwise the box
    ''' toggles and its state is written to the Boolean property named by PropertyName on each
    ''' bound component; on the form controls object the option names map to its bln properties.
    ''' </summary>
    Private Sub CheckBoxKC_MouseUp(ByVal myCHK As CheckBoxKC, ByVal blnEditLabel As Boolean)
        If blnEditLabel And myCHK.Text <> "" Then
            myTextAtStart = myCHK.Text
            Text1.Left = CInt(myCHK.Left + myCHK.Height * 1.5)
            Text1.Top = myCHK.Top - 2
            Text1.Text = myCHK.Text
            Text1.Width = 200
            Text1.Height = myCHK.Height + 4
            Text1.TextAlign = HorizontalAlignment.Left
            Text1.ReadOnly = False
            Text1.BackColor = Color.Yellow
            Text1.BorderStyle = BorderStyle.None
            Text1.Multiline = False
            Text1.Visible = True
            Text1.Enabled = True
            Text1.Focus()
            Exit Sub
        End If
        If Not myCHK.Enabled Then Exit Sub
        If myCHK.IsPROFeature And Not PROMode Then
            MessageBox.Show(strPROFeature, "GearTrax", MessageBoxButtons.OK)
            Exit Sub
        End If

        myCHK.Checked = Not myCHK.Checked
        Dim strProperty As String = myCHK.PropertyName
        For Each objComponent As Object In myCHK.Components
            If TypeOf objComponent Is FormControls Then
                Select Case strProperty
                    Case "Manufacturing_Method" ' the spur pair's method: ticked is full fillet, else hobbed
                        objSpurGear1.Manufacturing_Method = If(myCHK.Checked, Spur.ManufacturingMethod.Full_Fillet_Radius, Spur.ManufacturingMethod.Hobbing)
                        objSpurGear2.Manufacturing_Method = objSpurGear1.Manufacturing_Method
                    Case "Joined_Parts" : strProperty = "blnJoinedParts"
                    Case "Internal_Spline_as_Bore_for_Pinion" : strProperty = "blnInternalSplineasBoreforPinion"
                    Case "Internal_Spline_as_Bore_for_Gear" : strProperty = "blnInternalSplineasBoreforGear"
                End Select
            End If
            Dim p As PropertyInfo = FindProperty(objComponent, strProperty)
            If p IsNot Nothing AndAlso p.CanWrite AndAlso p.PropertyType Is GetType(Boolean) Then
                p.SetValue(objComponent, myCHK.Checked)
            End If
            If TypeOf objComponent Is Options Then SaveOptionsGTX()
        Next
        RecalculateALL()
        UpdateTABs()
        ResetValuesAll()
        frmGearTrax.picScreen.Refresh()
    End Sub

    ''' <summary>Reloads the values of myCOL and of the open side panel from their components and repaints.</summary>
    Private Sub ResetValues(ByVal myCOL As Collection)
        ResetValue(myCOL)
        ResetValue(colExpandedCollection)
        PIX.Refresh()
    End Sub

    ''' <summary>A new Collection holding the same controls, so the copy can be cleared alone.</summary>
    Private Function CopyCollection(ByVal myCOL As Collection) As Collection
        Dim colNew As New Collection
        For Each objC As Object In myCOL
            colNew.Add(objC)
        Next
        Return colNew
    End Function

    ''' <summary>Every control collection of module Module1, and colActive.</summary>
    Private Function AllControlCollections() As List(Of Collection)
        Dim lst As New List(Of Collection)
        For Each f As FieldInfo In GetType(Module1).GetFields(BindingFlags.Public Or BindingFlags.Static)
            If f.FieldType Is GetType(Collection) Then
                Dim col As Collection = CType(f.GetValue(Nothing), Collection)
                If col IsNot Nothing Then lst.Add(col)
            End If
        Next
        lst.Add(colActive)
        Return lst
    End Function

    ''' <summary>
    ''' Rewrites every caption from the current language: a label, check box or side button takes
    ''' the language entry named by its PropertyName, a text button its Text1, and each tab of a
    ''' strip the entry named by the tab's PropertyName. Controls whose PropertyName names no
    ''' entry keep their text.
    ''' </summary>
    Private Sub ResetLabelTextALL()
        For Each col As Collection In AllControlCollections()
            For Each objC As Object In col
                If TypeOf objC Is LabelKC Then
                    Dim strT As String = LanguageText(CType(objC, LabelKC).PropertyName)
                    If strT IsNot Nothing Then CType(objC, LabelKC).Text = strT
                ElseIf TypeOf objC Is CheckBoxKC Then
                    Dim strT As String = LanguageText(CType(objC, CheckBoxKC).PropertyName)
                    If strT IsNot Nothing Then CType(objC, CheckBoxKC).Text = strT
                ElseIf TypeOf objC Is SideButtonKC Then
                    Dim strT As String = LanguageText(CType(objC, SideButtonKC).PropertyName)
                    If strT IsNot Nothing Then CType(objC, SideButtonKC).Text = strT
                ElseIf TypeOf objC Is ButtonTxtKC Then
                    Dim strT As String = LanguageText(CType(objC, ButtonTxtKC).PropertyName)
                    If strT IsNot Nothing Then CType(objC, ButtonTxtKC).Text1 = strT
                ElseIf TypeOf objC Is TabsKC Then
                    For Each myTab As TabKC In CType(objC, TabsKC).colTabs
                        Dim strT As String = LanguageText(myTab.PropertyName)
                        If strT IsNot Nothing Then myTab.Name = strT
                    Next
                End If
            Next
        Next
        PIX.Refresh()
    End Sub

    ''' <summary>The text of the language entry strName, or Nothing when there is none.</summary>
    Private Function LanguageText(ByVal strName As String) As String
        If strName = "" Then Return Nothing
        Dim p As PropertyInfo = FindProperty(objOptions.Language, strName)
        If p Is Nothing OrElse p.PropertyType IsNot GetType(String) Then Return Nothing
        Return CStr(p.GetValue(objOptions.Language))
    End Function

    ''' <summary>The public property strName of obj taking no index, or Nothing.</summary>
    Private Function FindProperty(ByVal obj As Object, ByVal strName As String) As PropertyInfo
        If obj Is Nothing Then Return Nothing
        For Each p As PropertyInfo In obj.GetType().GetProperties()
            If p.Name = strName AndAlso p.GetIndexParameters().Length = 0 Then Return p
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' After a file is opened the global design objects are new instances. Each control's
    ''' Components is rebound: a component is replaced by the current global object of the same
    ''' type and name (the assemblies by the type of their first component). PIX is repainted once
    ''' the caller has reloaded the values.
    ''' </summary>
    Private Sub ReassignComponentsToControlsKC()
        Dim arrNow() As Object = {objSpurGear1, objSpurGear2, objSpurGear3, objSpurGear4,
            objAPSpurGear1, objAPSpurGear2, objAPSpurGear3, objAPSpurGear4, objSpurAssy,
            objBevel01, objBevel02, objAPBevel01, objAPBevel02, objBevelAssy,
            objSprocket01, objAPSprocket01, objSprocketAssy,
            objGearBelt01, objAPGearBelt01, objGearBeltAssy,
            objPulley01, objAPPulley01, objPulleyAssy,
            objWorm01, objAPWorm01, objWormHelical, objAPWormHelical, objWormAssy,
            objSplineEXT, objSplineINT, objAPSplineEXT, objAPSplineINT, objSplineAssy,
            objCycloidalSet, objAPCycloidal, objCycloidalAssy,
            objEllipticalGear, objAPElliptical1, objAPElliptical2, objEllipticalAssy}
        Dim dicNow As New Dictionary(Of String, Object)
        For Each objNow As Object In arrNow
            If objNow IsNot Nothing Then dicNow(ComponentKey(objNow)) = objNow
        Next
        For Each col As Collection In AllControlCollections()
            For Each objC As Object In col
                If TypeOf objC Is BasicInherit Then
                    Dim myC As BasicInherit = CType(objC, BasicInherit)
                    If myC.Components.Count = 0 Then Continue For
                    Dim colNew As New Collection
                    For Each objComponent As Object In myC.Components
                        Dim objNew As Object = Nothing
                        If dicNow.TryGetValue(ComponentKey(objComponent), objNew) Then
                            colNew.Add(objNew)
                        Else
                            colNew.Add(objComponent)
                        End If
                    Next
                    myC.Components = colNew
                End If
            Next
        Next
        PIX.Invalidate()
    End Sub

    ''' <summary>Type name and name of a design object, as ReassignComponentsToControlsKC matches them.</summary>
    Private Function ComponentKey(ByVal obj As Object) As String
        Dim strKey As String = obj.GetType().Name & "|"
        If TypeOf obj Is AssemblyGTX Then
            Dim objAssy As AssemblyGTX = CType(obj, AssemblyGTX)
            If objAssy.colAssyComponents IsNot Nothing AndAlso objAssy.colAssyComponents.Count > 0 Then
                strKey &= objAssy.colAssyComponents(1).GetType().Name
            End If
            Return strKey
        End If
        Dim p As PropertyInfo = FindProperty(obj, "strName")
        If p IsNot Nothing Then strKey &= CStr(p.GetValue(obj))
        Return strKey
    End Function

    ''' <summary>
    ''' The twin of Undo: takes the newest redo entry of the selected tab, pushes the value it
    ''' replaces onto the tab's undo stack, writes the stored value to the named property of every
    ''' listed component, and refreshes the display.
    ''' </summary>
    Private Sub Redo()
        Default1.RecalculateALL()
        Dim colRedo As Collection = Nothing
        Dim colUndo As Collection = Nothing
        Select Case DefaultGTX.tabGearTraxSelectedIndex
            Case 0 : colRedo = colRedoSpur : colUndo = colUndoSpur
            Case 1 : colRedo = colRedoBevel : colUndo = colUndoBevel
            Case 2 : colRedo = colRedoSprockets : colUndo = colUndoSprockets
            Case 3 : colRedo = colRedoGearBelt : colUndo = colUndoGearBelt
            Case 4 : colRedo = colRedoBeltPulleys : colUndo = colUndoBeltPulleys
            Case 5 : colRedo = colRedoWGS : colUndo = colUndoWGS
            Case 6 : colRedo = colRedoSplines : colUndo = colUndoSplines
            Case 7 : colRedo = colRedoCycloidal : colUndo = colUndoCycloidal
            Case 8 : colRedo = colRedoElliptical : colUndo = colUndoElliptical
            Case 9 : colRedo = colRedoOptions : colUndo = colUndoOptions
        End Select
        If colRedo Is Nothing OrElse colRedo.Count = 0 Then Exit Sub

        Dim b As UndoRedoItem = CType(colRedo.Item(colRedo.Count), UndoRedoItem)
        Dim prop As PropertyInfo = FindProperty(b.Components(1), b.strPropertyName)
        If prop Is Nothing Then Exit Sub

        Dim newUndo As New UndoRedoItem
        With newUndo
            .strPropertyName = b.strPropertyName
            .strPropertyValue = CStr(prop.GetValue(b.Components(1)))
            For Each cmp As Object In b.Components
                .Components.Add(cmp)
            Next
        End With
        colUndo.Add(newUndo)

        For Each cmp As Object In b.Components
            Dim p As PropertyInfo = FindProperty(cmp, b.strPropertyName)
            If p Is Nothing OrElse Not p.CanWrite Then Continue For
            If p.PropertyType.IsEnum Then
                p.SetValue(cmp, [Enum].Parse(p.PropertyType, b.strPropertyValue))
            Else
                p.SetValue(cmp, Convert.ChangeType(b.strPropertyValue, p.PropertyType))
            End If
        Next
        colRedo.Remove(colRedo.Count)
        ResetValues(colActive)
    End Sub

#End Region

End Class
