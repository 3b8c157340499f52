' Builds a bending-strength and pitting-resistance report for a pinion and gear pair, then exports
' it as an Excel sheet, a boxed plain-text table or a CSV file. CreateDataFile first fills one
' flat object array, four slots per row (term, symbol, pinion value, gear value), from the sizing
' objects, the DefaultGTX gear objects, form fields and the loading-type combo. Each export branch
' then reads that array back in steps of four. The thread culture is set to en-US for the whole
' run and put back on each exit path. This keeps every number formatted with a period decimal
' point.
Imports System.Runtime.InteropServices
Imports System.Math

Partial Public Class frmSizing
    Inherits System.Windows.Forms.Form

#Region " CONTACT STRESS (Page 45) "
    ''' <summary>
    ''' Only the Excel, Text and CSV values of FileType produce output. Any other value just
    ''' restores the culture at the end. Excel output is driven through late-bound COM, so the calls
    ''' are resolved only at run time. Text and CSV output is written next to the assembly and then
    ''' opened in Notepad.
    ''' </summary>
    Public Sub CreateDataFile(FileType As DataFileType)
        ' Reused as the row index by each export loop. The text branch also uses it as the
        ' dash-line counter.
        Dim i As Integer = 1
        Dim ExcelCell1 As String
        Dim ExcelCell2 As String
        Dim strFileName As String
        Dim objExcelDoc As Object
        ' Four slots, indices 0 to 3, hold exactly the first row. Each later row is added by
        ' growing the array by four.
        Dim arData(3) As Object

        ' Saved so that every return path can hand the thread its original culture back.
        Dim oldCI As System.Globalization.CultureInfo = System.Globalization.CultureInfo.CurrentCulture
        ' Numbers are turned into strings implicitly, both while the array is filled and later
        ' when rows are written. Under en-US, a value such as 0.85 always becomes "0.85" rather
        ' than "0,85". This keeps comma-separated output from splitting a decimal number into two
        ' fields.
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US", False)

        ' The report file name is the assembly name with ".gtx" removed and any backslash dropped,
        ' so the name cannot add a folder level when it is joined to the path.
        strFileName = Replace(DefaultGTX.objSpurAssy.strSimpleAssyName, ".gtx", "")
        strFileName = Replace(strFileName, "\", "")

        ' A leading "~" on the pinion cell marks a row whose single value applies to both members.
        ' The text export centres such a value across both value columns, and the CSV export
        ' repeats it in both. Excel writes cells as they are, so there the marker is blank and the
        ' pinion cell simply repeats the gear cell.
        Dim ChgSgn As String = "~"
        If FileType = DataFileType.Excel Then ChgSgn = ""

        'Setup the Data to be exported
        arData(arData.Length - 4) = "INPUT DATA"
        ' With four slots, Length - 4 is index 0, so this heading fills slots 0 to 3.
        arData(arData.Length - 3) = ""
        arData(arData.Length - 2) = ""
        arData(arData.Length - 1) = ""
        ' ReDim takes an upper bound, so Length + 3 as the bound gives Length + 4 slots. A 4-slot
        ' array grows to 8, and the next row's Length - 4 lands on index 4. Preserve keeps the
        ' rows already written.
        ReDim Preserve arData(arData.Length + 3)

        arData(arData.Length - 4) = "Torque IN LBS"
        arData(arData.Length - 3) = "T"
        arData(arData.Length - 2) = objSpurSizingp.Torque
        arData(arData.Length - 1) = objSpurSizingg.Torque
        ReDim Preserve arData(arData.Length + 3)

        arData(arData.Length - 4) = "Input Horse Power"
        arData(arData.Length - 3) = "HP"
        arData(arData.Length - 2) = objSpurSizingp.HorsePower
        arData(arData.Length - 1) = "n/a"
        ReDim Preserve arData(arData.Length + 3)

        arData(arData.Length - 4) = "Tooth Load, LBS (along pitch line)"
        arData(arData.Length - 3) = "REQ WP"
        ' Tooth load is one value for the mesh, so it is marked shared and the pinion's figure is
        ' also used for the gear column.
        arData(arData.Length - 2) = ChgSgn & objSpurSizingp.ToothLoad
        arData(arData.Length - 1) = objSpurSizingp.ToothLoad
        ReDim Preserve arData(arData.Length + 3)

        arData(arData.Length - 4) = "Revolutions Per Minute"
        arData(arData.Length - 3) = "RPM"
        arData(arData.Length - 2) = objSpurSizingp.RPM
        arData(arData.Length - 1) = objSpurSizingg.RPM
        ReDim Preserve arData(arData.Length + 3)

        arData(arData.Length - 4) = "Safe Material Stress (Static) PSI"
        arData(arData.Length - 3) = "S"
        arData(arData.Length - 2) = DefaultGTX.objSpurGear1.Safe_Bending_Strength_PSI
        arData(arData.Length - 1) = DefaultGTX.objSpurGear2.Safe_Bending_Strength_PSI
        ReDim Preserve arData(arData.Length + 3)

        arData(arData.Length - 4) = "Pitch Line Velocity Feet/Minute"
        arData(arData.Length - 3) = "V"
        arData(arData.Length - 2) = ChgSgn & objSpurSizingp.PitchLineVelocity
        arData(arData.Length - 1) = objSpurSizingp.PitchLineVelocity
        ReDim Preserve arData(arData.Length + 3)

        arData(arData.Length - 4) = "Number of Teeth"
        arData(arData.Length - 3) = ""
        ' Converted here, while the culture is en-US, so the tooth counts stay plain text in all
        ' three formats.
        arData(arData.Length - 2) = DefaultGTX.objSpurGear1.Number_of_teeth.ToString()
        arData(arData.Length - 1) = DefaultGTX.objSpurGear2.Number_of_teeth.ToString()
        ReDim Preserve arData(arData.Length + 3)

        arData(arData.Length - 4) = "Diametral Pitch, Normal"
        arData(arData.Length - 3) = "DPn"
        arData(arData.Length - 2) = ChgSgn & DefaultGTX.objSpurGear1.Pitch_Diametral_Normal
        arData(arData.Length - 1) = DefaultGTX.objSpurGear1.Pitch_Diametral_Normal
        ReDim Preserve arData(arData.Length + 3)

        arData(arData.Length - 4) = "Helix Angle"
        arData(arData.Length - 3) = "PSI(s)"
        arData(arData.Length - 2) = ChgSgn & DefaultGTX.objSpurGear1.Helix_Angle
        arData(arData.Length - 1) = DefaultGTX.objSpurGear1.Helix_Angle
        ReDim Preserve arData(arData.Length + 3)

        arData(arData.Length - 4) = "Face Width"
        arData(arData.Length - 3) = "G"
        arData(arData.Length - 2) = DefaultGTX.objSpurGear1.Face_Width
        arData(arData.Length - 1) = DefaultGTX.objSpurGear2.Face_Width
        ReDim Preserve arData(arData.Length + 3)

        arData(arData.Length - 4) = "Tooth Thickness Area"
        arData(arData.Length - 3) = ""
        arData(arData.Length - 2) = objSpurSizingp.ToothThicknessArea
        arData(arData.Length - 1) = objSpurSizingg.ToothThicknessArea
        ReDim Preserve arData(arData.Length + 3)

        arData(arData.Length - 4) = "Tooth Load Safe"
        arData(arData.Length - 3) = "W"
        arData(arData.Length - 2) = objSpurSizingp.ToothLoadSafe
        arData(arData.Length - 1) = objSpurSizingg.ToothLoadSafe
        ReDim Preserve arData(arData.Length + 3)

        arData(arData.Length - 4) = "Tooth Thickness PSI Capacity"
        arData(arData.Length - 3) = ""
        arData(arData.Length - 2) = objSpurSizingp.ToothThicknessPSIcap
        arData(arData.Length - 1) = objSpurSizingg.ToothThicknessPSIcap
        ReDim Preserve arData(arData.Length + 3)

        arData(arData.Length - 4) = "Tooth Thickness PSI Actual"
        arData(arData.Length - 3) = ""
        arData(arData.Length - 2) = objSpurSizingp.ToothThicknessPSIactual
        arData(arData.Length - 1) = objSpurSizingg.ToothThicknessPSIactual
        ReDim Preserve arData(arData.Length + 3)

        'NULL
        arData(arData.Length - 4) = ""
        ' An all-blank row separates the input section from the bending-strength section in every
        ' export.
        arData(arData.Length - 3) = ""
        arData(arData.Length - 2) = ""
        arData(arData.Length - 1) = ""
        ReDim Preserve arData(arData.Length + 3)
        'HEADING
        arData(arData.Length - 4) = "BENDING STRENGTH"
        arData(arData.Length - 3) = ""
        arData(arData.Length - 2) = ""
        arData(arData.Length - 1) = ""
        ReDim Preserve arData(arData.Length + 3)

        arData(arData.Length - 4) = "Type of Loading"
        arData(arData.Length - 3) = ""
        ' The combo text is marked shared. In the text export, any underscore in it becomes a
        ' space when the value is centred.
        arData(arData.Length - 2) = ChgSgn & cboLoadingType.Text
        arData(arData.Length - 1) = cboLoadingType.Text
        ReDim Preserve arData(arData.Length + 3)

        arData(arData.Length - 4) = "Load Pressure Angle"
        arData(arData.Length - 3) = "anL"
        arData(arData.Length - 2) = objSpurSizingp.LoadPAdeg
        arData(arData.Length - 1) = objSpurSizingg.LoadPAdeg
        ReDim Preserve arData(arData.Length + 3)

        arData(arData.Length - 4) = "Height of Lewis Parabola"
        arData(arData.Length - 3) = "hF"
        arData(arData.Length - 2) = objSpurSizingp.hF_HeightofLewisParabola
        arData(arData.Length - 1) = objSpurSizingg.hF_HeightofLewisParabola
        ReDim Preserve arData(arData.Length + 3)

        arData(arData.Length - 4) = "Tooth Thickness at Critical Section"
        arData(arData.Length - 3) = "sF"
        arData(arData.Length - 2) = objSpurSizingp.sF_ToothThicknessAtCriticalSection
        arData(arData.Length - 1) = objSpurSizingg.sF_ToothThicknessAtCriticalSection
        ReDim Preserve arData(arData.Length + 3)

        arData(arData.Length - 4) = "Helical Factor"
        arData(arData.Length - 3) = "Ch"
        arData(arData.Length - 2) = objSpurSizingp.Ch
        arData(arData.Length - 1) = objSpurSizingg.Ch
        ReDim Preserve arData(arData.Length + 3)

        arData(arData.Length - 4) = "Helix Angle Factor"
        arData(arData.Length - 3) = "Kpsi"
        arData(arData.Length - 2) = objSpurSizingp.Kpsi
        arData(arData.Length - 1) = objSpurSizingg.Kpsi
        ReDim Preserve arData(arData.Length + 3)

        arData(arData.Length - 4) = "Minimum Radius of Curvature"
        arData(arData.Length - 3) = "oF"
        arData(arData.Length - 2) = objSpurSizingp.oF_MinRadOfCurvature
        arData(arData.Length - 1) = objSpurSizingg.oF_MinRadOfCurvature
        ReDim Preserve arData(arData.Length + 3)

        arData(arData.Length - 4) = "Load Sharing Factor"
        arData(arData.Length - 3) = "mN"
        arData(arData.Length - 2) = objSpurSizingp.mN
        arData(arData.Length - 1) = objSpurSizingg.mN
        ReDim Preserve arData(arData.Length + 3)

        arData(arData.Length - 4) = "Helical Overlap Factor"
        arData(arData.Length - 3) = "CV"
        arData(arData.Length - 2) = objSpurSizingp.CV
        arData(arData.Length - 1) = objSpurSizingg.CV
        ReDim Preserve arData(arData.Length + 3)

        arData(arData.Length - 4) = "Axial Contact Ratio"
        arData(arData.Length - 3) = "mF"
        arData(arData.Length - 2) = objSpurSizingp.mF
        arData(arData.Length - 1) = objSpurSizingg.mF
        ReDim Preserve arData(arData.Length + 3)

        arData(arData.Length - 4) = "Stress Correction Factor"
        arData(arData.Length - 3) = "Kf"
        arData(arData.Length - 2) = objSpurSizingp.Kf_StressCorrectionFactor
        arData(arData.Length - 1) = objSpurSizingg.Kf_StressCorrectionFactor
        ReDim Preserve arData(arData.Length + 3)

        arData(arData.Length - 4) = "Tooth Form Factor (calculated)"
        arData(arData.Length - 3) = "Y"
        arData(arData.Length - 2) = objSpurSizingp.Y_ToothFormFactor
        arData(arData.Length - 1) = objSpurSizingg.Y_ToothFormFactor
        ReDim Preserve arData(arData.Length + 3)

        arData(arData.Length - 4) = "Geometry Factor for Bending Strength"
        arData(arData.Length - 3) = "J"
        arData(arData.Length - 2) = objSpurSizingp.J_GeometryFactorBending
        arData(arData.Length - 1) = objSpurSizingg.J_GeometryFactorBending
        ReDim Preserve arData(arData.Length + 3)

        'NULL
        arData(arData.Length - 4) = ""
        arData(arData.Length - 3) = ""
        arData(arData.Length - 2) = ""
        arData(arData.Length - 1) = ""
        ReDim Preserve arData(arData.Length + 3)
        'HEADING
        arData(arData.Length - 4) = "PITTING RESISTANCE"
        arData(arData.Length - 3) = ""
        arData(arData.Length - 2) = ""
        arData(arData.Length - 1) = ""
        ReDim Preserve arData(arData.Length + 3)

        arData(arData.Length - 4) = "Poisson's Ratio"
        arData(arData.Length - 3) = "U"
        arData(arData.Length - 2) = DefaultGTX.objSpurGear1.Poissons_Ratio
        arData(arData.Length - 1) = DefaultGTX.objSpurGear2.Poissons_Ratio
        ReDim Preserve arData(arData.Length + 3)

        arData(arData.Length - 4) = "Modulus of Elasticity PSI"
        arData(arData.Length - 3) = "E"
        ' The "#,##0.0" format under en-US turns 30000000 into "30,000,000.0". The CSV export
        ' quotes this column, so those commas stay inside one field.
        arData(arData.Length - 2) = Format(DefaultGTX.objSpurGear1.sngModulusOfElasticityPSI, "#,##0.0")
        arData(arData.Length - 1) = Format(DefaultGTX.objSpurGear2.sngModulusOfElasticityPSI, "#,##0.0")
        ReDim Preserve arData(arData.Length + 3)

        arData(arData.Length - 4) = "Elastic Coefficient"
        arData(arData.Length - 3) = "Cp"
        ' The pitting factors below are read from the first gear object only and are shown as
        ' shared pinion-and-gear values.
        arData(arData.Length - 2) = ChgSgn & Format(DefaultGTX.objSpurGear1.dblCp, "0.00")
        arData(arData.Length - 1) = Format(DefaultGTX.objSpurGear1.dblCp, "0.00")
        ReDim Preserve arData(arData.Length + 3)

        arData(arData.Length - 4) = "Transmitted Tangential Load, LB"
        arData(arData.Length - 3) = "Wt"
        arData(arData.Length - 2) = ChgSgn & Format(objSpurSizingp.dblToothLoad, "0.0")
        arData(arData.Length - 1) = Format(objSpurSizingp.dblToothLoad, "0.0")
        ReDim Preserve arData(arData.Length + 3)

        arData(arData.Length - 4) = "Overload Factor"
        arData(arData.Length - 3) = "Ko"
        arData(arData.Length - 2) = ChgSgn & Format(DefaultGTX.objSpurGear1.dblKo, "0.00")
        arData(arData.Length - 1) = Format(DefaultGTX.objSpurGear1.dblKo, "0.00")
        ReDim Preserve arData(arData.Length + 3)

        arData(arData.Length - 4) = "Dynamic Factor"
        arData(arData.Length - 3) = "Kv"
        arData(arData.Length - 2) = ChgSgn & Format(DefaultGTX.objSpurGear1.dblKv, "0.00")
        arData(arData.Length - 1) = Format(DefaultGTX.objSpurGear1.dblKv, "0.00")
        ReDim Preserve arData(arData.Length + 3)

        arData(arData.Length - 4) = "Size Factor"
        arData(arData.Length - 3) = "Ks"
        arData(arData.Length - 2) = ChgSgn & Format(DefaultGTX.objSpurGear1.dblKs, "0.00")
        arData(arData.Length - 1) = Format(DefaultGTX.objSpurGear1.dblKs, "0.00")
        ReDim Preserve arData(arData.Length + 3)

        arData(arData.Length - 4) = "Load Distribution Factor"
        arData(arData.Length - 3) = "Km"
        arData(arData.Length - 2) = ChgSgn & Format(DefaultGTX.objSpurGear1.dblKm, "0.00")
        arData(arData.Length - 1) = Format(DefaultGTX.objSpurGear1.dblKm, "0.00")
        ReDim Preserve arData(arData.Length + 3)

        arData(arData.Length - 4) = "Surface Condition Factor"
        arData(arData.Length - 3) = "Cf"
        arData(arData.Length - 2) = ChgSgn & Format(DefaultGTX.objSpurGear1.dblCf, "0.00")
        arData(arData.Length - 1) = Format(DefaultGTX.objSpurGear1.dblCf, "0.00")
        ReDim Preserve arData(arData.Length + 3)

        arData(arData.Length - 4) = "Stress Cycle Factor"
        arData(arData.Length - 3) = "ZN"
        arData(arData.Length - 2) = ChgSgn & Format(DefaultGTX.objSpurGear1.dblZN, "0.00")
        arData(arData.Length - 1) = Format(DefaultGTX.objSpurGear1.dblZN, "0.00")
        ReDim Preserve arData(arData.Length + 3)

        arData(arData.Length - 4) = "Hardness Ratio Factor"
        arData(arData.Length - 3) = "CH"
        arData(arData.Length - 2) = ChgSgn & Format(DefaultGTX.objSpurGear1.dblCH, "0.00")
        arData(arData.Length - 1) = Format(DefaultGTX.objSpurGear1.dblCH, "0.00")
        ReDim Preserve arData(arData.Length + 3)

        arData(arData.Length - 4) = "Safety Factor"
        arData(arData.Length - 3) = "SH"
        arData(arData.Length - 2) = ChgSgn & Format(DefaultGTX.objSpurGear1.dblSH, "0.00")
        arData(arData.Length - 1) = Format(DefaultGTX.objSpurGear1.dblSH, "0.00")
        ReDim Preserve arData(arData.Length + 3)

        arData(arData.Length - 4) = "Temperature Factor"
        arData(arData.Length - 3) = "KT"
        arData(arData.Length - 2) = ChgSgn & Format(DefaultGTX.objSpurGear1.dblKT, "0.00")
        arData(arData.Length - 1) = Format(DefaultGTX.objSpurGear1.dblKT, "0.00")
        ReDim Preserve arData(arData.Length + 3)

        arData(arData.Length - 4) = "Reliability Factor"
        arData(arData.Length - 3) = "KR"
        arData(arData.Length - 2) = ChgSgn & Format(DefaultGTX.objSpurGear1.dblKR, "0.00")
        arData(arData.Length - 1) = Format(DefaultGTX.objSpurGear1.dblKR, "0.00")
        ReDim Preserve arData(arData.Length + 3)

        arData(arData.Length - 4) = "Contact Load Factor PSI"
        arData(arData.Length - 3) = "K"
        ' K, CG, F and the actual contact stress are taken from fields of this form rather than
        ' from a gear or sizing object. They must already be calculated before the export runs.
        arData(arData.Length - 2) = ChgSgn & Format(dblK, "0.00")
        arData(arData.Length - 1) = Format(dblK, "0.00")
        ReDim Preserve arData(arData.Length + 3)

        arData(arData.Length - 4) = "Gear Ratio Factor"
        arData(arData.Length - 3) = "CG"
        arData(arData.Length - 2) = ChgSgn & Format(dblCG, "0.00")
        arData(arData.Length - 1) = Format(dblCG, "0.00")
        ReDim Preserve arData(arData.Length + 3)

        arData(arData.Length - 4) = "Net Face Width of Narrowest Member"
        arData(arData.Length - 3) = "F"
        arData(arData.Length - 2) = ChgSgn & Format(dblF, "0.00")
        arData(arData.Length - 1) = Format(dblF, "0.00")
        ReDim Preserve arData(arData.Length + 3)

        arData(arData.Length - 4) = "Geometry Factor for Pitting Resistance"
        arData(arData.Length - 3) = "I"
        arData(arData.Length - 2) = ChgSgn & objSpurSizingp.I_GeometryFactorPitting
        arData(arData.Length - 1) = objSpurSizingp.I_GeometryFactorPitting
        ReDim Preserve arData(arData.Length + 3)

        arData(arData.Length - 4) = "Allowable Contact Load Factor PSI"
        arData(arData.Length - 3) = "Kac"
        arData(arData.Length - 2) = ChgSgn & Format(objSpurSizingp.dblKac, "0.00")
        arData(arData.Length - 1) = Format(objSpurSizingp.dblKac, "0.00")
        ReDim Preserve arData(arData.Length + 3)

        arData(arData.Length - 4) = "Contact Stress PSI Actual"
        arData(arData.Length - 3) = "cs"
        arData(arData.Length - 2) = ChgSgn & Format(dblsc, "0.00")
        arData(arData.Length - 1) = Format(dblsc, "0.00")
        ReDim Preserve arData(arData.Length + 3)

        ' The last row is not followed by a ReDim, so the array ends at exactly 53 rows (212
        ' slots) with no blank slots at the end.
        arData(arData.Length - 4) = "Allowable Contact Stress, PSI"
        arData(arData.Length - 3) = "sac"
        arData(arData.Length - 2) = ChgSgn & Format(DefaultGTX.objSpurGear2.dblSac, "#,##0.0")
        arData(arData.Length - 1) = Format(DefaultGTX.objSpurGear2.dblSac, "#,##0.0")

        If FileType = DataFileType.Excel Then
            ' Length is always a multiple of four, so the division is whole. 212 slots give
            ' "a2:d54" and "a1:d54". ExcelCell2 also covers the header row.
            ExcelCell1 = "a2:" & "d" & (arData.Length / 4 + 1)
            ExcelCell2 = "a1:" & "d" & (arData.Length / 4 + 1)


            ' The array always has at least one full row here, so this guard holds for the data
            ' built above.
            If arData.Length >= 5 Then

                'Create a New Excel Instance or 
                '   Add Data to the Active First Sheet, 
                '   Add Data to a PC Currently Running Excel
                Select Case MsgBox("Would you like to create a new Excel Workbook?" & vbCr & _
                                   "Or select No to add a sheet to the existing workbook.", _
                                    MsgBoxStyle.Question + MsgBoxStyle.OkCancel + MsgBoxStyle.AbortRetryIgnore)

                    ' Yes starts a separate Excel process and gives it a fresh workbook for the
                    ' report.
                    Case MsgBoxResult.Yes
                        Try
                            ' CreateObject fails when Excel is not registered. That failure is the
                            ' only case this handler reports.
                            objExcelDoc = CreateObject("Excel.Application")
                            objExcelDoc.Visible = True
                            objExcelDoc.Workbooks.Add()
                        Catch ex As Exception
                            MessageBox.Show("Excel is not available on this computer.", "GearTrax", MessageBoxButtons.OK)
                            System.Threading.Thread.CurrentThread.CurrentCulture = oldCI
                            Exit Sub
                        End Try
                    ' No reuses a running Excel if GetObject can attach to one. Otherwise it
                    ' starts a new Excel.
                    Case MsgBoxResult.No
                        'Add to the active excel doc - The first Worksheet (1,1)
                        Try
                            objExcelDoc = GetObject(, "Excel.Application")
                            objExcelDoc.Visible = True
                        Catch ex As Exception
                            Try
                                objExcelDoc = CreateObject("Excel.Application")
                                objExcelDoc.Visible = True
                            Catch ex2 As Exception
                                MessageBox.Show("Excel could not be started.", "GearTrax", MessageBoxButtons.OK)
                                System.Threading.Thread.CurrentThread.CurrentCulture = oldCI
                                Exit Sub
                            End Try
                        End Try
                        ' Sheets.Add needs an open workbook. A newly started Excel has none, so
                        ' the first call fails, and the handler adds a workbook and then the
                        ' sheet. The new sheet becomes active, and the Range calls below write to
                        ' it.
                        Try
                            objExcelDoc.Sheets.Add()
                        Catch ex As Exception
                            objExcelDoc.Workbooks.Add()
                            objExcelDoc.Sheets.Add()
                        End Try

                    ' Cancel, or closing the box, leaves without touching Excel.
                    Case Else
                        System.Threading.Thread.CurrentThread.CurrentCulture = oldCI
                        Exit Sub
                End Select

                ' Application.Range and Columns act on the active sheet, which is the sheet or
                ' workbook just added.
                objExcelDoc.Columns("A:B").ColumnWidth = 12
                objExcelDoc.Range(ExcelCell2).Select()

                'Select the Cells
                Dim xlContinuous As Short = 1
                Dim xlThick As Short = 4
                Dim xlEdgeLeft As Short = 7
                Dim xlEdgeTop As Short = 8
                Dim xlEdgeBottom As Short = 9
                Dim xlEdgeRight As Short = 10
                Dim xlInsideVertical As Short = 11
                Dim xlInsideHorizontal As Short = 12
                Dim xlAutomatic As Short = -4105
                Dim xlCenter As Short = -4108
                Dim xlMedium As Short = -4138

                ' Thick outer borders and medium inner grid lines are drawn around the whole
                ' table, header row included.
                With objExcelDoc.Selection.Borders(xlEdgeLeft)
                    .LineStyle = xlContinuous
                    .Weight = xlThick
                    .ColorIndex = xlAutomatic
                End With
                With objExcelDoc.Selection.Borders(xlEdgeTop)
                    .LineStyle = xlContinuous
                    .Weight = xlThick
                    .ColorIndex = xlAutomatic
                End With
                With objExcelDoc.Selection.Borders(xlEdgeBottom)
                    .LineStyle = xlContinuous
                    .Weight = xlThick
                    .ColorIndex = xlAutomatic
                End With
                With objExcelDoc.Selection.Borders(xlEdgeRight)
                    .LineStyle = xlContinuous
                    .Weight = xlThick
                    .ColorIndex = xlAutomatic
                End With
                With objExcelDoc.Selection.Borders(xlEdgeLeft)
                    .LineStyle = xlContinuous
                    .Weight = xlThick
                    .ColorIndex = xlAutomatic
                End With
                With objExcelDoc.Selection.Borders(xlEdgeTop)
                    .LineStyle = xlContinuous
                    .Weight = xlThick
                    .ColorIndex = xlAutomatic
                End With
                With objExcelDoc.Selection.Borders(xlEdgeBottom)
                    .LineStyle = xlContinuous
                    .Weight = xlThick
                    .ColorIndex = xlAutomatic
                End With
                With objExcelDoc.Selection.Borders(xlEdgeRight)
                    .LineStyle = xlContinuous
                    .Weight = xlThick
                    .ColorIndex = xlAutomatic
                End With
                With objExcelDoc.Selection.Borders(xlInsideVertical)
                    .LineStyle = xlContinuous
                    .Weight = xlMedium
                    .ColorIndex = xlAutomatic
                End With
                With objExcelDoc.Selection.Borders(xlInsideHorizontal)
                    .LineStyle = xlContinuous
                    .Weight = xlMedium
                    .ColorIndex = xlAutomatic
                End With

                ' The header row is bolded and centred before the header text is written, so the
                ' formatting applies to it.
                objExcelDoc.Range("A1:D1").Select()
                With objExcelDoc.Selection
                    .Font.FontStyle = "Bold"
                    .HorizontalAlignment = xlCenter
                End With

                ' The upper bounds are 212 / 4 = 53 and 3, giving 54 rows of four columns for
                ' Range.Value to take as a two-dimensional block.
                Dim arSheet(arData.Length / 4, 3) As Object
                ' This gives the last row index: (212 - 5) / 4 = 51.75, which CInt rounds to 52.
                ' The loop therefore copies rows 0 to 52, all 53 rows. For any length 4n, the
                ' result is n - 1.
                Dim x As Integer = CInt((arData.Length - 5) / 4)
                i = 0
                While i <= x
                    arSheet(i, 0) = arData(i * 4 + 0)
                    arSheet(i, 1) = arData(i * 4 + 1)
                    arSheet(i, 2) = arData(i * 4 + 2)
                    arSheet(i, 3) = arData(i * 4 + 3)
                    i += 1
                End While

                ' The data starts in row 2 because row 1 holds the headings written just after it.
                objExcelDoc.Range(ExcelCell1).Value = arSheet
                objExcelDoc.Selection.NumberFormat = "0.0000"

                objExcelDoc.Range("A1").Value = "TERM"
                objExcelDoc.Range("B1").Value = "SYMBOL"
                objExcelDoc.Range("C1").Value = "PINION"
                objExcelDoc.Range("D1").Value = "GEAR"

                ' AutoFit runs after the headings and data are in place, so it sizes the columns
                ' to the longest text in each.
                objExcelDoc.Range(ExcelCell2).Select()
                objExcelDoc.Selection.Columns.AutoFit()

                objExcelDoc.Range("a1:a1").Select()

                objExcelDoc.Visible = True

                ' Only the reference is released. Excel stays open and visible for the user.
                objExcelDoc = Nothing
            End If
            System.Threading.Thread.CurrentThread.CurrentCulture = oldCI
            Exit Sub
        End If

        ' The text export writes a fixed-width table framed with "|" and "-" characters.
        If FileType = DataFileType.Text Then


            Dim arColSize(3) As Short
            Dim sCol As String
            Dim sDispTable As String
            Dim sFName As String
            Dim iFNum As Short
            Dim iStart As Short
            Dim x As Integer
            Dim r As Double

            'For Space Formating
            arColSize(0) = 6
            arColSize(1) = 5
            arColSize(2) = 4
            arColSize(3) = 4

            x = CInt((arData.Length - 5) / 4)
            i = 0
            While i <= x
                ' Blank cells hold "" rather than Nothing, but the check protects ToString from
                ' any source property that is Nothing.
                If arData(i * 4 + 0) IsNot Nothing Then
                    If arColSize(0) < arData(i * 4 + 0).ToString.Length Then
                        arColSize(0) = arData(i * 4 + 0).ToString.Length
                    End If
                End If
                If arData(i * 4 + 1) IsNot Nothing Then
                    If arColSize(1) < arData(i * 4 + 1).ToString.Length Then
                        arColSize(1) = arData(i * 4 + 1).ToString.Length
                    End If
                End If
                If arData(i * 4 + 2) IsNot Nothing Then
                    If arColSize(2) < arData(i * 4 + 2).ToString.Length Then
                        arColSize(2) = arData(i * 4 + 2).ToString.Length
                    End If
                End If
                If arData(i * 4 + 3) IsNot Nothing Then
                    If arColSize(3) < arData(i * 4 + 3).ToString.Length Then
                        arColSize(3) = arData(i * 4 + 3).ToString.Length
                    End If
                End If
                i += 1
            End While

            ' The pinion and gear columns are given one shared width, the rounded mean of their
            ' longest entries. Longest entries of 12 and 9 give (12 + 9 + 1) / 2 = 11, so the two
            ' columns line up under shared centred values.
            arColSize(2) = CShort((arColSize(2) + arColSize(3) + 1) / 2)
            arColSize(3) = arColSize(2)

            ' Two spaces of padding are added to each column so a value never touches the next
            ' "|".
            arColSize(0) += 2
            arColSize(1) += 2
            arColSize(2) += 2
            arColSize(3) += 2

            Dim sExcelName As String
            sFName = ""
            ' Call this sub to create a text file that is first space delimited
            ' and ends up in a notetext window
            'Put the file in the last selected file path

            If DefaultGTX.objSpurAssy.strAssyPath = "" Then
                ' An empty path means the assembly has no folder yet, so the file goes beside
                ' the executable.
                sFName = Application.StartupPath & "\" & strFileName & ".txt"
            Else
                ' The path is joined without adding a separator, so it has to end in one for the
                ' file to land inside that folder.
                sFName = DefaultGTX.objSpurAssy.strAssyPath & strFileName & ".txt"
            End If

            ' FreeFile returns a file number not already in use, so this export does not clash
            ' with other open files.
            iFNum = FreeFile() ' Next file number
            ' If the file cannot be created, the culture is restored before the exception is
            ' passed on to the caller.
            Try
                FileOpen(iFNum, sFName, OpenMode.Output) ' Creates the file.
            Catch
                System.Threading.Thread.CurrentThread.CurrentCulture = oldCI
                Throw
            End Try
            PrintLine(iFNum, "                        BENDING STRENGTH AND PITTING RESISTANCE")

            PrintLine(iFNum)
            PrintLine(iFNum, "Name: " & strFileName)
            PrintLine(iFNum, "Path: " & DefaultGTX.objSpurAssy.strAssyPath)
            PrintLine(iFNum, "Date: " & Date.Now.ToLongDateString)
            PrintLine(iFNum, "Time: " & Date.Now.ToLongTimeString)
            PrintLine(iFNum)

            sCol = ""
            sDispTable = ""
            ' Each table row is "|" plus four column widths plus three inner "|" characters plus a
            ' closing "|". Adding 3 makes the dash line between the outer bars exactly as wide as
            ' a row.
            iStart = arColSize(0) + arColSize(1) + arColSize(2) + arColSize(3) + 3
            For i = 1 To iStart
                sDispTable &= "-"
            Next
            PrintLine(iFNum, "|" & sDispTable & "|")

            Print(iFNum, "|" & "TERM" & Space(arColSize(0) - Len("TERM")))
            Print(iFNum, "|" & "SYMBOL" & Space(arColSize(1) - Len("SYMBOL")))
            Print(iFNum, "|" & "PINION" & Space(arColSize(2) - Len("PINION")))
            PrintLine(iFNum, "|" & "GEAR" & Space(arColSize(3) - Len("GEAR")) & "|")

            PrintLine(iFNum, "|" & sDispTable & "|")

            x = CInt((arData.Length - 5) / 4)
            i = 0
            While i <= x

                ' An Object is assigned to a String here, which converts numeric values to text
                ' under the en-US culture. Len of an empty cell is 0, so the whole column width
                ' becomes padding.
                sCol = arData(i * 4 + 0)
                Print(iFNum, "|" & sCol & Space(arColSize(0) - Len(sCol)))
                sCol = arData(i * 4 + 1)
                Print(iFNum, "|" & sCol & Space(arColSize(1) - Len(sCol)))
                sCol = arData(i * 4 + 2)

                ' A shared value is centred across the pinion column, the gear column and the "|"
                ' between them, a total of w2 + w3 + 1 characters. With both widths 10 and the
                ' value "0.85", the start is (20 - 4) / 2 = 8 spaces and the trailing gap is 20 -
                ' 8 - 4 + 1 = 9 spaces, so 8 + 4 + 9 = 21.
                If Strings.Left(sCol, 1) = "~" Then
                    Dim sOutString As String = Replace(Replace(sCol, "~", ""), "_", " ")
                    Dim iStartSpace As Short = (arColSize(2) + arColSize(3) - sOutString.Length) / 2
                    Print(iFNum, "|" & Space(iStartSpace) & sOutString)
                    PrintLine(iFNum, Space(arColSize(2) + arColSize(3) - iStartSpace - sOutString.Length + 1) & "|")
                Else
                    ' Underscores are shown as spaces. The padding is measured on the original
                    ' string, and since the length is the same after the swap, the alignment
                    ' holds.
                    Print(iFNum, "|" & Replace(sCol, "_", " ") & Space(arColSize(2) - Len(sCol)))
                    sCol = arData(i * 4 + 3)
                    PrintLine(iFNum, "|" & sCol & Space(arColSize(3) - Len(sCol)) & "|")
                End If
                i += 1
            End While

            PrintLine(iFNum, "|" & sDispTable & "|")

            ' The file is closed before Notepad opens it, so all buffered lines are already on
            ' disk.
            FileClose(iFNum)

            sExcelName = "notepad.exe """ & sFName & """"
            ' If Notepad cannot be started, the error is ignored. The file has already been
            ' written, so the export still counts as done.
            Try
                r = Shell(sExcelName, AppWinStyle.NormalFocus)
            Catch ex As Exception
            End Try
            System.Threading.Thread.CurrentThread.CurrentCulture = oldCI
            Exit Sub
        End If

        ' The CSV export writes one comma-separated line per row. The term and value fields are
        ' quoted, while the symbol field is written bare.
        If FileType = DataFileType.CSV Then
            ' Call this sub to create a comma delimited file 
            Dim sFileOutput As String
            Dim sExcelName As String
            Dim x As Integer
            Dim r As Double
            sFileOutput = ""
            ' The file location follows the same rule as the text export, so both files land in
            ' the same folder under the same base name.
            If DefaultGTX.objSpurAssy.strAssyPath = "" Then
                sFileOutput = Application.StartupPath & "\" & strFileName & ".csv"
            Else
                sFileOutput = DefaultGTX.objSpurAssy.strAssyPath & strFileName & ".csv"
            End If

            Try
                ' File number 1 is fixed here, unlike the FreeFile number used by the text export.
                FileOpen(1, sFileOutput, OpenMode.Output)
            Catch
                System.Threading.Thread.CurrentThread.CurrentCulture = oldCI
                Throw
            End Try

            PrintLine(1, "BENDING STRENGTH AND PITTING RESISTANCE")
            PrintLine(1, "Name: " & strFileName)
            ' The Path line shows the first gear object's path, not the assembly path used to
            ' place the file.
            PrintLine(1, "Path: " & DefaultGTX.objSpurGear1.strPath)
            PrintLine(1, "Date: " & Date.Now.ToLongDateString)
            PrintLine(1, "Time: " & Date.Now.ToLongTimeString)

            PrintLine(1)

            'Build the Output Strings for Printing to a txt file.
            Dim sCol As String
            sCol = ""
            Dim sQ As String
            sQ = Chr(34)

            PrintLine(1, sQ & "TERM" & sQ & "," & sQ & "SYMBOL" & sQ & "," & sQ & "PINION" & sQ & "," & sQ & "GEAR" & sQ)
            x = CInt((arData.Length - 5) / 4)
            i = 0

            While i <= x
                sCol = arData(i * 4 + 0)
                Print(1, sQ & sCol & sQ & ",")
                sCol = arData(i * 4 + 1)
                Print(1, sCol & ",")
                sCol = arData(i * 4 + 2)

                ' A shared value has its marker removed and is written into both the PINION and
                ' GEAR fields, so every line keeps four fields.
                If Strings.Left(sCol, 1) = "~" Then
                    sCol = Replace(sCol, "~", "")
                    Print(1, sQ & sCol & sQ & ",")
                    PrintLine(1, sQ & sCol & sQ)
                Else
                    Print(1, sQ & sCol & sQ & ",")

                    sCol = arData(i * 4 + 3)
                    PrintLine(1, sQ & sCol & sQ)
                End If
                i += 1
            End While

            FileClose(1)

            ' The CSV file is opened in Notepad as plain text. The failure to start Notepad is
            ' ignored in the same way as for the text export.
            sExcelName = "notepad.exe """ & sFileOutput & """"
            Try
                r = Shell(sExcelName, AppWinStyle.NormalFocus)
            Catch ex As Exception
            End Try
            System.Threading.Thread.CurrentThread.CurrentCulture = oldCI
            Exit Sub

        End If
        ' This line is reached only when FileType matches none of the three exports, and it still
        ' restores the caller's culture.
        System.Threading.Thread.CurrentThread.CurrentCulture = oldCI
    End Sub
#End Region

End Class
