''' <summary>
''' Paints owner-drawn label, radio button, check box, undo button and notes button controls
''' straight onto a Graphics surface passed in by the caller, with no control handles of their own.
''' Each class inherits its position, size and state from BasicInherit and exposes a Draw or draw
''' method that the host calls on every repaint. Colours and fonts come from objOptions.Style at
''' paint time, so a style change shows on the next repaint. Fonts are built with
''' GraphicsUnit.Pixel, so style sizes are pixels. When the point MSX, MSY falls inside a control's
''' bounds, that control draws a heavier variant, and the undo and notes buttons also draw a caption
''' below themselves.
''' </summary>
Public Class LabelKC
    Inherits BasicInherit

    ''' <summary>
    ''' Backing field for Text; Draw may append a colon to it, so this value can change during
    ''' painting.
    ''' </summary>
    Private m_strText As String
    Private m_Font As Font
    Private m_TextAlignment As TextAlignment = TextAlignment.Left
    Private m_FontStyle As FontStyle = FontStyle.Regular
    ''' <summary>
    ''' Backing field for PropertyName; Draw compares it against two fixed names to pick the larger
    ''' title font.
    ''' </summary>
    Private m_strProperty As String

    ''' <summary>
    ''' Renders Text with one of three anchoring rules chosen by Text_Alignment: Left is the text's
    ''' left edge, its right edge, or its horizontal centre. Top is always the text's top.
    ''' </summary>
    Public Sub Draw(ByVal GFX As Graphics)
        Using sf As New StringFormat
            GFX.TextRenderingHint = Drawing.Text.TextRenderingHint.ClearTypeGridFit
            If Text = "True Involute Form Diameter:" Then
            End If
            If Text_Alignment = TextAlignment.Left Then
                ' Left-aligned labels are forced to end in a colon. The assignment writes through
                ' the Text property, so the change persists. Because the check looks at the last
                ' character, later repaints add nothing more; "Diameter" becomes "Diameter:" once.
                If Right(Text, 1) <> ":" Then
                    Text = Text & ":"
                End If
                Using F1 As New Font(objOptions.Style.FontLabel.FontFamily, objOptions.Style.FontLabel.Size, objOptions.Style.FontLabel.Style, GraphicsUnit.Pixel)
                    Using myBrush As New SolidBrush(objOptions.Style.Color_Font_TypicalLabel)
                        GFX.DrawString(Text, F1, myBrush, Left, Top, sf)
                    End Using
                End Using
            ElseIf Text_Alignment = TextAlignment.Right Then
                Using F1 As New Font(objOptions.Style.FontLabel.FontFamily, objOptions.Style.FontLabel.Size, objOptions.Style.FontLabel.Style, GraphicsUnit.Pixel)
                    ' The text is measured with the same font it is drawn with, so the measured
                    ' width matches the drawn string.
                    Dim SZF As SizeF = GFX.MeasureString(Text, F1)
                    ' Assigning the Single width to an Int16 rounds to the nearest whole pixel
                    ' (e.g. 87.6 becomes 88). That many pixels are subtracted so the text ends at
                    ' Left.
                    Dim S16 As Int16 = SZF.Width
                    Using myBrush As New SolidBrush(objOptions.Style.Color_Font_TypicalLabel)
                        GFX.DrawString(Text, F1, myBrush, Left - S16, Top, sf)
                    End Using
                End Using
            ElseIf Text_Alignment = TextAlignment.Center Then
                Using myBrush As New SolidBrush(objOptions.Style.Color_Font_Column_Label)
                    ' The two form-title labels use a fixed 14-pixel bold face in the column label
                    ' family, ignoring the style's size and weight. All other centred labels use
                    ' the column label font as configured.
                    If PropertyName = "lblFormTitle" Or PropertyName = "lblFormTitleGraphicsScreen" Then
                        Using F1 As New Font(objOptions.Style.FontColumnLabel.FontFamily, 14, FontStyle.Bold, GraphicsUnit.Pixel)
                            Dim SZF As SizeF = GFX.MeasureString(Text, F1)
                            ' Half the measured width, rounded to Int16 (e.g. 101.5 / 2 = 50.75
                            ' becomes 51), shifts the string left so its middle lands on Left.
                            Dim S16 As Int16 = SZF.Width / 2
                            GFX.DrawString(Text, F1, myBrush, Left - S16, Top, sf)
                        End Using
                    Else
                        Using F1 As New Font(objOptions.Style.FontColumnLabel.FontFamily, objOptions.Style.FontColumnLabel.Size, objOptions.Style.FontColumnLabel.Style, GraphicsUnit.Pixel)
                            Dim SZF As SizeF = GFX.MeasureString(Text, F1)
                            Dim S16 As Int16 = SZF.Width / 2
                            ' Unlike the other branches, this call passes no StringFormat, so the
                            ' default format is used.
                            GFX.DrawString(Text, F1, myBrush, Left - S16, Top)
                        End Using
                    End If
                End Using

            End If
        End Using
    End Sub

    Public Property PropertyName As String
        Get
            Return m_strProperty
        End Get
        Set(value As String)
            m_strProperty = value
        End Set
    End Property

    Public Property myFontStyle As FontStyle
        Get
            Return m_FontStyle
        End Get
        Set(value As FontStyle)
            m_FontStyle = value
        End Set
    End Property

    Public Property Text_Alignment As TextAlignment
        Get
            Return m_TextAlignment
        End Get
        Set(value As TextAlignment)
            m_TextAlignment = value
        End Set
    End Property

    Public Property Text As String
        Get
            Return m_strText
        End Get
        Set(value As String)
            m_strText = value
        End Set
    End Property

    Public Property Font As Font
        Get
            Return m_Font
        End Get
        Set(value As Font)
            m_Font = value
        End Set
    End Property

End Class

''' <summary>
''' Owner-drawn radio button. Height sets both the diameter of the circle and the label's offset,
''' and Checked decides whether a centre dot is painted.
''' </summary>
Public Class RadioButtonKC
    Inherits BasicInherit

    Private m_strText As String
    Private m_Font As Font
    Private m_ShadowColor As Color
    Private m_BottomColor As Color
    Private m_TopColor As Color
    Private m_blnChecked As Boolean
    Private m_strProperty As String
    Private m_lngObject As Object
    ''' <summary>
    ''' Created empty with the instance, so callers can Add to it without creating a collection
    ''' first.
    ''' </summary>
    Private m_colOtherButtons As New Collection

    ''' <summary>
    ''' Draws the circle, then the label, then the check dot when needed. Later shapes paint over
    ''' earlier ones, so the order matters.
    ''' </summary>
    Public Sub Draw(ByVal GFX As Graphics)
        Using myPen As New Pen(Brushes.Black, 1)
            myPen.Color = objOptions.Style.Color_Textbox_Border

            Dim pnts(3) As Point
            pnts(0) = New Point(Left, Top)
            pnts(1) = New Point(Left + Height, Top)
            pnts(2) = New Point(Left + Height, Top + Height)
            pnts(3) = New Point(Left, Top + Height)

            ' The bold branch is taken only when MSX, MSY lies strictly inside the
            ' Left/Top/Width/Height rectangle and Resizing is False. Points on the border count as
            ' outside.
            If MSX > Left And MSX < Left + Width And MSY > Top And MSY < Top + Height And Not Resizing Then
                Dim FS16 As FontStyle
                ' Only a label style of exactly Italic keeps italic alongside bold. Any other
                ' style, including Bold Or Italic, compares unequal and gives plain bold.
                If objOptions.Style.FontLabel.Style = FontStyle.Italic Then
                    FS16 = FontStyle.Bold Or FontStyle.Italic
                Else
                    FS16 = FontStyle.Bold
                End If
                Using F1 As New Font(objOptions.Style.FontLabel.FontFamily, objOptions.Style.FontLabel.Size, FS16, GraphicsUnit.Pixel)
                    Using myBrush As New SolidBrush(objOptions.Style.Color_Font_TypicalLabel)
                        ' In this branch the label sits further right (1.5 × Height) and one pixel
                        ' higher than in the normal branch (1.2 × Height). With Height 14 that is
                        ' 21 versus about 17 pixels from Left.
                        GFX.DrawString(Text, F1, myBrush, Left + Height * 1.5, Top - 1)
                    End Using
                End Using
                ' The filled disc spans the Height × Height square, and the ring is drawn after it
                ' so the outline stays visible on top.
                GFX.FillEllipse(Brushes.Aquamarine, Left, Top, Height, Height)
                ' The ring is centred on the middle of the Height square, e.g. Left + 7, Top + 7
                ' for Height 14. The 6 is passed as a fixed size, not derived from Height.
                DrawCircleKC(GFX, Left + Height / 2, Top + Height / 2, 6, myPen)
            Else
                DrawCircleKC(GFX, Left + Height / 2, Top + Height / 2, 6, myPen)
                Using f1 As New Font(objOptions.Style.FontLabel.FontFamily, objOptions.Style.FontLabel.Size, objOptions.Style.FontLabel.Style, GraphicsUnit.Pixel)
                    If Enabled = True Then
                        Using myBrush As New SolidBrush(objOptions.Style.Color_Font_TypicalLabel)
                            GFX.DrawString(Text, f1, myBrush, Left + Height * 1.2, Top)
                        End Using
                    Else
                        ' A disabled button draws its label in the stock gray brush instead of the
                        ' style's label colour.
                        GFX.DrawString(Text, f1, Brushes.Gray, Left + Height * 1.2, Top)
                    End If
                End Using
            End If
            ' The dot is skipped when Enabled is False, even if Checked is True.
            If Enabled = True Then
                If Checked = True Then
                    ' Widening the shared pen to 3 and drawing at size 2 around the same centre
                    ' turns the small ring into a solid-looking dot. It must come after the
                    ' outline ring, which uses the pen at width 1.
                    myPen.Width = 3
                    DrawCircleKC(GFX, Left + Height / 2, Top + Height / 2, 2, myPen)
                End If
            End If
        End Using
    End Sub

    Public Property colOtherButtons As Collection
        Get
            Return m_colOtherButtons
        End Get
        Set(value As Collection)
            m_colOtherButtons = value
        End Set
    End Property

    Public Property objLanguage As Object
        Get
            Return m_lngObject
        End Get
        Set(value As Object)
            m_lngObject = value
        End Set
    End Property

    Public Property Text As String
        Get
            Return m_strText
        End Get
        Set(value As String)
            m_strText = value
        End Set
    End Property

    Public Property Font As Font
        Get
            Return m_Font
        End Get
        Set(value As Font)
            m_Font = value
        End Set
    End Property

    Public Property BottomColor As Color
        Get
            Return m_BottomColor
        End Get
        Set(value As Color)
            m_BottomColor = value
        End Set
    End Property

    Public Property TopColor As Color
        Get
            Return m_TopColor
        End Get
        Set(value As Color)
            m_TopColor = value
        End Set
    End Property

    Public Property ShadowColor As Color
        Get
            Return m_ShadowColor
        End Get
        Set(value As Color)
            m_ShadowColor = value
        End Set
    End Property

    Public Property Checked As Boolean
        Get
            Return m_blnChecked
        End Get
        Set(value As Boolean)
            m_blnChecked = value
        End Set
    End Property

    Public Property PropertyName As String
        Get
            Return m_strProperty
        End Get
        Set(value As String)
            m_strProperty = value
        End Set
    End Property

End Class

''' <summary>
''' Owner-drawn check box. A Height × Height square is drawn at Left, Top, with the label to its
''' right and a two-stroke tick when Checked is True.
''' </summary>
Public Class CheckBoxKC
    Inherits BasicInherit

    Private m_strText As String
    Private m_Font As Font
    Private m_ShadowColor As Color
    Private m_BottomColor As Color
    Private m_TopColor As Color
    Private m_blnChecked As Boolean
    Private m_strProperty As String
    Private m_lngObject As Object

    ''' <summary>
    ''' Fills the square, writes the label, outlines the square, then draws the tick with the same
    ''' pen widened afterwards. The tick must come after the outline.
    ''' </summary>
    Public Sub Draw(ByVal GFX As Graphics)
        Using myPen As New Pen(Brushes.Black, 1)
            myPen.Color = objOptions.Style.Color_Textbox_Border

            ' Corners run clockwise from the top-left, so FillPolygon and DrawPolygon both trace
            ' the same Height-sided square.
            Dim pnts(3) As Point
            pnts(0) = New Point(Left, Top)
            pnts(1) = New Point(Left + Height, Top)
            pnts(2) = New Point(Left + Height, Top + Height)
            pnts(3) = New Point(Left, Top + Height)

            ' Same hit rule as the radio button: strictly inside Left/Top/Width/Height and not
            ' Resizing. Here the square is also filled with the mouse-over colour.
            If MSX > Left And MSX < Left + Width And MSY > Top And MSY < Top + Height And Not Resizing Then
                Using myBrush As New SolidBrush(objOptions.Style.Color_Mouse_Over)
                    GFX.FillPolygon(myBrush, pnts)
                End Using
                Using myBrush As New SolidBrush(objOptions.Style.Color_Mouse_Over)
                    GFX.FillPolygon(myBrush, pnts)
                End Using
                Dim FS16 As FontStyle
                If objOptions.Style.FontLabel.Style = FontStyle.Italic Then
                    FS16 = FontStyle.Bold Or FontStyle.Italic
                Else
                    FS16 = FontStyle.Bold
                End If
                Using F1 As New Font(objOptions.Style.FontLabel.FontFamily, objOptions.Style.FontLabel.Size, FS16, GraphicsUnit.Pixel)
                    Using myBrush As New SolidBrush(objOptions.Style.Color_Font_TypicalLabel)
                        GFX.DrawString(Text, F1, myBrush, Left + Height * 1.5, Top - 1)
                    End Using
                End Using
                GFX.DrawPolygon(myPen, pnts)
            Else
                ' The gradient's start and end points are placed at Top and Top + Height, so the
                ' colour runs vertically from the upper to the lower textbox colour across exactly
                ' the square's height.
                Using myBrush As New Drawing2D.LinearGradientBrush(New Point(0, Top), New Point(0, Top + Height), objOptions.Style.Color_Textbox_Upper, objOptions.Style.Color_Textbox_Lower)
                    GFX.FillPolygon(myBrush, pnts)
                End Using
                Using f1 As New Font(objOptions.Style.FontLabel.FontFamily, objOptions.Style.FontLabel.Size, objOptions.Style.FontLabel.Style, GraphicsUnit.Pixel)
                    If Enabled = True Then
                        Using myBrush As New SolidBrush(objOptions.Style.Color_Font_TypicalLabel)
                            ' The label is placed 1.5 × Height right of Left and one pixel up in
                            ' both branches, so it does not shift between states.
                            GFX.DrawString(Text, f1, myBrush, Left + Height * 1.5, Top - 1)
                        End Using
                    Else
                        GFX.DrawString(Text, f1, Brushes.Gray, Left + Height * 1.5, Top - 1)
                    End If
                End Using
                GFX.DrawPolygon(myPen, pnts)
            End If
            If Enabled = True Then
                If Checked = True Then
                    myPen.Width = 2
                    ' With Height 15, MY1 = 5 and MY2 = 7.5, which rounds to 8 as an Int16. The
                    ' tick then runs from (Left+2, Top+8) down to (Left+5, Top+12) and up to
                    ' (Left+13, Top+2).
                    Dim MY1 As Int16 = Height / 3
                    Dim MY2 As Int16 = Height / 2
                    GFX.DrawLine(myPen, Left + 2, Top + MY2, Left + MY1, Top + Height - 3)
                    GFX.DrawLine(myPen, Left + MY1, Top + Height - 3, Left + Height - 2, Top + 2)
                End If
            End If
        End Using
    End Sub

    Public Property objLanguage As Object
        Get
            Return m_lngObject
        End Get
        Set(value As Object)
            m_lngObject = value
        End Set
    End Property

    Public Property Text As String
        Get
            Return m_strText
        End Get
        Set(value As String)
            m_strText = value
        End Set
    End Property

    Public Property Font As Font
        Get
            Return m_Font
        End Get
        Set(value As Font)
            m_Font = value
        End Set
    End Property

    Public Property BottomColor As Color
        Get
            Return m_BottomColor
        End Get
        Set(value As Color)
            m_BottomColor = value
        End Set
    End Property

    Public Property TopColor As Color
        Get
            Return m_TopColor
        End Get
        Set(value As Color)
            m_TopColor = value
        End Set
    End Property

    Public Property ShadowColor As Color
        Get
            Return m_ShadowColor
        End Get
        Set(value As Color)
            m_ShadowColor = value
        End Set
    End Property

    Public Property Checked As Boolean
        Get
            Return m_blnChecked
        End Get
        Set(value As Boolean)
            m_blnChecked = value
        End Set
    End Property

    Public Property PropertyName As String
        Get
            Return m_strProperty
        End Get
        Set(value As String)
            m_strProperty = value
        End Set
    End Property

End Class

''' <summary>
''' Draws a curved arrow icon in a Height-sized square. When MSX, MSY is over it, the icon is
''' redrawn thicker and a caption is shown, built from the newest entry of the undo collection that
''' matches tabGearTraxSelectedIndex.
''' </summary>
Public Class UndoButton
    Inherits BasicInherit

    Public Sub draw(ByVal GFX As Graphics)

        ' MY1 is half the height, rounded to Int16. V1 places the arrowhead near the arc's left
        ' end: with Height 16 the arc's leftmost point is at Top + 2 + 8 = Top + 10, and V1 is
        ' also Top + 10.
        Dim MY1 As Int16 = Height / 2

        Dim V1 As Int16 = Top + MY1 + 2
        Using myPen As New Pen(Brushes.Black, 1)

            ' GDI+ measures angles clockwise from the positive x-axis. Starting at 180° (the left
            ' side) and sweeping 270° ends the arc at the bottom, leaving the lower-left quarter
            ' open.
            GFX.DrawArc(myPen, Left + 1, Top + 2, Height, Height, 180, 270)
            GFX.DrawLine(myPen, Left + 1, V1, Left + 1, V1 + 4)
            ' The two short strokes run from the shaft's lower end up to three pixels either side,
            ' forming a downward-pointing arrowhead at the arc's start.
            GFX.DrawLine(myPen, Left + 1, V1 + 4, Left + 1 - 3, V1 - 1)
            GFX.DrawLine(myPen, Left + 1, V1 + 4, Left + 1 + 3, V1 - 1)
        End Using
        ' The hit area is the Height square plus one pixel on the left and top edges, not Left +
        ' Width. Because the 1-pixel icon is always drawn first, this branch only thickens it with
        ' a 2-pixel pen.
        If MSX > Left - 1 AndAlso MSX < Left + Height AndAlso MSY > Top - 1 AndAlso MSY < Top + Height Then
            Using myPen As New Pen(Brushes.Black, 2)

                GFX.DrawArc(myPen, Left + 1, Top + 2, Height, Height, 180, 270)
                GFX.DrawLine(myPen, Left + 1, V1, Left + 1, V1 + 4)
                GFX.DrawLine(myPen, Left + 1, V1 + 4, Left + 1 - 3, V1 - 1)
                GFX.DrawLine(myPen, Left + 1, V1 + 4, Left + 1 + 3, V1 - 1)
            End Using
            ' The caption defaults to MouseOverText and is kept as is when the index is outside 0
            ' to 9.
            Dim STR16 As String = MouseOverText
            Select Case tabGearTraxSelectedIndex
                Case 0
                    ' VB Collection indexes start at 1, so Item(Count) is the most recently added
                    ' entry. Its strPropertyName is read late-bound from the stored Object. An
                    ' empty collection gives the fixed "Undo is empty" text instead.
                    If colUndoSpur.Count > 0 Then
                        STR16 = "Undo " + colUndoSpur.Item(colUndoSpur.Count).strPropertyName
                    Else
                        STR16 = "Undo is empty"
                    End If
                Case 1
                    If colUndoBevel.Count > 0 Then
                        STR16 = "Undo " + colUndoBevel.Item(colUndoBevel.Count).strPropertyName
                    Else
                        STR16 = "Undo is empty"
                    End If
                Case 2
                    If colUndoSprockets.Count > 0 Then
                        STR16 = "Undo " + colUndoSprockets.Item(colUndoSprockets.Count).strPropertyName
                    Else
                        STR16 = "Undo is empty"
                    End If
                Case 3
                    If colUndoGearBelt.Count > 0 Then
                        STR16 = "Undo " + colUndoGearBelt.Item(colUndoGearBelt.Count).strPropertyName
                    Else
                        STR16 = "Undo is empty"
                    End If
                Case 4
                    If colUndoBeltPulleys.Count > 0 Then
                        STR16 = "Undo " + colUndoBeltPulleys.Item(colUndoBeltPulleys.Count).strPropertyName
                    Else
                        STR16 = "Undo is empty"
                    End If
                Case 5
                    If colUndoWGS.Count > 0 Then
                        STR16 = "Undo " + colUndoWGS.Item(colUndoWGS.Count).strPropertyName
                    Else
                        STR16 = "Undo is empty"
                    End If
                Case 6
                    If colUndoSplines.Count > 0 Then
                        STR16 = "Undo " + colUndoSplines.Item(colUndoSplines.Count).strPropertyName
                    Else
                        STR16 = "Undo is empty"
                    End If
                Case 7
                    If colUndoCycloidal.Count > 0 Then
                        STR16 = "Undo " + colUndoCycloidal.Item(colUndoCycloidal.Count).strPropertyName
                    Else
                        STR16 = "Undo is empty"
                    End If
                Case 8
                    If colUndoElliptical.Count > 0 Then
                        STR16 = "Undo " + colUndoElliptical.Item(colUndoElliptical.Count).strPropertyName
                    Else
                        STR16 = "Undo is empty"
                    End If
                Case 9
                    If colUndoOptions.Count > 0 Then
                        STR16 = "Undo " + colUndoOptions.Item(colUndoOptions.Count).strPropertyName
                    Else
                        STR16 = "Undo is empty"
                    End If
            End Select
            ' An empty caption is not drawn. This can only happen when the index is outside 0 to 9
            ' and MouseOverText is empty.
            If STR16 <> "" Then
                Using F1 As New Font(objOptions.Style.FontLabel.FontFamily, objOptions.Style.FontLabel.Size, objOptions.Style.FontLabel.Style, GraphicsUnit.Pixel)
                    Using sf As New StringFormat
                        Dim SZF As SizeF = GFX.MeasureString(STR16, F1)
                        Using MyBrush As New SolidBrush(objOptions.Style.Color_Font_TypicalLabel)
                            ' The caption is centred horizontally on Left, not on the icon's
                            ' middle, and sits 24 pixels below Top. E.g. a 80-pixel caption with
                            ' Left 500 starts at x 460.
                            GFX.DrawString(STR16, F1, MyBrush, Left - SZF.Width * 0.5, Top + 24, sf)
                        End Using
                    End Using
                End Using
            End If
        End If
    End Sub

End Class

''' <summary>
''' Draws a page icon with a folded bottom-right corner and short text-like strokes. The hover state
''' uses a 2-pixel pen and adds a caption from MouseOverText.
''' </summary>
Public Class NotesButtonKC
    Inherits BasicInherit

    ''' <summary>
    ''' Backing field for Offset, starting at 2.
    ''' </summary>
    Private m_intOffset As Int16 = 2

    ''' <summary>
    ''' Both branches draw the same set of lines. Only the pen width (2 on hover, 1 otherwise) and
    ''' the caption differ, so a shape change must be made in both.
    ''' </summary>
    Public Sub draw(ByVal GFX As Graphics)

        Dim MY1 As Int16 = Height / 2
        Dim MY2 As Int16 = (Height - Offset) / 2
        Dim MY3 As Int16 = Height
        Dim MY4 As Int16 = Offset
        Dim V1 As Int16 = Top + MY1 + 2
        Dim STR16 As String = MouseOverText
        ' Unlike the undo button, this hit test spans the full Width, with one extra pixel on the
        ' left and top edges.
        If MSX > Left - 1 AndAlso MSX < Left + Width AndAlso MSY > Top - 1 AndAlso MSY < Top + Height Then
            Using myPen As New Pen(Brushes.Black, 2)
                GFX.DrawLine(myPen, Left, Top, Left + Width, Top)
                GFX.DrawLine(myPen, Left + Width, Top, Left + Width, Top + Height - 4)
                ' The outline cuts the bottom-right corner 4 pixels in each direction. The two
                ' lines after the left edge draw the fold as a small square at that corner.
                GFX.DrawLine(myPen, Left + Width, Top + Height - 4, Left + Width - 4, Top + Height)
                GFX.DrawLine(myPen, Left + Width - 4, Top + Height, Left, Top + Height)
                GFX.DrawLine(myPen, Left, Top + Height, Left, Top)
                GFX.DrawLine(myPen, Left + Width - 4, Top + Height, Left + Width - 4, Top + Height - 4)
                GFX.DrawLine(myPen, Left + Width - 4, Top + Height - 4, Left + Width, Top + Height - 4)

                ' These short horizontal strokes at Top + 2, 4, 6 and 8 suggest lines of text
                ' inside the page. Their fixed pixel offsets assume the icon is at least about 9
                ' pixels wide and tall.
                GFX.DrawLine(myPen, Left + 2, Top + 2, Left + 5, Top + 2)

                GFX.DrawLine(myPen, Left + 7, Top + 2, Left + 8, Top + 2)
                GFX.DrawLine(myPen, Left + 2, Top + 4, Left + 8, Top + 4)
                GFX.DrawLine(myPen, Left + 2, Top + 6, Left + 6, Top + 6)

                GFX.DrawLine(myPen, Left + 2, Top + 8, Left + 4, Top + 8)
            End Using
            ' The caption is a fixed 10 pixels left of Left and 22 below Top, independent of its
            ' measured width.
            If MouseOverText <> "" Then
                Using sf As New StringFormat
                    Using F1 As New Font(objOptions.Style.FontLabel.FontFamily, objOptions.Style.FontLabel.Size, objOptions.Style.FontLabel.Style, GraphicsUnit.Pixel)
                        Dim SZF As SizeF = GFX.MeasureString(STR16, F1)
                        Using MyBrush As New SolidBrush(objOptions.Style.Color_Font_TypicalLabel)
                            GFX.DrawString(STR16, F1, MyBrush, Left - 10, Top + 22, sf)
                        End Using
                    End Using
                End Using
            End If
        Else
            Using myPen As New Pen(Brushes.Black, 1)
                GFX.DrawLine(myPen, Left, Top, Left + Width, Top)
                GFX.DrawLine(myPen, Left + Width, Top, Left + Width, Top + Height - 4)
                GFX.DrawLine(myPen, Left + Width, Top + Height - 4, Left + Width - 4, Top + Height)
                GFX.DrawLine(myPen, Left + Width - 4, Top + Height, Left, Top + Height)
                GFX.DrawLine(myPen, Left, Top + Height, Left, Top)
                GFX.DrawLine(myPen, Left + Width - 4, Top + Height, Left + Width - 4, Top + Height - 4)
                GFX.DrawLine(myPen, Left + Width - 4, Top + Height - 4, Left + Width, Top + Height - 4)

                GFX.DrawLine(myPen, Left + 2, Top + 2, Left + 5, Top + 2)

                GFX.DrawLine(myPen, Left + 7, Top + 2, Left + 8, Top + 2)
                GFX.DrawLine(myPen, Left + 2, Top + 4, Left + 8, Top + 4)
                GFX.DrawLine(myPen, Left + 2, Top + 6, Left + 6, Top + 6)

                GFX.DrawLine(myPen, Left + 2, Top + 8, Left + 4, Top + 8)
            End Using
        End If
    End Sub

    Public Property Offset As Int16
        Get
            Return m_intOffset
        End Get
        Set(value As Int16)
            m_intOffset = value
        End Set
    End Property

End Class
