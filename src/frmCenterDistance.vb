''' <summary>
''' Asked when the actual centre distance of a spur pair is typed in: how the change is taken up
''' (AssyPosition.Center_Distance_Actual reads the option that is ticked after ShowDialog).
''' </summary>
Public Class frmCenterDistance
    Inherits System.Windows.Forms.Form

    Friend WithEvents rbKeep As RadioButton
    Friend WithEvents rbBalance As RadioButton
    Friend WithEvents rbAddModPinionOnly As RadioButton
    Friend WithEvents rbAddModGearOnly As RadioButton
    Friend WithEvents rbCDE As RadioButton
    Friend WithEvents btnOK As Button

    Public Sub New()
        Me.Text = "Center Distance"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ClientSize = New Size(380, 200)

        Dim lbl As New Label With {.Text = "The new center distance is taken up by:", .Left = 12, .Top = 10, .Width = 356}
        Me.Controls.Add(lbl)
        ' The five options are added straight to the form, so they form one group in which ticking
        ' one clears the others; the row index places each 24 pixels below the last.
        rbKeep = NewOption("Keep the current values (no change)", 0)
        rbBalance = NewOption("Addendum modification of both, balanced", 1)
        rbAddModPinionOnly = NewOption("Addendum modification of the pinion only", 2)
        rbAddModGearOnly = NewOption("Addendum modification of the gear only", 3)
        rbCDE = NewOption("Center distance extension (backlash)", 4)
        ' Keep starts ticked, so the dialog never opens with no option chosen.
        rbKeep.Checked = True

        ' Setting DialogResult on the button closes the modal dialog with OK when clicked, and
        ' AcceptButton makes Enter do the same.
        btnOK = New Button With {.Text = "OK", .Left = 288, .Top = 164, .Width = 80, .DialogResult = DialogResult.OK}
        Me.Controls.Add(btnOK)
        Me.AcceptButton = btnOK
    End Sub

    ''' <summary>
    ''' Each row sits at Top = 34 + row × 24, so row 2 lands at 82 and row 4 at 130, above the OK
    ''' button at 164.
    ''' </summary>
    Private Function NewOption(ByVal strText As String, ByVal intRow As Integer) As RadioButton
        Dim rb As New RadioButton With {.Text = strText, .Left = 24, .Top = 34 + intRow * 24, .Width = 340}
        Me.Controls.Add(rb)
        Return rb
    End Function

End Class
