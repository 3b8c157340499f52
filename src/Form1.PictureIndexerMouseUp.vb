Imports Microsoft.VisualBasic.ApplicationServices
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub PictureIndexerKC_MouseUp(myPI As PictureIndexerKC, e As MouseEventArgs) 'OLD CODE
        PIX.Focus()
        Default1.RecalculateALL() 'GETS AROUND 2019.15.1 error (Locobase.Kilometrage is bad due to frmGears_MouseUp occurring before PI_Segments data is correct) (2019.18.4)
#Disable Warning IDE0054 ' Use compound assignment
        'Workaround so that holding cursor in Black MT area or Gray Direction area will not Increment/Decrement by 1 in _MouseUp event repeately
        With myPI
            If e.X < .Left + .Width * .sngNUDfactor Then
                If .ImageIndex > 0 Then
                    ' Stepping down skips the reserved values: 30 drops to 12 and 5 drops to 2, so
                    ' 13 to 29 and 3 to 4 are never reached here.
                    If .ImageIndex = 30 Then
                        .ImageIndex = 12 '2016.10.16
                    ElseIf .ImageIndex = 5 Then
                        .ImageIndex = 2
                    Else
                        .ImageIndex -= 1
                    End If
                End If
            ElseIf e.X > .Left + .Width * (1.0F - .sngNUDfactor) Then
                ' Steps up only while below intHighLimit, just as stepping down stops at 0.
                If .ImageIndex < .intHighLimit Then
                    ' Stepping up mirrors the down skips: 2 jumps to 5 and 12 jumps to 30.
                    If .ImageIndex = 2 Then
                        .ImageIndex = 5
                    ElseIf .ImageIndex = 12 Then
                        .ImageIndex = 30 '2016.10.16
                    Else
                        .ImageIndex += 1
                    End If
                End If
            End If
        End With
        objPlanetarySetup.intFigure = myPI.ImageIndex
        ' The Auto Adjust gear is solved by the new figure's rule, as a tooth count change does.
        objPlanetarySetup.Sun_ValueChanged()

#Enable Warning IDE0054 ' Use compound assignment

        DefaultGTX.UpdateTABs()
        ResetValuesAll()

    End Sub

End Class
