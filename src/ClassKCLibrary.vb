''' <summary>
''' Base of every owner-drawn control on Form1's PIX: the bounds (Left, Top, Width, Height, in PIX
''' pixels), the state Form1 routes by (Enabled, Visible, the expanded/retracted flags, UniqueName)
''' and the binding to the design: Components holds the objects (Collection, 1-based) whose
''' property named by the control's PropertyName it shows and edits. Each control draws itself in
''' its own draw(GFX), called late-bound by Form1.
''' </summary>
Public Class BasicInherit

    Private m_intLeft As Integer
    Private m_intTop As Integer
    Private m_intWidth As Integer
    Private m_intHeight As Integer
    Private m_intLeftOrigin As Integer
    Private m_blnEnabled As Boolean = True
    Private m_blnVisible As Boolean = True
    Private m_colComponents As New Collection
    Private m_strUniqueName As String = ""
    Private m_PinionGearBoth As PinionGearBoth = PinionGearBoth.Neither
    Private m_blnIsPROFeature As Boolean
    Private m_blnIsReadOnly As Boolean
    Private m_blnExpandedOnly As Boolean
    Private m_blnRetractedOnly As Boolean
    Private m_strMouseOverText As String = ""
    Private m_sngFontSize As Single
    Private m_FontStyle As FontStyle = FontStyle.Regular
    Private m_intColumn As Short
    Private m_intTabIndex As Short
    Private m_blnForGraphicsScreen As Boolean

    Public Property Left As Integer
        Get
            Return m_intLeft
        End Get
        Set(value As Integer)
            m_intLeft = value
        End Set
    End Property

    Public Property Top As Integer
        Get
            Return m_intTop
        End Get
        Set(value As Integer)
            m_intTop = value
        End Set
    End Property

    Public Property Width As Integer
        Get
            Return m_intWidth
        End Get
        Set(value As Integer)
            m_intWidth = value
        End Set
    End Property

    Public Property Height As Integer
        Get
            Return m_intHeight
        End Get
        Set(value As Integer)
            m_intHeight = value
        End Set
    End Property

    ''' <summary>The Left given at creation, which the planet layouts shift from.</summary>
    Public Property LeftOrigin As Integer
        Get
            Return m_intLeftOrigin
        End Get
        Set(value As Integer)
            m_intLeftOrigin = value
        End Set
    End Property

    Public Property Enabled As Boolean
        Get
            Return m_blnEnabled
        End Get
        Set(value As Boolean)
            m_blnEnabled = value
        End Set
    End Property

    Public Property Visible As Boolean
        Get
            Return m_blnVisible
        End Get
        Set(value As Boolean)
            m_blnVisible = value
        End Set
    End Property

    ''' <summary>The bound design objects; Components(1) decides how a value is read and written.</summary>
    Public Property Components As Collection
        Get
            Return m_colComponents
        End Get
        Set(value As Collection)
            m_colComponents = value
        End Set
    End Property

    ''' <summary>The name Form1 routes a click by (side buttons, image buttons, tabs).</summary>
    Public Property UniqueName As String
        Get
            Return m_strUniqueName
        End Get
        Set(value As String)
            m_strUniqueName = value
        End Set
    End Property

    Public Property ForPinionGearBoth As PinionGearBoth
        Get
            Return m_PinionGearBoth
        End Get
        Set(value As PinionGearBoth)
            m_PinionGearBoth = value
        End Set
    End Property

    ''' <summary>True when the control works only in PRO mode; it is drawn greyed otherwise.</summary>
    Public Property IsPROFeature As Boolean
        Get
            Return m_blnIsPROFeature
        End Get
        Set(value As Boolean)
            m_blnIsPROFeature = value
        End Set
    End Property

    Public Property IsReadOnly As Boolean
        Get
            Return m_blnIsReadOnly
        End Get
        Set(value As Boolean)
            m_blnIsReadOnly = value
        End Set
    End Property

    ''' <summary>Drawn and hit only while an expansion panel is open.</summary>
    Public Property VisibleEnabledOnExpandedOnly As Boolean
        Get
            Return m_blnExpandedOnly
        End Get
        Set(value As Boolean)
            m_blnExpandedOnly = value
        End Set
    End Property

    ''' <summary>Drawn and hit only while no expansion panel is open.</summary>
    Public Property VisibleEnabledOnRetractedOnly As Boolean
        Get
            Return m_blnRetractedOnly
        End Get
        Set(value As Boolean)
            m_blnRetractedOnly = value
        End Set
    End Property

    ''' <summary>The hint shown while the mouse is over the control.</summary>
    Public Property MouseOverText As String
        Get
            Return m_strMouseOverText
        End Get
        Set(value As String)
            m_strMouseOverText = value
        End Set
    End Property

    ''' <summary>Font size in pixels; 0 takes the style font's size.</summary>
    Public Property FontSize As Single
        Get
            Return m_sngFontSize
        End Get
        Set(value As Single)
            m_sngFontSize = value
        End Set
    End Property

    Public Property FontStyle As FontStyle
        Get
            Return m_FontStyle
        End Get
        Set(value As FontStyle)
            m_FontStyle = value
        End Set
    End Property

    ''' <summary>1 for the pinion column, 2 for the gear column, 0 otherwise.</summary>
    Public Property Column As Short
        Get
            Return m_intColumn
        End Get
        Set(value As Short)
            m_intColumn = value
        End Set
    End Property

    Public Property TabIndex As Short
        Get
            Return m_intTabIndex
        End Get
        Set(value As Short)
            m_intTabIndex = value
        End Set
    End Property

    ''' <summary>True for the window buttons drawn on the graphics screen's toolbar strip.</summary>
    Public Property ForGraphicsScreen As Boolean
        Get
            Return m_blnForGraphicsScreen
        End Get
        Set(value As Boolean)
            m_blnForGraphicsScreen = value
        End Set
    End Property

    ''' <summary>The bounds as a rectangle.</summary>
    Public ReadOnly Property Bounds As Rectangle
        Get
            Return New Rectangle(Left, Top, Width, Height)
        End Get
    End Property

    ''' <summary>True when X, Y lies strictly inside the bounds (the edge pixels miss).</summary>
    Public Function HitTest(ByVal X As Integer, ByVal Y As Integer) As Boolean
        Return X > Left And X < Left + Width And Y > Top And Y < Top + Height
    End Function

    ''' <summary>True while the mouse is over the control and the form is not being resized.</summary>
    Public Function IsMouseOver() As Boolean
        Return HitTest(MSX, MSY) And Not Resizing
    End Function

    ''' <summary>True when the control can be used now: enabled, and PRO-only controls in PRO mode.</summary>
    Public Function IsUsable() As Boolean
        Return Enabled And Not (IsPROFeature And Not PROMode)
    End Function

End Class

''' <summary>
''' A value box. The bound value is shown in Text (right-aligned, or wrapped from the top-left
''' when multi-line); read-only boxes take the read-only colours. A click opens Form1's Text1 over
''' the box.
''' </summary>
Public Class TextBoxKC
    Inherits BasicInherit

    Private m_strText As String = ""
    Private m_strProperty As String = ""
    Private m_blnOnlyOnce As Boolean
    Private m_blnMultiLine As Boolean

    Public Property Text As String
        Get
            Return m_strText
        End Get
        Set(value As String)
            m_strText = value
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

    ''' <summary>The editor is disabled before the value is written, so one edit writes once.</summary>
    Public Property OnlyOnce As Boolean
        Get
            Return m_blnOnlyOnce
        End Get
        Set(value As Boolean)
            m_blnOnlyOnce = value
        End Set
    End Property

    Public Property blnMultiLine As Boolean
        Get
            Return m_blnMultiLine
        End Get
        Set(value As Boolean)
            m_blnMultiLine = value
        End Set
    End Property

    Public Sub draw(ByVal GFX As Graphics)
        With objOptions.Style
            If IsReadOnly Then
                DrawBoxKC(GFX, Bounds, .Color_Textbox_Readonly_Upper, .Color_Textbox_Readonly_Lower, .Color_Textbox_Border)
            Else
                DrawBoxKC(GFX, Bounds, .Color_Textbox_Upper, .Color_Textbox_Lower, .Color_Textbox_Border)
            End If
            If IsMouseOver() Then
                Using myPen As New Pen(.Color_Mouse_Over, 2)
                    GFX.DrawRectangle(myPen, Bounds)
                End Using
            End If
            Using F1 As Font = FontKC(.FontTextbox, FontSize, .FontTextbox.Style)
                Using sf As New StringFormat
                    If blnMultiLine Then
                        sf.Alignment = StringAlignment.Near
                        sf.LineAlignment = StringAlignment.Near
                    Else
                        sf.Alignment = StringAlignment.Far
                        sf.LineAlignment = StringAlignment.Center
                        sf.FormatFlags = StringFormatFlags.NoWrap
                    End If
                    Dim myColor As Color = .Color_Font_Textbox
                    If Not IsUsable() Then myColor = Color.Gray
                    Using myBrush As New SolidBrush(myColor)
                        GFX.DrawString(Text, F1, myBrush, New RectangleF(Left + 2, Top + 1, Width - 4, Height - 2), sf)
                    End Using
                End Using
            End Using
        End With
    End Sub

End Class

''' <summary>
''' A whole-number box with an up/down arrow pair in its right part. The split lies at
''' Left + Width * sngNUDfactor: a click left of it opens the editor, right of it steps by
''' Increment (up in the upper half, down in the lower). With blnUseSingleValue the box shows
''' sngValue instead of intValue.
''' </summary>
Public Class NumericUpDownBoxKC
    Inherits BasicInherit

    Private m_strProperty As String = ""
    Private m_intValue As Short
    Private m_sngValue As Single
    Private m_blnUseSingleValue As Boolean
    Private m_sngIncrement As Single = 1
    Private m_intHighLimit As Short = Short.MaxValue
    Private m_intLowLimit As Short = Short.MinValue
    Private m_sngNUDfactor As Single = 0.75

    Public Property PropertyName As String
        Get
            Return m_strProperty
        End Get
        Set(value As String)
            m_strProperty = value
        End Set
    End Property

    Public Property intValue As Short
        Get
            Return m_intValue
        End Get
        Set(value As Short)
            m_intValue = value
        End Set
    End Property

    Public Property sngValue As Single
        Get
            Return m_sngValue
        End Get
        Set(value As Single)
            m_sngValue = value
        End Set
    End Property

    ''' <summary>The shown value as text; setting it parses it into sngValue and intValue.</summary>
    Public Property strValue As String
        Get
            If blnUseSingleValue Then Return m_sngValue.ToString
            Return m_intValue.ToString
        End Get
        Set(value As String)
            If IsNumeric(value) Then
                m_sngValue = CSng(value)
                m_intValue = CShort(Math.Round(CDbl(value)))
            End If
        End Set
    End Property

    Public Property blnUseSingleValue As Boolean
        Get
            Return m_blnUseSingleValue
        End Get
        Set(value As Boolean)
            m_blnUseSingleValue = value
        End Set
    End Property

    Public Property Increment As Single
        Get
            Return m_sngIncrement
        End Get
        Set(value As Single)
            m_sngIncrement = value
        End Set
    End Property

    Public Property intHighLimit As Short
        Get
            Return m_intHighLimit
        End Get
        Set(value As Short)
            m_intHighLimit = value
        End Set
    End Property

    Public Property intLowLimit As Short
        Get
            Return m_intLowLimit
        End Get
        Set(value As Short)
            m_intLowLimit = value
        End Set
    End Property

    ''' <summary>Fraction of the width taken by the value; the rest holds the arrows.</summary>
    Public Property sngNUDfactor As Single
        Get
            Return m_sngNUDfactor
        End Get
        Set(value As Single)
            m_sngNUDfactor = value
        End Set
    End Property

    Public Sub draw(ByVal GFX As Graphics)
        With objOptions.Style
            Dim intSplit As Integer = CInt(Width * sngNUDfactor)
            If IsReadOnly Then
                DrawBoxKC(GFX, Bounds, .Color_Textbox_Readonly_Upper, .Color_Textbox_Readonly_Lower, .Color_Textbox_Border)
            Else
                DrawBoxKC(GFX, Bounds, .Color_Textbox_Upper, .Color_Textbox_Lower, .Color_Textbox_Border)
            End If
            Dim RA As New Rectangle(Left + intSplit, Top, Width - intSplit, Height)
            If IsMouseOver() Then
                Using myPen As New Pen(.Color_Mouse_Over, 2)
                    GFX.DrawRectangle(myPen, Bounds)
                End Using
                If MSX > RA.Left Then
                    ' The half under the mouse is the one a click steps by.
                    Using myBrush As New SolidBrush(Color.FromArgb(80, .Color_Mouse_Over))
                        If MSY < Top + Height / 2 Then
                            GFX.FillRectangle(myBrush, RA.Left, RA.Top, RA.Width, CInt(RA.Height / 2))
                        Else
                            GFX.FillRectangle(myBrush, RA.Left, RA.Top + CInt(RA.Height / 2), RA.Width, RA.Height - CInt(RA.Height / 2))
                        End If
                    End Using
                End If
            End If
            Using myPen As New Pen(.Color_Textbox_Border, 1)
                GFX.DrawLine(myPen, RA.Left, RA.Top, RA.Left, RA.Bottom)
                GFX.DrawLine(myPen, RA.Left, RA.Top + CInt(RA.Height / 2), RA.Right, RA.Top + CInt(RA.Height / 2))
            End Using
            Dim sngA As Single = Math.Min(RA.Width, RA.Height / 2) * 0.5F
            Dim myArrowColor As Color = .Color_Font_Textbox
            If IsReadOnly Or Not IsUsable() Then myArrowColor = Color.Gray
            DrawArrowKC(GFX, New RectangleF(RA.Left + (RA.Width - sngA) / 2, RA.Top + (RA.Height / 2 - sngA) / 2, sngA, sngA), ArrowDirection.Up, myArrowColor)
            DrawArrowKC(GFX, New RectangleF(RA.Left + (RA.Width - sngA) / 2, RA.Top + RA.Height / 2 + (RA.Height / 2 - sngA) / 2, sngA, sngA), ArrowDirection.Down, myArrowColor)
            Using F1 As Font = FontKC(.FontTextbox, FontSize, .FontTextbox.Style)
                Using sf As New StringFormat With {.Alignment = StringAlignment.Far, .LineAlignment = StringAlignment.Center, .FormatFlags = StringFormatFlags.NoWrap}
                    Using myBrush As New SolidBrush(If(IsUsable(), .Color_Font_Textbox, Color.Gray))
                        GFX.DrawString(strValue, F1, myBrush, New RectangleF(Left + 2, Top + 1, intSplit - 4, Height - 2), sf)
                    End Using
                End Using
            End Using
        End With
    End Sub

End Class

''' <summary>
''' A drop-down box. Items (1-based Collection) holds the choices, Text the shown one; a click
''' opens Form1's List1 under the box.
''' </summary>
Public Class ComboBoxKC
    Inherits BasicInherit

    Private m_strText As String = ""
    Private m_strProperty As String = ""
    Private m_colItems As New Collection
    Private m_BackColor As Color = Color.Empty

    Public Property Text As String
        Get
            Return m_strText
        End Get
        Set(value As String)
            m_strText = value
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

    Public Property Items As Collection
        Get
            Return m_colItems
        End Get
        Set(value As Collection)
            m_colItems = value
        End Set
    End Property

    ''' <summary>Empty takes the text box colours; Transparent draws no box, only text and arrow.</summary>
    Public Property BackColor As Color
        Get
            Return m_BackColor
        End Get
        Set(value As Color)
            m_BackColor = value
        End Set
    End Property

    Public Sub draw(ByVal GFX As Graphics)
        With objOptions.Style
            If BackColor = Color.Transparent Then
                If IsMouseOver() Then
                    Using myBrush As New SolidBrush(Color.FromArgb(60, .Color_Mouse_Over))
                        GFX.FillRectangle(myBrush, Bounds)
                    End Using
                End If
            ElseIf BackColor <> Color.Empty Then
                DrawBoxKC(GFX, Bounds, BackColor, BackColor, .Color_Textbox_Border)
            Else
                DrawBoxKC(GFX, Bounds, .Color_Textbox_Upper, .Color_Textbox_Lower, .Color_Textbox_Border)
            End If
            If IsMouseOver() And BackColor <> Color.Transparent Then
                Using myPen As New Pen(.Color_Mouse_Over, 2)
                    GFX.DrawRectangle(myPen, Bounds)
                End Using
            End If
            Dim intArrow As Integer = Math.Min(Height, 16)
            Dim myColor As Color = If(IsUsable(), .Color_Font_Textbox, Color.Gray)
            DrawArrowKC(GFX, New RectangleF(Left + Width - intArrow + 3, Top + (Height - intArrow / 2) / 2, intArrow - 7, intArrow / 2 - 1), ArrowDirection.Down, myColor)
            Using F1 As Font = FontKC(.FontTextbox, FontSize, FontStyle)
                Using sf As New StringFormat With {.Alignment = StringAlignment.Near, .LineAlignment = StringAlignment.Center, .FormatFlags = StringFormatFlags.NoWrap, .Trimming = StringTrimming.EllipsisCharacter}
                    Using myBrush As New SolidBrush(myColor)
                        GFX.DrawString(Replace(Text, "_", " "), F1, myBrush, New RectangleF(Left + 2, Top + 1, Width - intArrow - 2, Height - 2), sf)
                    End Using
                End Using
            End Using
            If IsMouseOver() And BackColor = Color.Transparent Then DrawHintKC(GFX, MouseOverText, Left + Width / 2, Top + Height + 2)
        End With
    End Sub

End Class

''' <summary>A button showing an image (ImageDisabled while disabled), with Text beside it.</summary>
Public Class ButtonImgKC
    Inherits BasicInherit

    Private m_strText As String = ""
    Private m_Image As Image
    Private m_ImageDisabled As Image
    Private m_blnWithBorder As Boolean = True

    Public Property Text As String
        Get
            Return m_strText
        End Get
        Set(value As String)
            m_strText = value
        End Set
    End Property

    Public Property Image As Image
        Get
            Return m_Image
        End Get
        Set(value As Image)
            m_Image = value
        End Set
    End Property

    Public Property ImageDisabled As Image
        Get
            Return m_ImageDisabled
        End Get
        Set(value As Image)
            m_ImageDisabled = value
        End Set
    End Property

    Public Property WithBorder As Boolean
        Get
            Return m_blnWithBorder
        End Get
        Set(value As Boolean)
            m_blnWithBorder = value
        End Set
    End Property

    Public Sub draw(ByVal GFX As Graphics)
        With objOptions.Style
            If WithBorder Then
                If IsMouseOver() And IsUsable() Then
                    DrawBoxKC(GFX, Bounds, .Color_Textbox_Upper, .Color_Mouse_Over, .Color_Mouse_Over, 2)
                Else
                    DrawBoxKC(GFX, Bounds, .Color_Textbox_Upper, .Color_Textbox_Lower, .Color_Textbox_Border)
                End If
            End If
            Dim myImage As Image = Image
            If Not IsUsable() And ImageDisabled IsNot Nothing Then myImage = ImageDisabled
            Dim intImage As Integer = 0
            If myImage IsNot Nothing Then
                ' The image keeps its proportions and fills the height, less a 2 px margin with a border.
                Dim intM As Integer = If(WithBorder, 2, 0)
                Dim intH As Integer = Height - intM * 2
                intImage = CInt(intH * myImage.Width / Math.Max(myImage.Height, 1))
                If Text = "" Then
                    GFX.DrawImage(myImage, Left + CInt((Width - intImage) / 2), Top + intM, intImage, intH)
                Else
                    GFX.DrawImage(myImage, Left + intM, Top + intM, intImage, intH)
                End If
            End If
            If Text <> "" Then
                Using F1 As Font = FontKC(.FontLabel, FontSize, FontStyle)
                    Using sf As New StringFormat With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center}
                        Using myBrush As New SolidBrush(If(IsUsable(), .Color_Font_TypicalLabel, Color.Gray))
                            GFX.DrawString(Text, F1, myBrush, New RectangleF(Left + intImage, Top, Width - intImage, Height), sf)
                        End Using
                    End Using
                End Using
            End If
            If IsMouseOver() Then DrawHintKC(GFX, MouseOverText, Left + Width / 2, Top + Height + 2)
        End With
    End Sub

End Class

''' <summary>
''' A text button with one or two lines: Text1 on top, Text2 under it. PropertyName names the
''' language entry of Text1 so the caption can be edited.
''' </summary>
Public Class ButtonTxtKC
    Inherits BasicInherit

    Private m_strText1 As String = ""
    Private m_strText2 As String = ""
    Private m_strProperty As String = ""

    Public Property Text1 As String
        Get
            Return m_strText1
        End Get
        Set(value As String)
            m_strText1 = value
        End Set
    End Property

    Public Property Text2 As String
        Get
            Return m_strText2
        End Get
        Set(value As String)
            m_strText2 = value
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

    Public Sub draw(ByVal GFX As Graphics)
        With objOptions.Style
            If IsMouseOver() And IsUsable() Then
                DrawBoxKC(GFX, Bounds, .Color_Textbox_Upper, .Color_Mouse_Over, .Color_Mouse_Over, 2)
            Else
                DrawBoxKC(GFX, Bounds, .Color_Textbox_Upper, .Color_Textbox_Lower, .Color_Textbox_Border)
            End If
            Using F1 As Font = FontKC(.FontLabel, FontSize, FontStyle)
                Using sf As New StringFormat With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center}
                    Dim strText As String = Text1
                    If Text2 <> "" Then strText = Text1 & vbCrLf & Text2
                    Using myBrush As New SolidBrush(If(IsUsable(), .Color_Font_TypicalLabel, Color.Gray))
                        GFX.DrawString(strText, F1, myBrush, New RectangleF(Left, Top, Width, Height), sf)
                    End Using
                End Using
            End Using
        End With
    End Sub

End Class

''' <summary>
''' A narrow button beside a field or along the form's right edge. With vertical Alignment it
''' carries its caption upright (the panel tabs at the right edge); with ArrowInCenter it shows a
''' small arrow pointing to the panel it opens, and its MouseOverText on hover.
''' </summary>
Public Class SideButtonKC
    Inherits BasicInherit

    Private m_strText As String = ""
    Private m_strProperty As String = ""
    Private m_blnArrowInCenter As Boolean
    Private m_Alignment As StringFormatFlags = 0

    Public Property Text As String
        Get
            Return m_strText
        End Get
        Set(value As String)
            m_strText = value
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

    Public Property ArrowInCenter As Boolean
        Get
            Return m_blnArrowInCenter
        End Get
        Set(value As Boolean)
            m_blnArrowInCenter = value
        End Set
    End Property

    ''' <summary>DirectionVertical sets the caption upright; such buttons never shift sideways.</summary>
    Public Property Alignment As StringFormatFlags
        Get
            Return m_Alignment
        End Get
        Set(value As StringFormatFlags)
            m_Alignment = value
        End Set
    End Property

    Public Sub draw(ByVal GFX As Graphics)
        With objOptions.Style
            Dim blnOver As Boolean = IsMouseOver()
            If blnOver Then
                DrawBoxKC(GFX, Bounds, .Color_GearTrax_Frame_Upper, .Color_Mouse_Over, .Color_Mouse_Over)
            Else
                DrawBoxKC(GFX, Bounds, .Color_GearTrax_Frame_Upper, .Color_GearTrax_Frame_Lower, .Color_Textbox_Border)
            End If
            If ArrowInCenter Then
                Dim sngA As Single = Math.Min(Width, Height) * 0.6F
                DrawArrowKC(GFX, New RectangleF(Left + (Width - sngA) / 2, Top + (Height - sngA) / 2, sngA, sngA), ArrowDirection.Left, .Color_Font_Column_Label)
            End If
            If Text <> "" Then
                Using F1 As Font = FontKC(.FontLabel, FontSize, FontStyle)
                    Using sf As New StringFormat With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center, .FormatFlags = Alignment Or StringFormatFlags.NoWrap}
                        Using myBrush As New SolidBrush(.Color_Font_Column_Label)
                            If (Alignment And StringFormatFlags.DirectionVertical) <> 0 Then
                                ' An upright caption is drawn turned a quarter clockwise; the
                                ' DirectionVertical layout of some GDI+ builds draws nothing here.
                                sf.FormatFlags = sf.FormatFlags And Not StringFormatFlags.DirectionVertical
                                Dim gs As Drawing2D.GraphicsState = GFX.Save()
                                GFX.TranslateTransform(Left + Width, Top)
                                GFX.RotateTransform(90)
                                GFX.DrawString(Text, F1, myBrush, New RectangleF(0, 0, Height, Width), sf)
                                GFX.Restore(gs)
                            Else
                                GFX.DrawString(Text, F1, myBrush, New RectangleF(Left, Top, Width, Height), sf)
                            End If
                        End Using
                    End Using
                End Using
            End If
            If blnOver And MouseOverText <> "" Then
                ' The hint is drawn to the left of the button, on the field row it belongs to.
                Using F1 As Font = FontKC(.FontLabel, 0, .FontLabel.Style)
                    Dim SZF As SizeF = GFX.MeasureString(MouseOverText, F1)
                    Dim R As New RectangleF(Left - SZF.Width - 6, Top + (Height - SZF.Height) / 2, SZF.Width + 4, SZF.Height)
                    Using myBrush As New SolidBrush(.Color_Textbox_Upper)
                        GFX.FillRectangle(myBrush, R)
                    End Using
                    Using myBrush As New SolidBrush(.Color_Font_TypicalLabel)
                        GFX.DrawString(MouseOverText, F1, myBrush, R.Left + 2, R.Top)
                    End Using
                End Using
            End If
        End With
    End Sub

End Class

''' <summary>
''' The graphics window's tool strip: one slot of Spacing pixels per ToolBarButtonsKC value, slot
''' k (1-based) carrying value k - 1. ActiveButton is the slot of the held mode (zoom, pan, rotate,
''' animate), Nope for none.
''' </summary>
Public Class ToolBarsKC
    Inherits BasicInherit

    Private m_strProperty As String = ""
    Private m_ActiveButton As ToolBarButtonsKC = ToolBarButtonsKC.Nope
    Private m_intSpacing As Integer = 28

    Public Property PropertyName As String
        Get
            Return m_strProperty
        End Get
        Set(value As String)
            m_strProperty = value
        End Set
    End Property

    Public Property ActiveButton As ToolBarButtonsKC
        Get
            Return m_ActiveButton
        End Get
        Set(value As ToolBarButtonsKC)
            m_ActiveButton = value
        End Set
    End Property

    Public Property Spacing As Integer
        Get
            Return m_intSpacing
        End Get
        Set(value As Integer)
            m_intSpacing = value
        End Set
    End Property

    Public Sub draw(ByVal GFX As Graphics)
        With objOptions.Style
            Dim intSlots As Integer = CInt(Math.Floor(Width / Spacing))
            Using F1 As Font = FontKC(.FontLabel, 10, FontStyle.Bold)
                For k As Integer = 1 To intSlots
                    Dim strName As String = [Enum].GetName(GetType(ToolBarButtonsKC), k - 1)
                    If strName Is Nothing OrElse strName = "Nope" Then Continue For
                    Dim R As New Rectangle(Left + (k - 1) * Spacing + 1, Top, Spacing - 2, Height)
                    If CInt(ActiveButton) = k Then
                        DrawBoxKC(GFX, R, .Color_Mouse_Over, .Color_GearTrax_Frame_Lower, .Color_Textbox_Border)
                    ElseIf R.Contains(MSX, MSY) And Not Resizing Then
                        DrawBoxKC(GFX, R, .Color_Textbox_Upper, .Color_Mouse_Over, .Color_Mouse_Over)
                    Else
                        DrawBoxKC(GFX, R, .Color_Textbox_Upper, .Color_Textbox_Lower, .Color_Textbox_Border)
                    End If
                    ' The glyph is the initials of the button's words, e.g. Zoom_to_Fit gives ZtF.
                    Dim strGlyph As String = ""
                    For Each strWord As String In strName.Split("_"c)
                        If strWord <> "" Then strGlyph &= strWord.Substring(0, 1)
                    Next
                    Using sf As New StringFormat With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center, .FormatFlags = StringFormatFlags.NoWrap}
                        Using myBrush As New SolidBrush(.Color_Font_TypicalLabel)
                            GFX.DrawString(strGlyph, F1, myBrush, R, sf)
                        End Using
                    End Using
                    If R.Contains(MSX, MSY) And Not Resizing Then DrawHintKC(GFX, Replace(strName, "_", " "), R.Left + R.Width / 2, Top + Height + 2)
                Next
            End Using
        End With
    End Sub

End Class

''' <summary>One tab of a TabsKC strip: its caption (Name) and the language entry it comes from.</summary>
Public Class TabKC

    Private m_strName As String = ""
    Private m_strProperty As String = ""

    Public Property Name As String
        Get
            Return m_strName
        End Get
        Set(value As String)
            m_strName = value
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
''' A strip of tabs across Width, colTabs.Count of equal width. SelectedTab (1-based) is drawn
''' raised; EditingTabNumber is the tab whose caption Text1 is editing.
''' </summary>
Public Class TabsKC
    Inherits BasicInherit

    Private m_strProperty As String = ""
    Private m_colTabs As New Collection
    Private m_intSelectedTab As Short = 1
    Private m_intEditingTabNumber As Short
    Private m_blnTextCentered As Boolean = True

    Public Property PropertyName As String
        Get
            Return m_strProperty
        End Get
        Set(value As String)
            m_strProperty = value
        End Set
    End Property

    Public Property colTabs As Collection
        Get
            Return m_colTabs
        End Get
        Set(value As Collection)
            m_colTabs = value
        End Set
    End Property

    Public Property SelectedTab As Short
        Get
            Return m_intSelectedTab
        End Get
        Set(value As Short)
            m_intSelectedTab = value
        End Set
    End Property

    Public Property EditingTabNumber As Short
        Get
            Return m_intEditingTabNumber
        End Get
        Set(value As Short)
            m_intEditingTabNumber = value
        End Set
    End Property

    Public Property TextCentered As Boolean
        Get
            Return m_blnTextCentered
        End Get
        Set(value As Boolean)
            m_blnTextCentered = value
        End Set
    End Property

    Public Sub draw(ByVal GFX As Graphics)
        If colTabs.Count = 0 Then Exit Sub
        With objOptions.Style
            Dim sngW As Single = Width / colTabs.Count
            Using F1 As Font = FontKC(.FontColumnLabel, FontSize, .FontColumnLabel.Style)
                For i As Integer = 1 To colTabs.Count
                    Dim R As New Rectangle(CInt(Left + (i - 1) * sngW), Top, CInt(sngW), Height)
                    If i = SelectedTab Then
                        DrawBoxKC(GFX, R, .Color_Textbox_Upper, .Color_Main_Screen_Upper, .Color_Textbox_Border)
                    ElseIf R.Contains(MSX, MSY) And Not Resizing Then
                        DrawBoxKC(GFX, R, .Color_Main_Screen_Upper, .Color_Mouse_Over, .Color_Textbox_Border)
                    Else
                        DrawBoxKC(GFX, R, .Color_Main_Screen_Upper, .Color_Main_Screen_Lower, .Color_Textbox_Border)
                    End If
                    Using sf As New StringFormat With {.LineAlignment = StringAlignment.Center, .FormatFlags = StringFormatFlags.NoWrap, .Trimming = StringTrimming.EllipsisCharacter}
                        sf.Alignment = If(TextCentered, StringAlignment.Center, StringAlignment.Near)
                        Using myBrush As New SolidBrush(If(i = SelectedTab, .Color_Font_Column_Label, Color.DimGray))
                            GFX.DrawString(CType(colTabs(i), TabKC).Name, F1, myBrush, R, sf)
                        End Using
                    End Using
                Next
                ' The selected tab stays open to the panel beneath it.
                Using myPen As New Pen(.Color_Textbox_Upper, 2)
                    GFX.DrawLine(myPen, CInt(Left + (SelectedTab - 1) * sngW) + 1, Top + Height, CInt(Left + SelectedTab * sngW) - 1, Top + Height)
                End Using
            End Using
        End With
    End Sub

End Class

''' <summary>
''' A horizontal slider with Value from 0 to 100. PositionSliderByMouseX moves the knob to the
''' mouse and applies the value: the colour gradient of the style, or the split of the addendum
''' modification between pinion and gear (50 leaves the pinion at the pair's sum).
''' </summary>
Public Class SliderKC
    Inherits BasicInherit

    Private m_intValue As Short = 50
    Private m_ForeColor As Color = Color.LightSteelBlue
    Private m_SliderColor As Color = Color.DodgerBlue

    Public Property Value As Short
        Get
            Return m_intValue
        End Get
        Set(value As Short)
            m_intValue = Math.Max(CShort(0), Math.Min(CShort(100), value))
        End Set
    End Property

    Public Property ForeColor As Color
        Get
            Return m_ForeColor
        End Get
        Set(value As Color)
            m_ForeColor = value
        End Set
    End Property

    Public Property SliderColor As Color
        Get
            Return m_SliderColor
        End Get
        Set(value As Color)
            m_SliderColor = value
        End Set
    End Property

    ''' <summary>The knob's centre for the current Value.</summary>
    Private Function KnobX() As Single
        Dim intKnob As Integer = Height \ 2
        Return Left + intKnob + (Width - 2 * intKnob) * Value / 100.0F
    End Function

    Public Sub PositionSliderByMouseX(ByVal X As Integer)
        Dim intKnob As Integer = Height \ 2
        If Width - 2 * intKnob <= 0 Then Exit Sub
        Value = CShort(Math.Round((X - Left - intKnob) * 100.0 / (Width - 2 * intKnob)))
        Select Case UniqueName
            Case "slrColorGradient"
                ' The inverse of Form1.SetGradientSlider: 0 gives -1, 50 gives 0 and 100 gives 1.
                ' The shades of each gradient colour follow, and the options are saved.
                With objOptions.Style
                    .dblGradientFactor = (Value - 50) / 50.0
                    .Color_GearTrax_Frame_Upper = GetGradientColor(.Color_GearTrax_Frame, True) : .Color_GearTrax_Frame_Lower = GetGradientColor(.Color_GearTrax_Frame, False)
                    .Color_Main_Screen_Upper = GetGradientColor(.Color_Main_Screen, True) : .Color_Main_Screen_Lower = GetGradientColor(.Color_Main_Screen, False)
                    .Color_Graphics_Screen_Upper = GetGradientColor(.Color_Graphics_Screen, True) : .Color_Graphics_Screen_Lower = GetGradientColor(.Color_Graphics_Screen, False)
                    .Color_Textbox_Upper = GetGradientColor(.Color_Textbox, True) : .Color_Textbox_Lower = GetGradientColor(.Color_Textbox, False)
                    .Color_Textbox_Readonly_Upper = GetGradientColor(.Color_Textbox_Readonly, True) : .Color_Textbox_Readonly_Lower = GetGradientColor(.Color_Textbox_Readonly, False)
                End With
                SaveOptionsGTX()
                frmGearTrax.picScreen.Refresh()
            Case "slrSpurBalance"
                ' The inverse of the Auto Adjust placement: the sum of the two coefficients is
                ' kept, and the pinion takes (50 - Value) / 50 above it.
                Dim dblSum As Double = objSpurGear1.dblAddModCoef + objSpurGear2.dblAddModCoef
                objSpurGear1.dblAddModCoef = (50 - Value) / 50.0 + dblSum
                objSpurGear2.dblAddModCoef = dblSum - objSpurGear1.dblAddModCoef
        End Select
    End Sub

    Public Sub draw(ByVal GFX As Graphics)
        Dim intKnob As Integer = Height \ 2
        Dim intTrack As Integer = Math.Max(Height \ 5, 2)
        Dim RT As New Rectangle(Left + intKnob, Top + (Height - intTrack) \ 2, Width - 2 * intKnob, intTrack)
        DrawBoxKC(GFX, RT, ForeColor, ForeColor, objOptions.Style.Color_Textbox_Border)
        For i As Integer = 0 To 10
            Dim sngX As Single = RT.Left + RT.Width * i / 10.0F
            Using myPen As New Pen(objOptions.Style.Color_Textbox_Border, 1)
                GFX.DrawLine(myPen, sngX, Top + Height - 3, sngX, Top + Height)
            End Using
        Next
        Dim myColor As Color = If(IsMouseOver(), objOptions.Style.Color_Mouse_Over, SliderColor)
        Using myBrush As New SolidBrush(myColor)
            GFX.FillEllipse(myBrush, KnobX() - intKnob + 2, Top + 2, intKnob * 2 - 4, intKnob * 2 - 4)
        End Using
        Using myPen As New Pen(objOptions.Style.Color_Textbox_Border, 1)
            GFX.DrawEllipse(myPen, KnobX() - intKnob + 2, Top + 2, intKnob * 2 - 4, intKnob * 2 - 4)
        End Using
    End Sub

End Class

''' <summary>
''' The spline fit chart: the hub's and the shaft's tolerance zones as bars about the zero line,
''' Y..h for the hub and Y..s for the shaft, in chart units where Y100n and Y100p mark +100 and
''' -100. Title is drawn over the bars and SubText under the chart.
''' </summary>
Public Class ChartKC
    Inherits BasicInherit

    Private m_strTitle As String = ""
    Private m_strSubText As String = ""
    Private m_sngY(7) As Single

    Public Property Title As String
        Get
            Return m_strTitle
        End Get
        Set(value As String)
            m_strTitle = value
        End Set
    End Property

    Public Property SubText As String
        Get
            Return m_strSubText
        End Get
        Set(value As String)
            m_strSubText = value
        End Set
    End Property

    Public Property Y1h As Single
        Get
            Return m_sngY(0)
        End Get
        Set(value As Single)
            m_sngY(0) = value
        End Set
    End Property

    Public Property Y2h As Single
        Get
            Return m_sngY(1)
        End Get
        Set(value As Single)
            m_sngY(1) = value
        End Set
    End Property

    Public Property Y3h As Single
        Get
            Return m_sngY(2)
        End Get
        Set(value As Single)
            m_sngY(2) = value
        End Set
    End Property

    Public Property Y1s As Single
        Get
            Return m_sngY(3)
        End Get
        Set(value As Single)
            m_sngY(3) = value
        End Set
    End Property

    Public Property Y2s As Single
        Get
            Return m_sngY(4)
        End Get
        Set(value As Single)
            m_sngY(4) = value
        End Set
    End Property

    Public Property Y3s As Single
        Get
            Return m_sngY(5)
        End Get
        Set(value As Single)
            m_sngY(5) = value
        End Set
    End Property

    Public Property Y100n As Single
        Get
            Return m_sngY(6)
        End Get
        Set(value As Single)
            m_sngY(6) = value
        End Set
    End Property

    Public Property Y100p As Single
        Get
            Return m_sngY(7)
        End Get
        Set(value As Single)
            m_sngY(7) = value
        End Set
    End Property

    Public Sub draw(ByVal GFX As Graphics)
        With objOptions.Style
            DrawBoxKC(GFX, Bounds, .Color_Textbox_Upper, .Color_Textbox_Lower, .Color_Textbox_Border)
            ' 100 chart units span from the zero line to 10 px inside the top or bottom edge.
            Dim sngZero As Single = Top + Height / 2.0F
            Dim sngScale As Single = (Height / 2.0F - 10) / 100
            Using myPen As New Pen(.Color_Textbox_Border, 1)
                GFX.DrawLine(myPen, Left, sngZero, Left + Width, sngZero)
                myPen.DashStyle = Drawing2D.DashStyle.Dash
                GFX.DrawLine(myPen, Left, sngZero - Y100n * sngScale, Left + Width, sngZero - Y100n * sngScale)
                GFX.DrawLine(myPen, Left, sngZero - Y100p * sngScale, Left + Width, sngZero - Y100p * sngScale)
            End Using
            Dim sngBar As Single = Width / 5.0F
            DrawZone(GFX, Left + sngBar, sngBar, sngZero, sngScale, Y1h, Y2h, Y3h, .Color_Component_1)
            DrawZone(GFX, Left + sngBar * 3, sngBar, sngZero, sngScale, Y1s, Y2s, Y3s, .Color_Component_2)
            Using F1 As Font = FontKC(.FontColumnLabel, FontSize, .FontColumnLabel.Style)
                Using sf As New StringFormat With {.Alignment = StringAlignment.Center}
                    Using myBrush As New SolidBrush(.Color_Font_Column_Label)
                        GFX.DrawString(Title, F1, myBrush, New RectangleF(Left, Top + 2, Width, F1.Height + 2), sf)
                    End Using
                End Using
            End Using
            Using F1 As Font = FontKC(.FontLabel, 0, .FontLabel.Style)
                Using sf As New StringFormat With {.Alignment = StringAlignment.Center}
                    Using myBrush As New SolidBrush(.Color_Font_TypicalLabel)
                        GFX.DrawString(SubText, F1, myBrush, New RectangleF(Left, Top + Height + 2, Width, F1.Height + 2), sf)
                    End Using
                End Using
            End Using
        End With
    End Sub

    ''' <summary>Draws one zone: from Y1 to Y2 solid, from Y2 to Y3 lighter.</summary>
    Private Sub DrawZone(ByVal GFX As Graphics, ByVal sngX As Single, ByVal sngW As Single, ByVal sngZero As Single, ByVal sngScale As Single, ByVal sngY1 As Single, ByVal sngY2 As Single, ByVal sngY3 As Single, ByVal myColor As Color)
        Using myBrush As New SolidBrush(Color.FromArgb(200, myColor))
            GFX.FillRectangle(myBrush, sngX, sngZero - Math.Max(sngY1, sngY2) * sngScale, sngW, Math.Abs(sngY1 - sngY2) * sngScale)
        End Using
        Using myBrush As New SolidBrush(Color.FromArgb(90, myColor))
            GFX.FillRectangle(myBrush, sngX, sngZero - Math.Max(sngY2, sngY3) * sngScale, sngW, Math.Abs(sngY2 - sngY3) * sngScale)
        End Using
    End Sub

End Class

''' <summary>
''' Shows picture ImageIndex of Form1's planet image list, with arrows at both sides: a click in
''' the left sngNUDfactor part steps back, in the right part forward, up to intHighLimit.
''' </summary>
Public Class PictureIndexerKC
    Inherits BasicInherit

    Private m_intImageIndex As Short
    Private m_intHighLimit As Short
    Private m_sngNUDfactor As Single = 0.25

    Public Property ImageIndex As Short
        Get
            Return m_intImageIndex
        End Get
        Set(value As Short)
            m_intImageIndex = value
        End Set
    End Property

    Public Property intHighLimit As Short
        Get
            Return m_intHighLimit
        End Get
        Set(value As Short)
            m_intHighLimit = value
        End Set
    End Property

    Public Property sngNUDfactor As Single
        Get
            Return m_sngNUDfactor
        End Get
        Set(value As Single)
            m_sngNUDfactor = value
        End Set
    End Property

    Public Sub draw(ByVal GFX As Graphics)
        With objOptions.Style
            DrawBoxKC(GFX, Bounds, .Color_Textbox_Upper, .Color_Textbox_Lower, .Color_Textbox_Border)
            Dim myImages As ImageList = My.Forms.Form1.ImageListPlanets
            If myImages IsNot Nothing AndAlso ImageIndex >= 0 AndAlso ImageIndex < myImages.Images.Count Then
                Dim myImage As Image = myImages.Images(ImageIndex)
                ' The picture keeps its proportions inside the box, less a 4 px margin.
                Dim sngF As Single = Math.Min((Width - 8) / CSng(myImage.Width), (Height - 8) / CSng(myImage.Height))
                Dim intW As Integer = CInt(myImage.Width * sngF)
                Dim intH As Integer = CInt(myImage.Height * sngF)
                GFX.DrawImage(myImage, Left + (Width - intW) \ 2, Top + (Height - intH) \ 2, intW, intH)
            End If
            Dim sngA As Single = 12
            Dim blnOver As Boolean = IsMouseOver()
            Dim myLeft As Color = If(blnOver And MSX < Left + Width * sngNUDfactor, .Color_Mouse_Over, .Color_Textbox_Border)
            Dim myRight As Color = If(blnOver And MSX > Left + Width * (1 - sngNUDfactor), .Color_Mouse_Over, .Color_Textbox_Border)
            If ImageIndex > 0 Then DrawArrowKC(GFX, New RectangleF(Left + 4, Top + (Height - sngA) / 2, sngA / 2, sngA), ArrowDirection.Left, myLeft)
            If ImageIndex < intHighLimit Then DrawArrowKC(GFX, New RectangleF(Left + Width - 4 - sngA / 2, Top + (Height - sngA) / 2, sngA / 2, sngA), ArrowDirection.Right, myRight)
        End With
    End Sub

End Class

''' <summary>
''' Marks where Form1's grdData property grid is laid when the annotation tab is open; it draws
''' only its frame, the grid covers it.
''' </summary>
Public Class PropertyGridKC
    Inherits BasicInherit

    Public Sub draw(ByVal GFX As Graphics)
        Using myPen As New Pen(objOptions.Style.Color_Textbox_Border, 1)
            GFX.DrawRectangle(myPen, Bounds)
        End Using
    End Sub

End Class

''' <summary>
''' The frame of a borderless window: a title band of the frame colours along the top and a frame
''' line round the edge, over the window's whole Width and Height from its corner (Left and Top
''' are not used). It is drawn over the screen's other controls, so it leaves the inside clear.
''' </summary>
Public Class FormFrameKC
    Inherits BasicInherit

    Private m_intTitleHeight As Integer = 24

    Public Property TitleHeight As Integer
        Get
            Return m_intTitleHeight
        End Get
        Set(value As Integer)
            m_intTitleHeight = value
        End Set
    End Property

    Public Sub draw(ByVal GFX As Graphics)
        With objOptions.Style
            Dim R As New Rectangle(0, 0, Width - 1, Height - 1)
            If R.Width <= 0 Or R.Height <= 0 Then Exit Sub
            Dim RT As New Rectangle(0, 0, R.Width, Math.Min(TitleHeight, R.Height))
            Using myBrush As New Drawing2D.LinearGradientBrush(New Point(0, RT.Top - 1), New Point(0, RT.Bottom + 1), .Color_GearTrax_Frame_Upper, .Color_GearTrax_Frame_Lower)
                GFX.FillRectangle(myBrush, RT)
            End Using
            Using myPen As New Pen(.Color_GearTrax_Frame, 3)
                GFX.DrawRectangle(myPen, R)
            End Using
        End With
    End Sub

End Class

''' <summary>Common look of the small window buttons: a square that lights on hover, with its hint under it.</summary>
Public MustInherit Class WindowButtonKC
    Inherits BasicInherit

    Public Sub draw(ByVal GFX As Graphics)
        Dim blnOver As Boolean = IsMouseOver()
        With objOptions.Style
            If blnOver Then
                DrawBoxKC(GFX, Bounds, .Color_Textbox_Upper, .Color_Mouse_Over, .Color_Mouse_Over)
            End If
            Using myPen As New Pen(If(blnOver, Color.Black, .Color_Font_Column_Label), If(blnOver, 2, 1.5F))
                DrawGlyph(GFX, myPen, New RectangleF(Left + Width * 0.2F, Top + Height * 0.2F, Width * 0.6F, Height * 0.6F))
            End Using
            If blnOver Then DrawHintKC(GFX, MouseOverText, Left + Width / 2, Top + Height + 4)
        End With
    End Sub

    ''' <summary>Draws the button's sign inside R.</summary>
    Protected MustOverride Sub DrawGlyph(ByVal GFX As Graphics, ByVal myPen As Pen, ByVal R As RectangleF)

End Class

''' <summary>Closes the program.</summary>
Public Class ExitButton
    Inherits WindowButtonKC

    Protected Overrides Sub DrawGlyph(ByVal GFX As Graphics, ByVal myPen As Pen, ByVal R As RectangleF)
        GFX.DrawLine(myPen, R.Left, R.Top, R.Right, R.Bottom)
        GFX.DrawLine(myPen, R.Left, R.Bottom, R.Right, R.Top)
    End Sub

End Class

''' <summary>Toggles the window between maximised and normal.</summary>
Public Class MaxButton
    Inherits WindowButtonKC

    Protected Overrides Sub DrawGlyph(ByVal GFX As Graphics, ByVal myPen As Pen, ByVal R As RectangleF)
        GFX.DrawRectangle(myPen, R.Left, R.Top, R.Width, R.Height)
        GFX.DrawLine(myPen, R.Left, R.Top + 2, R.Right, R.Top + 2)
    End Sub

End Class

''' <summary>Minimises the window.</summary>
Public Class MinButton
    Inherits WindowButtonKC

    Protected Overrides Sub DrawGlyph(ByVal GFX As Graphics, ByVal myPen As Pen, ByVal R As RectangleF)
        GFX.DrawLine(myPen, R.Left, R.Bottom, R.Right, R.Bottom)
    End Sub

End Class

''' <summary>Opens or closes the general options screen; Square sets Width and Height at once.</summary>
Public Class OptionsButton
    Inherits WindowButtonKC

    Public WriteOnly Property Square As Integer
        Set(value As Integer)
            Width = value
            Height = value
        End Set
    End Property

    ''' <summary>A gear wheel: eight teeth round a ring.</summary>
    Protected Overrides Sub DrawGlyph(ByVal GFX As Graphics, ByVal myPen As Pen, ByVal R As RectangleF)
        Dim sngX As Single = R.Left + R.Width / 2
        Dim sngY As Single = R.Top + R.Height / 2
        Dim sngR As Single = R.Width * 0.3F
        DrawCircleKC(GFX, sngX, sngY, sngR, myPen)
        For i As Integer = 0 To 7
            Dim dblA As Double = i * Math.PI / 4
            GFX.DrawLine(myPen, CSng(sngX + sngR * Math.Cos(dblA)), CSng(sngY + sngR * Math.Sin(dblA)), CSng(sngX + R.Width / 2 * Math.Cos(dblA)), CSng(sngY + R.Width / 2 * Math.Sin(dblA)))
        Next
    End Sub

End Class

''' <summary>
''' The twin of UndoButton: a curved arrow turning the other way. On hover it names the change a
''' redo would put back on the active tab.
''' </summary>
Public Class RedoButton
    Inherits BasicInherit

    Public Sub draw(ByVal GFX As Graphics)
        Dim MY1 As Integer = Height \ 2
        Dim V1 As Integer = Top + MY1 + 2
        Dim blnOver As Boolean = MSX > Left - 1 AndAlso MSX < Left + Height AndAlso MSY > Top - 1 AndAlso MSY < Top + Height
        Using myPen As New Pen(Brushes.Black, If(blnOver, 2, 1))
            GFX.DrawArc(myPen, Left - 1, Top + 2, Height, Height, 90, 270)
            Dim XR As Integer = Left - 1 + Height
            GFX.DrawLine(myPen, XR, V1, XR, V1 + 4)
            GFX.DrawLine(myPen, XR, V1 + 4, XR - 3, V1 - 1)
            GFX.DrawLine(myPen, XR, V1 + 4, XR + 3, V1 - 1)
        End Using
        If blnOver Then
            Dim colRedo As Collection = Nothing
            Select Case tabGearTraxSelectedIndex
                Case 0 : colRedo = colRedoSpur
                Case 1 : colRedo = colRedoBevel
                Case 2 : colRedo = colRedoSprockets
                Case 3 : colRedo = colRedoGearBelt
                Case 4 : colRedo = colRedoBeltPulleys
                Case 5 : colRedo = colRedoWGS
                Case 6 : colRedo = colRedoSplines
                Case 7 : colRedo = colRedoCycloidal
                Case 8 : colRedo = colRedoElliptical
                Case 9 : colRedo = colRedoOptions
            End Select
            Dim STR16 As String = MouseOverText
            If colRedo IsNot Nothing Then
                If colRedo.Count > 0 Then
                    STR16 = "Redo " + CType(colRedo.Item(colRedo.Count), UndoRedoItem).strPropertyName
                Else
                    STR16 = "Redo is empty"
                End If
            End If
            DrawHintKC(GFX, STR16, Left, Top + 24)
        End If
    End Sub

End Class

''' <summary>
''' The thin handle at the edge of an open expansion panel; a click closes the panel. Its arrow
''' points right, the way the panel folds.
''' </summary>
Public Class SideRetactor
    Inherits BasicInherit

    Private m_strProperty As String = ""

    Public Property PropertyName As String
        Get
            Return m_strProperty
        End Get
        Set(value As String)
            m_strProperty = value
        End Set
    End Property

    Public Sub draw(ByVal GFX As Graphics)
        With objOptions.Style
            If IsMouseOver() Then
                DrawBoxKC(GFX, Bounds, .Color_Mouse_Over, .Color_Mouse_Over, .Color_Textbox_Border)
            Else
                DrawBoxKC(GFX, Bounds, .Color_GearTrax_Frame_Upper, .Color_GearTrax_Frame_Lower, .Color_Textbox_Border)
            End If
            DrawArrowKC(GFX, New RectangleF(Left + 1, Top + Height / 2.0F - Width / 2.0F, Width - 2, Width), ArrowDirection.Right, .Color_Font_Column_Label)
        End With
    End Sub

End Class

''' <summary>
''' Ties the graphics window to the bottom of this form, or frees it. The icon is two linked
''' boxes, Offset pixels apart, drawn solid while tethered.
''' </summary>
Public Class TetherButtonKC
    Inherits BasicInherit

    Private m_intOffset As Integer = 2

    Public Property Offset As Integer
        Get
            Return m_intOffset
        End Get
        Set(value As Integer)
            m_intOffset = value
        End Set
    End Property

    Public Sub draw(ByVal GFX As Graphics)
        Dim blnOver As Boolean = IsMouseOver()
        Dim intW As Integer = (Width - Offset) \ 2
        Using myPen As New Pen(Brushes.Black, If(blnOver, 2, 1))
            GFX.DrawRectangle(myPen, Left, Top, intW, Height)
            GFX.DrawRectangle(myPen, Left + intW + Offset, Top, intW, Height)
            If chkTetherGraphicsForm.Checked Then
                GFX.DrawLine(myPen, Left + intW, Top + Height \ 2, Left + intW + Offset, Top + Height \ 2)
                GFX.FillRectangle(Brushes.Black, Left + intW + Offset, Top, intW, Height)
            End If
        End Using
        If blnOver Then DrawHintKC(GFX, MouseOverText, Left + Width / 2, Top - 16)
    End Sub

End Class
