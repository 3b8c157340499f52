''' <summary>Help > About: the program's name and version, read from the assembly.</summary>
Public Class frmAbout
    Inherits System.Windows.Forms.Form

    Friend lblAbout As New Label
    Friend WithEvents btnOK As New Button

    Public Sub New()
        ' The title and label both come from the metadata of the assembly that holds this form, so
        ' they follow whatever name and version it is built with.
        Dim myName As Reflection.AssemblyName = GetType(frmAbout).Assembly.GetName()
        Text = "About " & myName.Name
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False : MinimizeBox = False
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(300, 110)
        lblAbout.SetBounds(12, 12, 276, 50)
        lblAbout.Text = myName.Name & vbCrLf & "Version " & myName.Version.ToString
        btnOK.SetBounds(204, 74, 84, 26) : btnOK.Text = "OK"
        ' With ShowDialog, clicking the button closes the form with OK and needs no click handler;
        ' AcceptButton makes Enter do the same.
        btnOK.DialogResult = DialogResult.OK
        AcceptButton = btnOK
        Controls.AddRange(New Control() {lblAbout, btnOK})
    End Sub
End Class
