''' <summary>
''' Colours and fonts of the screens, saved with the options and on their own as a colour style
''' file (.gtxcsf). Each gradient colour has an upper and lower shade made by GetGradientColor from
''' the base colour and dblGradientFactor (-1 to 1). The intensities are alpha values (0 to 255).
''' </summary>
<Serializable()> Public Class Style

    Public Property Color_GearTrax_Frame As Color = Color.SteelBlue
    Public Property Color_GearTrax_Frame_Upper As Color = Color.LightSteelBlue
    Public Property Color_GearTrax_Frame_Lower As Color = Color.SteelBlue
    Public Property Color_Main_Screen As Color = Color.Gainsboro
    Public Property Color_Main_Screen_Upper As Color = Color.WhiteSmoke
    Public Property Color_Main_Screen_Lower As Color = Color.Gainsboro
    Public Property Color_Graphics_Screen As Color = Color.White
    Public Property Color_Graphics_Screen_Upper As Color = Color.White
    Public Property Color_Graphics_Screen_Lower As Color = Color.LightGray
    Public Property Color_Textbox As Color = Color.White
    Public Property Color_Textbox_Upper As Color = Color.White
    Public Property Color_Textbox_Lower As Color = Color.WhiteSmoke
    Public Property Color_Textbox_Readonly As Color = Color.LightGray
    Public Property Color_Textbox_Readonly_Upper As Color = Color.WhiteSmoke
    Public Property Color_Textbox_Readonly_Lower As Color = Color.LightGray
    Public Property Color_Textbox_Border As Color = Color.DimGray
    Public Property Color_Mouse_Over As Color = Color.DodgerBlue
    Public Property Color_Base_Line As Color = Color.Green
    Public Property Color_Base_Line_Intensity As Integer = 160
    Public Property Color_Pitch_Line As Color = Color.Red
    Public Property Color_Pitch_Line_Intensity As Integer = 160
    Public Property Color_Component_1 As Color = Color.DarkBlue
    Public Property Color_Component_2 As Color = Color.DarkRed
    Public Property Color_Font_TypicalLabel As Color = Color.Black
    Public Property Color_Font_Column_Label As Color = Color.Black
    Public Property Color_Font_Textbox As Color = Color.Black
    Public Property FontLabel As Font = New Font("Microsoft Sans Serif", 8.25F, FontStyle.Regular)
    Public Property FontColumnLabel As Font = New Font("Microsoft Sans Serif", 8.25F, FontStyle.Bold)
    Public Property FontTextbox As Font = New Font("Microsoft Sans Serif", 8.25F, FontStyle.Regular)
    Public Property dblGradientFactor As Double = 0.5

    ' Mono's SOAP round trip of a Font keeps its name and size but not its style and unit, so
    ' these are saved beside the fonts (style and unit of each) and put back after loading. Files
    ' saved before have none and load as they did.
    <System.Runtime.Serialization.OptionalField> Private m_intFontStyleUnit() As Integer

    <System.Runtime.Serialization.OnSerializing>
    Private Sub KeepFontStyles(ByVal context As System.Runtime.Serialization.StreamingContext)
        m_intFontStyleUnit = {FontLabel.Style, FontLabel.Unit, FontColumnLabel.Style, FontColumnLabel.Unit, FontTextbox.Style, FontTextbox.Unit}
    End Sub

    <System.Runtime.Serialization.OnDeserialized>
    Private Sub PutFontStyles(ByVal context As System.Runtime.Serialization.StreamingContext)
        If m_intFontStyleUnit Is Nothing Then Exit Sub
        FontLabel = New Font(FontLabel.FontFamily, FontLabel.Size, CType(m_intFontStyleUnit(0), FontStyle), CType(m_intFontStyleUnit(1), GraphicsUnit))
        FontColumnLabel = New Font(FontColumnLabel.FontFamily, FontColumnLabel.Size, CType(m_intFontStyleUnit(2), FontStyle), CType(m_intFontStyleUnit(3), GraphicsUnit))
        FontTextbox = New Font(FontTextbox.FontFamily, FontTextbox.Size, CType(m_intFontStyleUnit(4), FontStyle), CType(m_intFontStyleUnit(5), GraphicsUnit))
    End Sub

End Class
