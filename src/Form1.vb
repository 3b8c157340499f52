' A Windows Forms form whose half of the class declares its controls, tear-down and private state.
' The constructor runs InitializeComponent, and the Dispose override releases the component
' container. The controls are a picture box, a text box, a list box, a property grid, image lists,
' a save dialog and a menu strip with File, View, Tools and Help entries, including ten
' recent-file slots. The private fields keep mouse-button and position state, resize edges, a
' shared Collection and a set of Boolean flags that all start False.
Imports System.ComponentModel
Imports Microsoft.Win32
Imports System.Windows.Forms
Imports System.IO.IsolatedStorage
Imports HaspNet
Imports System.Drawing
Imports System.Windows.Forms.ControlPaint
Imports System.Exception

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' InitializeComponent is the only step here, so code that touches the declared controls
    ''' belongs after this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes the base Dispose run even if disposing the component container throws.
        Try
            ' The container is released only on an explicit Dispose (disposing True). The Nothing
            ' check covers a form whose container was never created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Base disposal runs last, after the container, whether or not that step succeeded.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these fields are WithEvents, any handler with a Handles clause on one of them is
    ''' attached when a control is assigned to the field. Assigning a different control moves the
    ''' handler to the new one.
    ''' </summary>
    Friend WithEvents PIX As System.Windows.Forms.PictureBox
    Friend WithEvents Text1 As System.Windows.Forms.TextBox
    Friend WithEvents List1 As System.Windows.Forms.ListBox
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents grdData As System.Windows.Forms.PropertyGrid
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileSaveAssembly As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileOpenAssembly As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuFileCaptureToPaint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileCaptureToClipboard As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuFileConvertLegacyGearTrax As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator15 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuOpenBySWPart As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOpenLegacyBySWPart As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuRecentFileList As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' The recent-file list is fixed at ten items numbered 0 to 9. Showing more entries means
    ''' adding fields, not just looping further.
    ''' </summary>
    Friend WithEvents mnuNewRecentFilesItem0 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuNewRecentFilesItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuNewRecentFilesItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuNewRecentFilesItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuNewRecentFilesItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuNewRecentFilesItem5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuNewRecentFilesItem6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuNewRecentFilesItem7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuNewRecentFilesItem8 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuNewRecentFilesItem9 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator16 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewRedrawFitAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuGearTraxPRO As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPROAdditionalCADTools As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPROEditModel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuPROShowAlertReadout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuPROToolsCreateDXFFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTools As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToolsReverseAnimationDirection As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuToolsCreateDataSheet As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCreateExcelFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCreateTextFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCreateCSVFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToolsCADToolsDrawSpline As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuToolsOpenInstallFolder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpGearTraxManual As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents RegistrationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AboutGearTraxToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents ImageList2 As System.Windows.Forms.ImageList
    Friend WithEvents mnuToolsGeneralOptions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpLicense As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpMediaPage As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImageListPlanets As System.Windows.Forms.ImageList
    Friend WithEvents CreateAnInvoluteXYFileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToolsCreateXYExcel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToolsCreateXYText As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToolsCreateXYCSV As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CreateAXYZSurfaceFileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToolsCreateXYZSurfaceFileText As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpCheckForUpdate As ToolStripMenuItem
    Friend WithEvents mnuFileSaveAsAssembly As ToolStripMenuItem

    ''' <summary>
    ''' The edges are Short, so any pixel value stored must fit in -32768 to 32767. Assigning a
    ''' larger Integer raises OverflowException when overflow checking is on, which is the Visual
    ''' Basic default.
    ''' </summary>
    Private RightEdge As Short
    Private BottomEdge As Short
    Private TopEdge As Short
    Private ResizeBy As ResizeGTX

    ''' <summary>
    ''' The press position is kept as Single together with one flag per mouse button, so left,
    ''' middle and right presses are tracked separately.
    ''' </summary>
    Private sngMouseDownX As Single
    Private sngMouseDownY As Single
    Private blnMMouseDown As Boolean
    Private blnRMouseDown As Boolean
    Private blnLMouseDown As Boolean
    Private m_Image As Bitmap
    ''' <summary>
    ''' This starts as an empty string rather than Nothing, so string comparisons against it work
    ''' before any value is assigned.
    ''' </summary>
    Private myTextAtStart As String = ""
    ''' <summary>
    ''' This is a Microsoft.VisualBasic.Collection, which is indexed from 1 and may hold items with
    ''' or without string keys. It is Public and created with the form.
    ''' </summary>
    Public colActive As New Collection
    ''' <summary>
    ''' IsExpanded starts False, and FormStartY and StartY start at 0 until something assigns them.
    ''' </summary>
    Public IsExpanded As Boolean = False
    Private FormStartY As Integer = 0
    Private StartY As Integer = 0

    ''' <summary>
    ''' Both Point fields are structures, so they hold (0, 0) until set and are never Nothing.
    ''' </summary>
    Private myMouseTBLoation As Point
    Private myLocationAtMinimize As Point
    ''' <summary>
    ''' All seven spur flags default to False because none has an initializer.
    ''' </summary>
    Private blnSpurActiveCAD As Boolean
    Private blnSpurActivePlanet As Boolean
    Private blnSpurActiveHub As Boolean
    Private blnSpurActiveBalance As Boolean
    Private blnSpurActiveInspect As Boolean
    Private blnSpurActiveSizing As Boolean
    Private blnSpurActiveOptions As Boolean

    ''' <summary>
    ''' updaterModulePath has no initializer, so unlike myTextAtStart it is Nothing until assigned.
    ''' </summary>
    Private updaterModulePath As String

    ''' <summary>
    ''' Without an As clause the constant takes the String type of its literal. Friend makes it
    ''' readable anywhere in the same assembly.
    ''' </summary>
    Friend Const strPDisabledFeature = "CAD functions are disabled for this type of registration."

End Class
