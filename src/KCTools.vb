''' <summary>
''' Shared state and drawing helpers of the owner-drawn controls. MSX and MSY hold the mouse
''' position on Form1's PIX (the controls' own coordinates); the controls read them to draw their
''' hover state. Resizing and Dragging are set while Form1 is being resized or moved by the mouse,
''' and the hover states are then left out.
''' </summary>
Partial Public Module KCTools

    Public MSX As Integer = -1
    Public MSY As Integer = -1
    Public Resizing As Boolean
    Public Dragging As Boolean
    Public MouseIsDown As Boolean
    Public MouseOverName As String = ""
    Public EditingATextBox As Boolean
    ''' <summary>Screen position of the mouse and of the form when a drag starts.</summary>
    Public DragX As Integer
    Public DragY As Integer
    Public FormX As Integer
    Public FormY As Integer

    ''' <summary>Draws a circle of radius R centred on X, Y.</summary>
    Public Sub DrawCircleKC(ByVal GFX As Graphics, ByVal X As Single, ByVal Y As Single, ByVal R As Single, ByVal myPen As Pen)
        GFX.DrawEllipse(myPen, X - R, Y - R, R * 2, R * 2)
    End Sub

    ''' <summary>A pixel-sized copy of a style font, at FontSize when it is above 0.</summary>
    Public Function FontKC(ByVal styleFont As Font, ByVal sngSize As Single, ByVal myStyle As FontStyle) As Font
        If sngSize <= 0 Then sngSize = styleFont.Size
        Return New Font(styleFont.FontFamily, sngSize, myStyle, GraphicsUnit.Pixel)
    End Function

    ''' <summary>Fills a box with a vertical gradient from upper to lower and outlines it.</summary>
    Public Sub DrawBoxKC(ByVal GFX As Graphics, ByVal R As Rectangle, ByVal colUpper As Color, ByVal colLower As Color, ByVal colBorder As Color, Optional ByVal sngPen As Single = 1)
        If R.Width <= 0 Or R.Height <= 0 Then Exit Sub
        Using myBrush As New Drawing2D.LinearGradientBrush(New Point(0, R.Top - 1), New Point(0, R.Bottom + 1), colUpper, colLower)
            GFX.FillRectangle(myBrush, R)
        End Using
        Using myPen As New Pen(colBorder, sngPen)
            GFX.DrawRectangle(myPen, R)
        End Using
    End Sub

    ''' <summary>Draws a small filled triangle pointing up, down, left or right inside R.</summary>
    Public Sub DrawArrowKC(ByVal GFX As Graphics, ByVal R As RectangleF, ByVal Direction As ArrowDirection, ByVal myColor As Color)
        Dim pnts(2) As PointF
        Select Case Direction
            Case ArrowDirection.Up
                pnts(0) = New PointF(R.Left, R.Bottom) : pnts(1) = New PointF(R.Right, R.Bottom) : pnts(2) = New PointF(R.Left + R.Width / 2, R.Top)
            Case ArrowDirection.Down
                pnts(0) = New PointF(R.Left, R.Top) : pnts(1) = New PointF(R.Right, R.Top) : pnts(2) = New PointF(R.Left + R.Width / 2, R.Bottom)
            Case ArrowDirection.Left
                pnts(0) = New PointF(R.Right, R.Top) : pnts(1) = New PointF(R.Right, R.Bottom) : pnts(2) = New PointF(R.Left, R.Top + R.Height / 2)
            Case Else
                pnts(0) = New PointF(R.Left, R.Top) : pnts(1) = New PointF(R.Left, R.Bottom) : pnts(2) = New PointF(R.Right, R.Top + R.Height / 2)
        End Select
        Using myBrush As New SolidBrush(myColor)
            GFX.FillPolygon(myBrush, pnts)
        End Using
    End Sub

    ''' <summary>Draws the hover hint text centred under a control.</summary>
    Public Sub DrawHintKC(ByVal GFX As Graphics, ByVal strHint As String, ByVal X As Single, ByVal Y As Single)
        If strHint = "" Then Exit Sub
        Using F1 As Font = FontKC(objOptions.Style.FontLabel, 0, objOptions.Style.FontLabel.Style)
            Dim SZF As SizeF = GFX.MeasureString(strHint, F1)
            Using myBrush As New SolidBrush(objOptions.Style.Color_Font_TypicalLabel)
                GFX.DrawString(strHint, F1, myBrush, X - SZF.Width / 2, Y)
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Sets Form1's menu items from the program mode: the PRO menu and the PRO-only tools are
    ''' enabled only in PRO mode, and the alert readout's tick shows the readout option.
    ''' </summary>
    Public Sub SetMenuEnables()
        With My.Forms.Form1
            .mnuGearTraxPRO.Enabled = PROMode
            .mnuPROEditModel.Enabled = PROMode
            .mnuPROToolsCreateDXFFile.Enabled = PROMode
            .mnuPROAdditionalCADTools.Enabled = PROMode
            .mnuPROShowAlertReadout.Checked = objOptions.Show_Assembly_Readout
        End With
    End Sub

End Module

''' <summary>The side of a pair a control belongs to: pinion column, gear column, both or neither.</summary>
Public Enum PinionGearBoth
    Neither = 0
    Pinion = 1
    Gear = 2
    Both = 3
End Enum

''' <summary>Where a label's Left lies: its left edge, its centre or its right edge.</summary>
Public Enum TextAlignment
    Left = 0
    Center = 1
    Right = 2
End Enum

''' <summary>The kind of control an undo entry was made by.</summary>
Public Enum KC_Types
    LabelKC = 0
    TextBoxKC = 1
    NumericUpDownBoxKC = 2
    ComboBoxKC = 3
    CheckBoxKC = 4
    RadioButtonKC = 5
    SliderKC = 6
    ButtonImgKC = 7
    ButtonTxtKC = 8
    SideButtonKC = 9
    TabsKC = 10
End Enum

''' <summary>A typed list of owner-drawn controls.</summary>
Public Class colKC
    Inherits System.Collections.ObjectModel.Collection(Of BasicInherit)
End Class
