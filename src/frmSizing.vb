' Declares the designer-side half of a Windows Forms dialog: the field for every control it holds,
' the constructor that builds them, and the cleanup run when the form is disposed. The controls
' include text boxes, labels, combo boxes, check boxes, group boxes, a tab control with three tab
' pages, buttons and a menu strip. Each control field is WithEvents, so handlers elsewhere in the
' partial class can attach through Handles clauses. The remaining two fields hold form-level
' state: a private bitmap and a public Boolean flag.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmSizing
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The only step is InitializeComponent. Every WithEvents field below stays Nothing until
    ''' something assigns it, and this constructor assigns none of them directly. Code that reads a
    ''' control should therefore run only after this call has returned.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally guarantees that the base Form's disposal runs even if disposing the
        ' component container throws.
        Try
            ' Managed children are released only when disposing is True, meaning Dispose was
            ' called explicitly. When the call comes from finalization, disposing is False and
            ' other managed objects must not be touched. The null check covers a form whose
            ' container was never created.
            If disposing AndAlso components IsNot Nothing Then
                ' Disposing the container releases every component that was added to it as a
                ' group.
                components.Dispose()
            End If
        Finally
            ' Passing the same disposing value on lets the Form base class release the window
            ' handle and the child controls.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets the event wiring follow the field: assigning a new control to one of these
    ''' fields detaches the Handles-based handlers from the old instance and attaches them to the
    ''' new one.
    ''' </summary>
    Friend WithEvents boxMeasurementBetweenPins As System.Windows.Forms.GroupBox
    Friend WithEvents txtSafePSIg As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtW As System.Windows.Forms.TextBox
    Friend WithEvents txtSafePSIp As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtPLVp As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtNumTeethg As System.Windows.Forms.TextBox
    Friend WithEvents lblPinDiameter As System.Windows.Forms.Label
    Friend WithEvents txtFaceWidthg As System.Windows.Forms.TextBox
    Friend WithEvents txthFg As System.Windows.Forms.TextBox
    Friend WithEvents txtNumTeethp As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtFaceWidthp As System.Windows.Forms.TextBox
    Friend WithEvents txthFp As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnRefresh As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtRPMg As System.Windows.Forms.TextBox
    Friend WithEvents txtYg As System.Windows.Forms.TextBox
    Friend WithEvents txtTorqueg As System.Windows.Forms.TextBox
    Friend WithEvents txtRPMp As System.Windows.Forms.TextBox
    Friend WithEvents lblOverUnderPins As System.Windows.Forms.Label
    Friend WithEvents lblMOWOverUnderPinsMinimum As System.Windows.Forms.Label
    Friend WithEvents txtYp As System.Windows.Forms.TextBox
    Friend WithEvents txtTorquep As System.Windows.Forms.TextBox
    Friend WithEvents txtoFg As System.Windows.Forms.TextBox
    Friend WithEvents txtoFp As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txtsFg As System.Windows.Forms.TextBox
    Friend WithEvents txtsFp As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtDP As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtHPp As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    ''' <summary>
    ''' A ComboBox left in the default DropDown style also accepts typed text, so its Text may not
    ''' match any entry in Items.
    ''' </summary>
    Friend WithEvents cboMaterials As System.Windows.Forms.ComboBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents txtPSIActualg As System.Windows.Forms.TextBox
    Friend WithEvents txtPSIActualp As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents txtPSICapg As System.Windows.Forms.TextBox
    Friend WithEvents txtPSICapp As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents txtToothThicknessAreag As System.Windows.Forms.TextBox
    Friend WithEvents txtToothThicknessAreap As System.Windows.Forms.TextBox
    Friend WithEvents txtJg As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtJp As System.Windows.Forms.TextBox
    ''' <summary>
    ''' The tab control hosts the Beam, Pitting and Bending pages declared further down. Each page's
    ''' controls are visible only while that page is selected, although they can be read at any
    ''' time.
    ''' </summary>
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents Beam As System.Windows.Forms.TabPage
    Friend WithEvents Pitting As System.Windows.Forms.TabPage
    Friend WithEvents Label4 As System.Windows.Forms.Label
    ''' <summary>
    ''' These declarations write Windows.Forms without the System prefix. VB resolves that name
    ''' through the System namespace, so the type is the same one used by the fully qualified lines
    ''' above.
    ''' </summary>
    Friend WithEvents txtToothLoadSafeg As Windows.Forms.TextBox
    Friend WithEvents txtToothLoadSafep As Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As Windows.Forms.GroupBox
    Friend WithEvents Label17 As Windows.Forms.Label
    Friend WithEvents txtI As Windows.Forms.TextBox
    Friend WithEvents Label10 As Windows.Forms.Label
    Friend WithEvents cboLoadingType As Windows.Forms.ComboBox
    Friend WithEvents txtLoadPAg As Windows.Forms.TextBox
    Friend WithEvents txtLoadPAp As Windows.Forms.TextBox
    Friend WithEvents Label21 As Windows.Forms.Label
    Friend WithEvents GroupBox2 As Windows.Forms.GroupBox
    Friend WithEvents btnClipboard As Windows.Forms.Button
    Friend WithEvents btnClose As Windows.Forms.Button
    Friend WithEvents Label22 As Windows.Forms.Label
    Friend WithEvents txtPSIActual As Windows.Forms.TextBox
    Friend WithEvents Label23 As Windows.Forms.Label
    Friend WithEvents txtKac As Windows.Forms.TextBox
    Friend WithEvents Label40 As Windows.Forms.Label
    Friend WithEvents txtCG As Windows.Forms.TextBox
    Friend WithEvents Label39 As Windows.Forms.Label
    Friend WithEvents txtK As Windows.Forms.TextBox
    Friend WithEvents Label38 As Windows.Forms.Label
    Friend WithEvents txtKR As Windows.Forms.TextBox
    Friend WithEvents Label37 As Windows.Forms.Label
    Friend WithEvents txtKT As Windows.Forms.TextBox
    Friend WithEvents Label36 As Windows.Forms.Label
    Friend WithEvents txtSH As Windows.Forms.TextBox
    Friend WithEvents Label35 As Windows.Forms.Label
    Friend WithEvents txtCH As Windows.Forms.TextBox
    Friend WithEvents Label34 As Windows.Forms.Label
    Friend WithEvents txtZN As Windows.Forms.TextBox
    Friend WithEvents Label33 As Windows.Forms.Label
    Friend WithEvents txtPSIAllowable_sac As Windows.Forms.TextBox
    Friend WithEvents Label31 As Windows.Forms.Label
    Friend WithEvents txtF As Windows.Forms.TextBox
    Friend WithEvents Label30 As Windows.Forms.Label
    Friend WithEvents txtCf As Windows.Forms.TextBox
    Friend WithEvents Label29 As Windows.Forms.Label
    Friend WithEvents txtKm As Windows.Forms.TextBox
    Friend WithEvents Label28 As Windows.Forms.Label
    Friend WithEvents txtKs As Windows.Forms.TextBox
    Friend WithEvents Label27 As Windows.Forms.Label
    Friend WithEvents txtKv As Windows.Forms.TextBox
    Friend WithEvents Label26 As Windows.Forms.Label
    Friend WithEvents txtKo As Windows.Forms.TextBox
    Friend WithEvents Label25 As Windows.Forms.Label
    Friend WithEvents txtWt As Windows.Forms.TextBox
    Friend WithEvents Label24 As Windows.Forms.Label
    Friend WithEvents txtCp As Windows.Forms.TextBox
    Friend WithEvents Label42 As Windows.Forms.Label
    Friend WithEvents txtEg As Windows.Forms.TextBox
    Friend WithEvents txtEp As Windows.Forms.TextBox
    Friend WithEvents Label6 As Windows.Forms.Label
    Friend WithEvents Label32 As Windows.Forms.Label
    Friend WithEvents Label41 As Windows.Forms.Label
    Friend WithEvents txtug As Windows.Forms.TextBox
    Friend WithEvents txtup As Windows.Forms.TextBox
    ''' <summary>
    ''' A CheckBox exposes both Checked and CheckedChanged. A handler on CheckedChanged also fires
    ''' when code sets Checked, not only on a user click.
    ''' </summary>
    Friend WithEvents ckbShowParabolic As Windows.Forms.CheckBox
    Friend WithEvents chbMinimumToothThickness As Windows.Forms.CheckBox
    Friend WithEvents Label43 As Windows.Forms.Label
    Friend WithEvents txtStressCorrectionFactorp As Windows.Forms.TextBox
    Friend WithEvents txtStressCorrectionFactorg As Windows.Forms.TextBox
    Friend WithEvents chkUseAlternativeSizingMethod As Windows.Forms.CheckBox
    Friend WithEvents chkUseHobTip As Windows.Forms.CheckBox
    Friend WithEvents Bending As Windows.Forms.TabPage
    Friend WithEvents Label47 As Windows.Forms.Label
    Friend WithEvents txtKpsip As Windows.Forms.TextBox
    Friend WithEvents txtKpsig As Windows.Forms.TextBox
    Friend WithEvents Label46 As Windows.Forms.Label
    Friend WithEvents txtChp As Windows.Forms.TextBox
    Friend WithEvents txtChg As Windows.Forms.TextBox
    Friend WithEvents Label44 As Windows.Forms.Label
    Friend WithEvents Label45 As Windows.Forms.Label
    Friend WithEvents Label48 As Windows.Forms.Label
    Friend WithEvents txtmNp As Windows.Forms.TextBox
    Friend WithEvents txtmNg As Windows.Forms.TextBox
    Friend WithEvents Label49 As Windows.Forms.Label
    Friend WithEvents txtmFp As Windows.Forms.TextBox
    Friend WithEvents txtmFg As Windows.Forms.TextBox
    ''' <summary>
    ''' MenuStrip and ToolStripMenuItem appear with no namespace, which needs System.Windows.Forms
    ''' in scope through an Imports statement or a project-level import. The Tools items and the
    ''' Help item hang off this strip.
    ''' </summary>
    Friend WithEvents MenuStrip1 As MenuStrip
    Friend WithEvents ToolsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents mnuToolsCreateDataSheet As ToolStripMenuItem
    Friend WithEvents mnuToolsDataExcellFile As ToolStripMenuItem
    Friend WithEvents mnuToolsDataTextFile As ToolStripMenuItem
    Friend WithEvents mnuToolsDataCSV As ToolStripMenuItem
    Friend WithEvents txtHelixAngle As TextBox
    Friend WithEvents Label50 As Label
    ''' <summary>
    ''' A single ToolTip component can supply hover text for many controls, each set through
    ''' SetToolTip.
    ''' </summary>
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents txtCVp As TextBox
    Friend WithEvents Label51 As Label
    Friend WithEvents txtCVg As TextBox
    Friend WithEvents HelpToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents mnuHelpPDF As ToolStripMenuItem

    ''' <summary>
    ''' Dim at class level declares a Private field, so only code inside this partial class can read
    ''' or replace the bitmap. It starts as Nothing. It is not among the components released by
    ''' Dispose above.
    ''' </summary>
    Dim m_Image As Bitmap
    ''' <summary>
    ''' A Public field with no initializer, so it starts as False. Any code holding a reference to
    ''' the form can read or set it directly.
    ''' </summary>
    Public blnIsLoading As Boolean
End Class
