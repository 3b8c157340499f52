' Routes the data-export menu items to CreateDataFile, and opens a help PDF stored under the
' application's install folder. It also swallows mouse-wheel input by marking each wheel event
' handled, and cboMaterials sends its wheel events through that same override.
Option Infer Off
Option Strict On
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Printing
Imports System.Runtime.Serialization.Formatters.Soap
Imports System.IO
Imports System.Windows.Forms

Partial Public Class frmSizing
    Inherits System.Windows.Forms.Form

    Private Sub mnuToolsCreateDataSheet_Click(sender As Object, e As EventArgs) Handles mnuToolsCreateDataSheet.Click

    End Sub

    ''' <summary>
    ''' The Excel, text and CSV items share CreateDataFile and differ only in the DataFileType value
    ''' they pass.
    ''' </summary>
    Private Sub mnuToolsDataExcellFile_Click(sender As Object, e As EventArgs) Handles mnuToolsDataExcellFile.Click
        CreateDataFile(DataFileType.Excel)
    End Sub

    Private Sub mnuToolsDataTextFile_Click(sender As Object, e As EventArgs) Handles mnuToolsDataTextFile.Click
        CreateDataFile(DataFileType.Text)
    End Sub

    Private Sub mnuToolsDataCSV_Click(sender As Object, e As EventArgs) Handles mnuToolsDataCSV.Click
        CreateDataFile(DataFileType.CSV)
    End Sub

    ''' <summary>
    ''' Forwarding to the form's OnMouseWheel override flags these event args as handled, so the
    ''' combo box skips its default wheel scrolling through its items.
    ''' </summary>
    Private Sub cboMaterials_MouseWheel(sender As Object, e As MouseEventArgs) Handles cboMaterials.MouseWheel
        OnMouseWheel(e)
    End Sub

    Private Sub cboMaterials_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboMaterials.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' The cast assumes the event args are really HandledMouseEventArgs; a plain MouseEventArgs
    ''' would throw InvalidCastException. Base OnMouseWheel is not called, so the form's own
    ''' MouseWheel event is not raised.
    ''' </summary>
    Protected Overrides Sub OnMouseWheel(ByVal e As MouseEventArgs)
        CType(e, HandledMouseEventArgs).Handled = True
    End Sub

    Private Sub mnuHelpPDF_Click(sender As Object, e As EventArgs) Handles mnuHelpPDF.Click

        ' The path is built from the startup folder, so the PDF must sit in a Documents subfolder
        ' beside the executable.
        Dim path As String = Application.StartupPath & "\Documents\SpurSizing.pdf"
        If File.Exists(path) Then
            Try
                ' Process.Start opens the file with whatever viewer is associated with it; any
                ' exception, such as a missing file association, is reported as needing Adobe
                ' Acrobat.
                Process.Start(path)
            Catch ex As Exception
                MessageBox.Show("The SpurSizing.pdf requires Adobe Acrobat.", "GearTrax", MessageBoxButtons.OK)
            End Try
        Else
            MessageBox.Show("The " & Application.StartupPath & "\Documents\SpurSizing.pdf could not be located.", "GearTrax", MessageBoxButtons.OK)
        End If
    End Sub

    Private Sub txtTorqueg_TextChanged(sender As Object, e As EventArgs) Handles txtTorqueg.TextChanged
    End Sub

    Private Sub txtToothThicknessAreap_TextChanged(sender As Object, e As EventArgs) Handles txtToothThicknessAreap.TextChanged
    End Sub

    Private Sub txthFp_TextChanged(sender As Object, e As EventArgs) Handles txthFp.TextChanged
    End Sub

    Private Sub txtCp_TextChanged(sender As Object, e As EventArgs) Handles txtCp.TextChanged
    End Sub

    Private Sub txtWt_TextChanged(sender As Object, e As EventArgs) Handles txtWt.TextChanged
    End Sub

    Private Sub txtK_TextChanged(sender As Object, e As EventArgs) Handles txtK.TextChanged
    End Sub

    Private Sub txtF_TextChanged(sender As Object, e As EventArgs) Handles txtF.TextChanged
    End Sub

    Private Sub txtKac_TextChanged(sender As Object, e As EventArgs) Handles txtKac.TextChanged
    End Sub

    Private Sub txtPSIAllowable_sac_TextChanged(sender As Object, e As EventArgs) Handles txtPSIAllowable_sac.TextChanged
    End Sub

    Private Sub txtPSIActual_TextChanged(sender As Object, e As EventArgs) Handles txtPSIActual.TextChanged
    End Sub

    Private Sub txtRPMg_TextChanged(sender As Object, e As EventArgs) Handles txtRPMg.TextChanged
    End Sub
End Class
