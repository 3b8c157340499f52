' Builds the expanded AGMA tolerance panel for a spur gear pair: it creates label, combo box, text
' box and button controls, places them on a grid and appends every one to colSpurExpAGMA. Pinion
' controls are tied to DefaultGTX.objSpurGear1 and gear controls to DefaultGTX.objSpurGear2
' through Components, PropertyName and ForPinionGearBoth. The three company-standard columns are
' tied instead to objOptions.objCS1, objCS2 and objCS3. Vertical placement runs through the shared
' columnY, which is reset and then advanced by columnSpacingY one row at a time, so the statements
' must keep their order for rows to land where they do. Horizontal placement is derived from
' intFormWidthStandard(1) and defaultWidth.
Partial Module CreateControls
        ''' <summary>
        ''' Works in four bands: a pinion/gear pair of AGMA class lists, eleven hidden read-only
        ''' tolerance rows, seven visible read-only rows placed back over the same vertical slots,
        ''' and a three-column grid of editable company-standard coefficients with export and import
        ''' buttons. It returns nothing. Its whole effect is the controls appended to colSpurExpAGMA
        ''' and the value it leaves in columnY. The worked numbers below assume
        ''' intFormWidthStandard(1) = 40, defaultWidth = 100 and columnSpacingY = s = 25, for
        ''' illustration only.
        ''' </summary>
        Public Sub CreateControlsSpurAGMA()
            'Spur Controls
            Dim widthLabel As Int16 = 180
            ' label, combobox, textbox and button are reused handles. Each New replaces the local
            ' reference, so once a block ends, this method keeps no handle on the earlier control
            ' other than its entry in colSpurExpAGMA.
            Dim label As LabelKC
            Dim combobox As ComboBoxKC
            Dim textbox As TextBoxKC
            Dim button As ButtonTxtKC

            label = New LabelKC
            ' The pattern throughout is to add each control to colSpurExpAGMA first and configure
            ' it afterwards. The collection therefore lists controls in creation order. In every
            ' pinion/gear pair the pinion control comes first, with its row label created between
            ' the two.
            colSpurExpAGMA.Add(label)

            label.Text = "Tolerances ANSI/AGMA"
            ' Centers the title between intFormWidthStandard(1) and (2), then shifts it 10 left.
            ' With bounds 40 and 640 the midpoint is 40 + 600 / 2 = 340, so Left is 330. The
            ' division yields a Double, so CInt rounds to the nearest even integer: an odd span of
            ' 601 gives 330.5, which becomes 330. A result outside the Int16 range makes the
            ' conversion throw an OverflowException.
            label.Left = CType(CInt(intFormWidthStandard(1) + (intFormWidthStandard(2) - intFormWidthStandard(1)) / 2 - 10), Int16)
            label.Top = CType(40, Int16)
            label.FontSize = CType(16, Int16)
            label.Text_Alignment = TextAlignment.Center
            ' Only the two section headings, this title and the company-standards heading, set
            ' VisibleEnabledOnExpandedOnly in this method. No other control here touches it.
            label.VisibleEnabledOnExpandedOnly = True

            ' widthTextbox starts at defaultWidth and serves both tolerance columns. It is
            ' narrowed to 90 percent at the company-standards section, so every control created
            ' after that point uses the smaller width.
            Dim widthTextbox As Int16 = defaultWidth
            ' The pinion column starts widthLabel - 20 = 160 units right of
            ' intFormWidthStandard(1). Row labels are placed widthLabel (180) to the left of that
            ' column, so they begin 20 units left of intFormWidthStandard(1). In the running
            ' example, pinion controls sit at 200 and gear controls at 200 + 100 + 20 = 320.
            Dim PinionLeft As Int16 = intFormWidthStandard(1) + widthLabel - 20
            Dim LeftTextbox1 As Int16 = PinionLeft
            Dim LeftTextbox2 As Int16 = LeftTextbox1 + widthTextbox + 20

            ' columnY is not declared here. It is shared state that this method overwrites with 70
            ' and then advances row by row, so every Top below depends on how many steps have run
            ' before it. The column headings sit at 70, and the title above them is fixed at 40.
            columnY = 70

            'Pinion Label
            label = New LabelKC
            colSpurExpAGMA.Add(label)

            label.Text = objOptions.Language.PINION.ToString
            ' PropertyName repeats the name of the Language member the text came from. Every label
            ' in this method that takes its text from objOptions.Language follows this rule. The
            ' three labels with literal text (the title, the AGMA row label and the
            ' company-standards heading) carry no PropertyName.
            label.PropertyName = "PINION"
            ' Left is the column start plus half of defaultWidth, and the alignment is centered,
            ' so the heading's anchor is the middle of the pinion column. defaultWidth / 2 is a
            ' Double, so an odd width such as 75 gives 200 + 37.5 = 237.5, which the conversion
            ' rounds to the even 238.
            label.Left = CType(LeftTextbox1 + (defaultWidth / 2), Int16)
            label.Top = columnY
            label.FontSize = CType(14, Int16)
            label.Text_Alignment = TextAlignment.Center

            'Gear Label
            label = New LabelKC
            colSpurExpAGMA.Add(label)
            label.Text = objOptions.Language.GEAR.ToString
            label.PropertyName = "GEAR"
            label.FontSize = CType(14, Int16)
            ' This heading is placed at the middle of the gear column by the same formula. Both
            ' headings share Top = columnY = 70.
            label.Left = CType(LeftTextbox2 + (defaultWidth / 2), Int16)
            label.Top = columnY
            label.Text_Alignment = TextAlignment.Center

            ' Steps down one row to the AGMA class line: 70 + s, which is 95 in the running
            ' example.
            columnY += columnSpacingY - 0

            'AGMA_Class Pinion
            combobox = New ComboBoxKC
            colSpurExpAGMA.Add(combobox)

            With combobox
                .Left = LeftTextbox1
                .Top = columnY
                .Width = widthTextbox
                .Height = defaultHeight
                .Items.Clear()
                ' Enum.GetValues returns the members of Spur.AGMA ordered by value. Each item is
                ' compared numerically with 200, so a member whose value is exactly 200 is skipped
                ' too, not only the members above it.
                For Each item In [Enum].GetValues(GetType(Spur.AGMA))
                    If item < 200 Then 'items > 200 reserved for custom codes
                        ' The list holds text: each member's name with every occurrence of "AGMA_"
                        ' removed, so a member named AGMA_X would appear as X. This list therefore
                        ' contains strings, not Spur.AGMA values, unlike the tooth-thickness lists
                        ' further down.
                        .Items.Add(Replace(item.ToString, "AGMA_", ""))
                    End If
                Next
                ' Components links this list to DefaultGTX.objSpurGear1, and PropertyName carries
                ' the key "AGMA_Class". The gear list below repeats the same key and differs only
                ' in its object and its ForPinionGearBoth value.
                .Components.Add(DefaultGTX.objSpurGear1)
                .ForPinionGearBoth = PinionGearBoth.Pinion
                .PropertyName = "AGMA_Class"
                .FontStyle = System.Drawing.FontStyle.Regular
            End With

            'Pinion Gear Label
            label = New LabelKC
            colSpurExpAGMA.Add(label)
            label.Text = "Tolerances ANSI/AGMA"
            ' The row label is anchored widthLabel to the left of the pinion column and 3 units
            ' below the row's Top, the same offsets every row label uses. Its text is a literal
            ' rather than a Language lookup.
            label.Left = CType(LeftTextbox1 - widthLabel, Int16)
            label.Top = CType(columnY + 3, Int16)

            'AGMA_Class Gear
            combobox = New ComboBoxKC
            colSpurExpAGMA.Add(combobox)

            With combobox
                ' This list is identical to the pinion list except for Left, the objSpurGear2
                ' component and PinionGearBoth.Gear. The two filters must be kept in step, or the
                ' two columns will offer different classes.
                .Left = LeftTextbox2
                .Top = columnY
                .Width = widthTextbox
                .Height = defaultHeight
                .Items.Clear()
                For Each item In [Enum].GetValues(GetType(Spur.AGMA))
                    If item < 200 Then 'items > 200 reserved for custom codes
                        .Items.Add(Replace(item.ToString, "AGMA_", ""))
                    End If
                Next
                .Components.Add(DefaultGTX.objSpurGear2)
                .ForPinionGearBoth = PinionGearBoth.Gear
                .PropertyName = "AGMA_Class"
                .FontStyle = System.Drawing.FontStyle.Regular
            End With

            ' Takes two row steps. The first leaves y = 70 + 2s (120) empty for now. The second
            ' moves to 70 + 3s (145), where the hidden tolerance rows begin. The empty slot is
            ' filled later by the tooth-thickness code lists, after columnY has been reset.
            columnY += columnSpacingY - 0

            columnY += columnSpacingY - 0
            'Cumulative_Pitch_Deviation_Tolerance Pinion
            textbox = New TextBoxKC
            colSpurExpAGMA.Add(textbox)
            ' The eleven rows from here through Single_Pitch_Deviation_Tolerance are created
            ' hidden, read-only and blank, each as a pair tied to objSpurGear1 and objSpurGear2.
            ' They occupy y = 70 + 3s through 70 + 13s, and the visible rows created later reuse
            ' those slots.
            textbox.Visible = False
            textbox.IsReadOnly = True
            textbox.Text = ""
            textbox.Top = columnY
            textbox.Left = LeftTextbox1
            textbox.Width = widthTextbox
            textbox.Height = defaultHeight

            With textbox
                .Components.Add(DefaultGTX.objSpurGear1)
                .ForPinionGearBoth = PinionGearBoth.Pinion
                ' The textbox key spells out the tolerance name, while the matching label below
                ' uses the Language member name (Cumu_Pitch_Deviation_Tol). Label keys and textbox
                ' keys therefore need not be equal, and renaming one does not rename the other.
                .PropertyName = "Cumulative_Pitch_Deviation_Tolerance"
            End With

            'Pinion Label
            label = New LabelKC
            colSpurExpAGMA.Add(label)
            label.Text = objOptions.Language.Cumu_Pitch_Deviation_Tol.ToString & ":"
            label.PropertyName = "Cumu_Pitch_Deviation_Tol"
            label.Top = CType(columnY + 3, Int16)
            label.Left = CType(LeftTextbox1 - widthLabel, Int16)
            ' The label is hidden along with its two textboxes, so the whole row stays invisible.
            label.Visible = False
            label.Visible = False

            'Cumulative_Pitch_Deviation_Tolerance Gear
            textbox = New TextBoxKC
            colSpurExpAGMA.Add(textbox)
            textbox.Visible = False
            textbox.IsReadOnly = True
            textbox.Text = ""
            textbox.Top = columnY
            textbox.Left = LeftTextbox2
            textbox.Width = widthTextbox
            textbox.Height = defaultHeight

            With textbox
                .Components.Add(DefaultGTX.objSpurGear2)
                .ForPinionGearBoth = PinionGearBoth.Gear
                .PropertyName = "Cumulative_Pitch_Deviation_Tolerance"
            End With

            ' Each row step only advances columnY and keeps the same Left values. Pinion textboxes
            ' therefore line up at LeftTextbox1 and gear textboxes at LeftTextbox2 all the way
            ' down the band.
            columnY += columnSpacingY - 0


            'Diameter_Tolerance Pinion
            textbox = New TextBoxKC
            colSpurExpAGMA.Add(textbox)
            ' Diameter_Tolerance sits at 70 + 4s, which is 170 in the running example.
            textbox.Visible = False
            textbox.IsReadOnly = True
            textbox.Text = ""
            textbox.Top = columnY
            textbox.Left = LeftTextbox1
            textbox.Width = widthTextbox
            textbox.Height = defaultHeight

            With textbox
                .Components.Add(DefaultGTX.objSpurGear1)
                .ForPinionGearBoth = PinionGearBoth.Pinion
                .PropertyName = "Diameter_Tolerance"
            End With

            'Pinion Label
            label = New LabelKC
            colSpurExpAGMA.Add(label)
            label.Text = objOptions.Language.Diameter_Tolerance.ToString & ":"
            ' In this row the label key and the textbox key happen to be the same string, unlike
            ' the cumulative pitch row above.
            label.PropertyName = "Diameter_Tolerance"
            label.Top = CType(columnY + 3, Int16)
            label.Left = CType(LeftTextbox1 - widthLabel, Int16)
            label.Visible = False

            'Diameter_Tolerance Gear
            textbox = New TextBoxKC
            colSpurExpAGMA.Add(textbox)
            textbox.Visible = False
            textbox.IsReadOnly = True
            textbox.Text = ""
            textbox.Top = columnY
            textbox.Left = LeftTextbox2
            textbox.Width = widthTextbox
            textbox.Height = defaultHeight

            With textbox
                .Components.Add(DefaultGTX.objSpurGear2)
                .ForPinionGearBoth = PinionGearBoth.Gear
                .PropertyName = "Diameter_Tolerance"
            End With

            columnY += columnSpacingY - 0

            'Helix_Form_Tolerance Pinion
            textbox = New TextBoxKC
            colSpurExpAGMA.Add(textbox)
            ' The three helix rows (form, slope, total) fill the consecutive slots 70 + 5s to 70 +
            ' 7s. Apart from the slot, they differ from the rows above only in their PropertyName
            ' strings and Language keys.
            textbox.Visible = False
            textbox.IsReadOnly = True
            textbox.Text = ""
            textbox.Top = columnY
            textbox.Left = LeftTextbox1
            textbox.Width = widthTextbox
            textbox.Height = defaultHeight

            With textbox
                .Components.Add(DefaultGTX.objSpurGear1)
                .ForPinionGearBoth = PinionGearBoth.Pinion
                .PropertyName = "Helix_Form_Tolerance"
            End With

            'Pinion Label
            label = New LabelKC
            colSpurExpAGMA.Add(label)
            label.Text = objOptions.Language.Helix_Form_Tolerance.ToString & ":"
            label.PropertyName = "Helix_Form_Tolerance"
            label.Top = CType(columnY + 3, Int16)
            label.Left = CType(LeftTextbox1 - widthLabel, Int16)
            label.Visible = False

            'Helix_Form_Tolerance Gear
            textbox = New TextBoxKC
            colSpurExpAGMA.Add(textbox)
            textbox.Visible = False
            textbox.IsReadOnly = True
            textbox.Text = ""
            textbox.Top = columnY
            textbox.Left = LeftTextbox2
            textbox.Width = widthTextbox
            textbox.Height = defaultHeight

            With textbox
                .Components.Add(DefaultGTX.objSpurGear2)
                .ForPinionGearBoth = PinionGearBoth.Gear
                .PropertyName = "Helix_Form_Tolerance"
            End With

            columnY += columnSpacingY - 0

            'Helix_Slope_Tolerance Pinion
            textbox = New TextBoxKC
            colSpurExpAGMA.Add(textbox)
            textbox.Visible = False
            textbox.IsReadOnly = True
            textbox.Text = ""
            textbox.Top = columnY
            textbox.Left = LeftTextbox1
            textbox.Width = widthTextbox
            textbox.Height = defaultHeight

            With textbox
                .Components.Add(DefaultGTX.objSpurGear1)
                .ForPinionGearBoth = PinionGearBoth.Pinion
                .PropertyName = "Helix_Slope_Tolerance"
            End With

            'Pinion Label
            label = New LabelKC
            colSpurExpAGMA.Add(label)
            label.Text = objOptions.Language.Helix_Slope_Tolerance.ToString & ":"
            label.PropertyName = "Helix_Slope_Tolerance"
            label.Top = CType(columnY + 3, Int16)
            label.Left = CType(LeftTextbox1 - widthLabel, Int16)
            label.Visible = False

            'Helix_Slope_Tolerance Gear
            textbox = New TextBoxKC
            colSpurExpAGMA.Add(textbox)
            textbox.Visible = False
            textbox.IsReadOnly = True
            textbox.Text = ""
            textbox.Top = columnY
            textbox.Left = LeftTextbox2
            textbox.Width = widthTextbox
            textbox.Height = defaultHeight

            With textbox
                .Components.Add(DefaultGTX.objSpurGear2)
                .ForPinionGearBoth = PinionGearBoth.Gear
                .PropertyName = "Helix_Slope_Tolerance"
            End With

            columnY += columnSpacingY - 0

            'Helix_Tolerance_Total Pinion
            textbox = New TextBoxKC
            colSpurExpAGMA.Add(textbox)
            ' Helix_Tolerance_Total at 70 + 7s (245) closes the helix group. Its label and
            ' textboxes share one key.
            textbox.Visible = False
            textbox.IsReadOnly = True
            textbox.Text = ""
            textbox.Top = columnY
            textbox.Left = LeftTextbox1
            textbox.Width = widthTextbox
            textbox.Height = defaultHeight

            With textbox
                .Components.Add(DefaultGTX.objSpurGear1)
                .ForPinionGearBoth = PinionGearBoth.Pinion
                .PropertyName = "Helix_Tolerance_Total"
            End With

            'Pinion Label
            label = New LabelKC
            colSpurExpAGMA.Add(label)
            label.Text = objOptions.Language.Helix_Tolerance_Total.ToString & ":"
            label.PropertyName = "Helix_Tolerance_Total"
            label.Top = CType(columnY + 3, Int16)
            label.Left = CType(LeftTextbox1 - widthLabel, Int16)
            label.Visible = False

            'Helix_Tolerance_Total Gear
            textbox = New TextBoxKC
            colSpurExpAGMA.Add(textbox)
            textbox.Visible = False
            textbox.IsReadOnly = True
            textbox.Text = ""
            textbox.Top = columnY
            textbox.Left = LeftTextbox2
            textbox.Width = widthTextbox
            textbox.Height = defaultHeight

            With textbox
                .Components.Add(DefaultGTX.objSpurGear2)
                .ForPinionGearBoth = PinionGearBoth.Gear
                .PropertyName = "Helix_Tolerance_Total"
            End With

            columnY += columnSpacingY - 0

            'Profile_Form_Tolerance Pinion
            textbox = New TextBoxKC
            colSpurExpAGMA.Add(textbox)
            ' The three profile rows (form, slope, total) occupy 70 + 8s through 70 + 10s. With s
            ' = 25 the total row lands at 320.
            textbox.Visible = False
            textbox.IsReadOnly = True
            textbox.Text = ""
            textbox.Top = columnY
            textbox.Left = LeftTextbox1
            textbox.Width = widthTextbox
            textbox.Height = defaultHeight

            With textbox
                .Components.Add(DefaultGTX.objSpurGear1)
                .ForPinionGearBoth = PinionGearBoth.Pinion
                .PropertyName = "Profile_Form_Tolerance"
            End With

            'Pinion Label
            label = New LabelKC
            colSpurExpAGMA.Add(label)
            label.Text = objOptions.Language.Profile_Form_Tolerance.ToString & ":"
            label.PropertyName = "Profile_Form_Tolerance"
            label.Top = CType(columnY + 3, Int16)
            label.Left = CType(LeftTextbox1 - widthLabel, Int16)
            label.Visible = False

            'Profile_Form_Tolerance Gear
            textbox = New TextBoxKC
            colSpurExpAGMA.Add(textbox)
            textbox.Visible = False
            textbox.IsReadOnly = True
            textbox.Text = ""
            textbox.Top = columnY
            textbox.Left = LeftTextbox2
            textbox.Width = widthTextbox
            textbox.Height = defaultHeight

            With textbox
                .Components.Add(DefaultGTX.objSpurGear2)
                .ForPinionGearBoth = PinionGearBoth.Gear
                .PropertyName = "Profile_Form_Tolerance"
            End With

            columnY += columnSpacingY - 0

            'Profile_Slope_Tolerance Pinion
            textbox = New TextBoxKC
            colSpurExpAGMA.Add(textbox)
            textbox.Visible = False
            textbox.IsReadOnly = True
            textbox.Text = ""
            textbox.Top = columnY
            textbox.Left = LeftTextbox1
            textbox.Width = widthTextbox
            textbox.Height = defaultHeight

            With textbox
                .Components.Add(DefaultGTX.objSpurGear1)
                .ForPinionGearBoth = PinionGearBoth.Pinion
                .PropertyName = "Profile_Slope_Tolerance"
            End With

            'Pinion Label
            label = New LabelKC
            colSpurExpAGMA.Add(label)
            label.Text = objOptions.Language.Profile_Slope_Tolerance.ToString & ":"
            label.PropertyName = "Profile_Slope_Tolerance"
            label.Top = CType(columnY + 3, Int16)
            label.Left = CType(LeftTextbox1 - widthLabel, Int16)
            label.Visible = False

            'Profile_Slope_Tolerance Gear
            textbox = New TextBoxKC
            colSpurExpAGMA.Add(textbox)
            textbox.Visible = False
            textbox.IsReadOnly = True
            textbox.Text = ""
            textbox.Top = columnY
            textbox.Left = LeftTextbox2
            textbox.Width = widthTextbox
            textbox.Height = defaultHeight

            With textbox
                .Components.Add(DefaultGTX.objSpurGear2)
                .ForPinionGearBoth = PinionGearBoth.Gear
                .PropertyName = "Profile_Slope_Tolerance"
            End With

            columnY += columnSpacingY - 0

            'Profile_Tolerance_Total Pinion
            textbox = New TextBoxKC
            colSpurExpAGMA.Add(textbox)
            textbox.Visible = False
            textbox.IsReadOnly = True
            textbox.Text = ""
            textbox.Top = columnY
            textbox.Left = LeftTextbox1
            textbox.Width = widthTextbox
            textbox.Height = defaultHeight

            With textbox
                .Components.Add(DefaultGTX.objSpurGear1)
                .ForPinionGearBoth = PinionGearBoth.Pinion
                .PropertyName = "Profile_Tolerance_Total"
            End With

            'Pinion Label
            label = New LabelKC
            colSpurExpAGMA.Add(label)
            label.Text = objOptions.Language.Profile_Tolerance_Total.ToString & ":"
            label.PropertyName = "Profile_Tolerance_Total"
            label.Top = CType(columnY + 3, Int16)
            label.Left = CType(LeftTextbox1 - widthLabel, Int16)
            label.Visible = False

            'Profile_Tolerance_Total Gear
            textbox = New TextBoxKC
            colSpurExpAGMA.Add(textbox)
            textbox.Visible = False
            textbox.IsReadOnly = True
            textbox.Text = ""
            textbox.Top = columnY
            textbox.Left = LeftTextbox2
            textbox.Width = widthTextbox
            textbox.Height = defaultHeight

            With textbox
                .Components.Add(DefaultGTX.objSpurGear2)
                .ForPinionGearBoth = PinionGearBoth.Gear
                .PropertyName = "Profile_Tolerance_Total"
            End With

            columnY += columnSpacingY - 0

            'Single_Flank_Composite_Tolerance_T2T Pinion
            textbox = New TextBoxKC
            colSpurExpAGMA.Add(textbox)
            ' The single-flank composite rows sit at 70 + 11s and 70 + 12s. Their label keys are
            ' shortened (Single_Flank_Comp_Tol_T2T, Single_Flank_Comp_Tol_Total), while the
            ' textbox keys spell out Composite_Tolerance.
            textbox.Visible = False
            textbox.IsReadOnly = True
            textbox.Text = ""
            textbox.Top = columnY
            textbox.Left = LeftTextbox1
            textbox.Width = widthTextbox
            textbox.Height = defaultHeight

            With textbox
                .Components.Add(DefaultGTX.objSpurGear1)
                .ForPinionGearBoth = PinionGearBoth.Pinion
                .PropertyName = "Single_Flank_Composite_Tolerance_T2T"
            End With

            'Pinion Label
            label = New LabelKC
            colSpurExpAGMA.Add(label)
            label.Text = objOptions.Language.Single_Flank_Comp_Tol_T2T.ToString & ":"
            label.PropertyName = "Single_Flank_Comp_Tol_T2T"
            label.Top = CType(columnY + 3, Int16)
            label.Left = CType(LeftTextbox1 - widthLabel, Int16)
            label.Visible = False

            'Single_Flank_Composite_Tolerance_T2T Gear
            textbox = New TextBoxKC
            colSpurExpAGMA.Add(textbox)
            textbox.Visible = False
            textbox.IsReadOnly = True
            textbox.Text = ""
            textbox.Top = columnY
            textbox.Left = LeftTextbox2
            textbox.Width = widthTextbox
            textbox.Height = defaultHeight

            With textbox
                .Components.Add(DefaultGTX.objSpurGear2)
                .ForPinionGearBoth = PinionGearBoth.Gear
                .PropertyName = "Single_Flank_Composite_Tolerance_T2T"
            End With

            columnY += columnSpacingY - 0

            'Single_Flank_Composite_Tolerance_Total Pinion
            textbox = New TextBoxKC
            colSpurExpAGMA.Add(textbox)
            textbox.Visible = False
            textbox.IsReadOnly = True
            textbox.Text = ""
            textbox.Top = columnY
            textbox.Left = LeftTextbox1
            textbox.Width = widthTextbox
            textbox.Height = defaultHeight

            With textbox
                .Components.Add(DefaultGTX.objSpurGear1)
                .ForPinionGearBoth = PinionGearBoth.Pinion
                .PropertyName = "Single_Flank_Composite_Tolerance_Total"
            End With

            'Pinion Label
            label = New LabelKC
            colSpurExpAGMA.Add(label)
            label.Text = objOptions.Language.Single_Flank_Comp_Tol_Total.ToString & ":"
            label.PropertyName = "Single_Flank_Comp_Tol_Total"
            label.Top = CType(columnY + 3, Int16)
            label.Left = CType(LeftTextbox1 - widthLabel, Int16)
            label.Visible = False

            'Single_Flank_Composite_Tolerance_Total Gear
            textbox = New TextBoxKC
            colSpurExpAGMA.Add(textbox)
            textbox.Visible = False
            textbox.IsReadOnly = True
            textbox.Text = ""
            textbox.Top = columnY
            textbox.Left = LeftTextbox2
            textbox.Width = widthTextbox
            textbox.Height = defaultHeight

            With textbox
                .Components.Add(DefaultGTX.objSpurGear2)
                .ForPinionGearBoth = PinionGearBoth.Gear
                .PropertyName = "Single_Flank_Composite_Tolerance_Total"
            End With

            columnY += columnSpacingY - 0
            'Single_Pitch_Deviation_Tolerance Pinion
            textbox = New TextBoxKC
            colSpurExpAGMA.Add(textbox)
            ' Single_Pitch_Deviation_Tolerance is the last hidden row, at 70 + 13s (395 in the
            ' running example).
            textbox.Visible = False
            textbox.IsReadOnly = True
            textbox.Text = ""
            textbox.Top = columnY
            textbox.Left = LeftTextbox1
            textbox.Width = widthTextbox
            textbox.Height = defaultHeight

            With textbox
                .Components.Add(DefaultGTX.objSpurGear1)
                .ForPinionGearBoth = PinionGearBoth.Pinion
                .PropertyName = "Single_Pitch_Deviation_Tolerance"
            End With

            'Pinion Label
            label = New LabelKC
            colSpurExpAGMA.Add(label)
            label.Text = objOptions.Language.Single_Pitch_Deviation_Tol.ToString & ":"
            label.PropertyName = "Single_Pitch_Deviation_Tol"
            label.Top = CType(columnY + 3, Int16)
            label.Left = CType(LeftTextbox1 - widthLabel, Int16)
            label.Visible = False

            'Single_Pitch_Deviation_Tolerance Gear
            textbox = New TextBoxKC
            colSpurExpAGMA.Add(textbox)
            textbox.Visible = False
            textbox.IsReadOnly = True
            textbox.Text = ""
            textbox.Top = columnY
            textbox.Left = LeftTextbox2
            textbox.Width = widthTextbox
            textbox.Height = defaultHeight

            With textbox
                .Components.Add(DefaultGTX.objSpurGear2)
                .ForPinionGearBoth = PinionGearBoth.Gear
                .PropertyName = "Single_Pitch_Deviation_Tolerance"
            End With

            columnY += columnSpacingY - 0
            ' The step above leaves columnY just past the hidden block, but this line discards it.
            ' columnY is reset to 70 and then moved down twice, to 70 + 2s (120), the slot skipped
            ' at the AGMA class step. The visible rows that follow reuse the y positions of the
            ' hidden ones; for example, Radial_Runout shares 70 + 3s with the cumulative pitch
            ' row.
            columnY = 70
            columnY += columnSpacingY

            columnY += columnSpacingY - 0

            ' combobox1 is a separate handle used only for the gear tooth-thickness list. The
            ' pinion list reuses combobox.
            Dim combobox1 As ComboBoxKC
            combobox = New ComboBoxKC
            colSpurExpAGMA.Add(combobox)

            With combobox
                .Left = LeftTextbox1
                .Top = columnY
                .Width = widthTextbox
                .Height = defaultHeight
                .Items.Clear()
                'Code_Tooth_Thickness pinion

                'Elements with a value >= 200 will not list.
                For Each item In [Enum].GetValues(GetType(Spur.ToothThicknessCode))
                    If item < 200 Then 'items > 200 reserved for custom codes
                        ' Unlike the AGMA lists, each item is added as it is. This list therefore
                        ' holds Spur.ToothThicknessCode values rather than trimmed strings, and
                        ' because the test is < 200, a value of exactly 200 is excluded as well.
                        .Items.Add(item)
                    End If
                Next
                ' This list is tied to objSpurGear1 under the key Code_Tooth_Thickness. The gear
                ' list uses the same key on objSpurGear2.
                .Components.Add(DefaultGTX.objSpurGear1)
                .ForPinionGearBoth = PinionGearBoth.Pinion
                .PropertyName = "Code_Tooth_Thickness"
                .FontStyle = System.Drawing.FontStyle.Regular
            End With
            'Pinion Label
            label = New LabelKC
            colSpurExpAGMA.Add(label)
            label.Text = objOptions.Language.Tolerance_Code.ToString & ":"
            ' The row label's key is Tolerance_Code, which differs from the lists'
            ' Code_Tooth_Thickness key, just as the label keys differ from the textbox keys in the
            ' hidden band.
            label.PropertyName = "Tolerance_Code"
            label.Left = CType(LeftTextbox1 - widthLabel, Int16)
            label.Top = CType(columnY + 3, Int16)

            combobox1 = New ComboBoxKC
            colSpurExpAGMA.Add(combobox1)

            With combobox1
                ' The gear list takes LeftTextbox2 and the same Top, so it pairs with the pinion
                ' list on the 70 + 2s line.
                .Left = LeftTextbox2
                .Top = columnY
                .Width = widthTextbox
                .Height = defaultHeight
                .Items.Clear()
                'Code_Tooth_Thickness Gear

                'Elements with a value >= 200 will not list.
                For Each item In [Enum].GetValues(GetType(Spur.ToothThicknessCode))
                    If item < 200 Then 'items > 200 reserved for custom codes
                        .Items.Add(item)
                    End If
                Next
                .Components.Add(DefaultGTX.objSpurGear2)
                .ForPinionGearBoth = PinionGearBoth.Gear
                .PropertyName = "Code_Tooth_Thickness"
                .FontStyle = System.Drawing.FontStyle.Regular
            End With

            ' Moves to 70 + 3s (145) for Radial_Runout, the first visible tolerance row.
            columnY += columnSpacingY - 0

            'Radial_Runout Pinion
            textbox = New TextBoxKC
            colSpurExpAGMA.Add(textbox)
            ' From here on the tolerance textboxes are created with Visible = True. They are still
            ' read-only and start blank, so users cannot type into them.
            textbox.Visible = True
            textbox.IsReadOnly = True
            textbox.Text = ""
            textbox.Top = columnY
            textbox.Left = LeftTextbox1
            textbox.Width = widthTextbox
            textbox.Height = defaultHeight

            With textbox
                .Components.Add(DefaultGTX.objSpurGear1)
                .ForPinionGearBoth = PinionGearBoth.Pinion
                .PropertyName = "Radial_Runout"
            End With

            'Pinion Label
            label = New LabelKC
            colSpurExpAGMA.Add(label)
            label.Text = objOptions.Language.Radial_Runout.ToString & ":"
            label.PropertyName = "Radial_Runout"
            label.Top = CType(columnY + 3, Int16)
            ' Labels in the visible band set no Visible value, unlike the hidden band, where each
            ' label is hidden alongside its textboxes.
            label.Left = CType(LeftTextbox1 - widthLabel, Int16)

            'Radial_Runout Gear
            textbox = New TextBoxKC
            colSpurExpAGMA.Add(textbox)
            textbox.Visible = True
            textbox.IsReadOnly = True
            textbox.Text = ""
            textbox.Top = columnY
            textbox.Left = LeftTextbox2
            textbox.Width = widthTextbox
            textbox.Height = defaultHeight

            With textbox
                .Components.Add(DefaultGTX.objSpurGear2)
                .ForPinionGearBoth = PinionGearBoth.Gear
                .PropertyName = "Radial_Runout"
            End With

            columnY += columnSpacingY - 0

            'Pitch_Variation Pinion
            textbox = New TextBoxKC
            ' Pitch_Variation takes 70 + 4s (170), the slot that the hidden Diameter_Tolerance row
            ' also uses.
            colSpurExpAGMA.Add(textbox)
            textbox.Visible = True
            textbox.IsReadOnly = True
            textbox.Text = ""
            textbox.Top = columnY
            textbox.Left = LeftTextbox1
            textbox.Width = widthTextbox
            textbox.Height = defaultHeight

            With textbox
                .Components.Add(DefaultGTX.objSpurGear1)
                .ForPinionGearBoth = PinionGearBoth.Pinion
                .PropertyName = "Pitch_Variation"
            End With

            'Pinion Label
            label = New LabelKC
            colSpurExpAGMA.Add(label)
            label.Text = objOptions.Language.Pitch_Variation.ToString & ":"
            label.PropertyName = "Pitch_Variation"
            label.Top = CType(columnY + 3, Int16)
            label.Left = CType(LeftTextbox1 - widthLabel, Int16)

            'Pitch_Variation Gear
            textbox = New TextBoxKC
            colSpurExpAGMA.Add(textbox)
            textbox.Visible = True
            textbox.IsReadOnly = True
            textbox.Text = ""
            textbox.Top = columnY
            textbox.Left = LeftTextbox2
            textbox.Width = widthTextbox
            textbox.Height = defaultHeight

            With textbox
                .Components.Add(DefaultGTX.objSpurGear2)
                .ForPinionGearBoth = PinionGearBoth.Gear
                .PropertyName = "Pitch_Variation"
            End With

            columnY += columnSpacingY - 0

            'Profile Pinion
            textbox = New TextBoxKC
            ' Profile takes 70 + 5s (195). Here the label and both textboxes share the plain key
            ' "Profile".
            colSpurExpAGMA.Add(textbox)
            textbox.Visible = True
            textbox.IsReadOnly = True
            textbox.Text = ""
            textbox.Top = columnY
            textbox.Left = LeftTextbox1
            textbox.Width = widthTextbox
            textbox.Height = defaultHeight

            With textbox
                .Components.Add(DefaultGTX.objSpurGear1)
                .ForPinionGearBoth = PinionGearBoth.Pinion
                .PropertyName = "Profile"
            End With

            'Pinion Label
            label = New LabelKC
            colSpurExpAGMA.Add(label)
            label.Text = objOptions.Language.Profile.ToString & ":"
            label.PropertyName = "Profile"
            label.Top = CType(columnY + 3, Int16)
            label.Left = CType(LeftTextbox1 - widthLabel, Int16)

            'Profile Gear
            textbox = New TextBoxKC
            colSpurExpAGMA.Add(textbox)
            textbox.Visible = True
            textbox.IsReadOnly = True
            textbox.Text = ""
            textbox.Top = columnY
            textbox.Left = LeftTextbox2
            textbox.Width = widthTextbox
            textbox.Height = defaultHeight

            With textbox
                .Components.Add(DefaultGTX.objSpurGear2)
                .ForPinionGearBoth = PinionGearBoth.Gear
                .PropertyName = "Profile"
            End With

            columnY += columnSpacingY - 0

            'Tooth_Alignment Pinion
            textbox = New TextBoxKC
            ' Tooth_Alignment takes 70 + 6s (220).
            colSpurExpAGMA.Add(textbox)
            textbox.Visible = True
            textbox.IsReadOnly = True
            textbox.Text = ""
            textbox.Top = columnY
            textbox.Left = LeftTextbox1
            textbox.Width = widthTextbox
            textbox.Height = defaultHeight

            With textbox
                .Components.Add(DefaultGTX.objSpurGear1)
                .ForPinionGearBoth = PinionGearBoth.Pinion
                .PropertyName = "Tooth_Alignment"
            End With

            'Pinion Label
            label = New LabelKC
            colSpurExpAGMA.Add(label)
            label.Text = objOptions.Language.Tooth_Alignment.ToString & ":"
            label.PropertyName = "Tooth_Alignment"
            label.Top = CType(columnY + 3, Int16)
            label.Left = CType(LeftTextbox1 - widthLabel, Int16)

            'Tooth_Alignment Gear
            textbox = New TextBoxKC
            colSpurExpAGMA.Add(textbox)
            textbox.Visible = True
            textbox.IsReadOnly = True
            textbox.Text = ""
            textbox.Top = columnY
            textbox.Left = LeftTextbox2
            textbox.Width = widthTextbox
            textbox.Height = defaultHeight

            With textbox
                .Components.Add(DefaultGTX.objSpurGear2)
                .ForPinionGearBoth = PinionGearBoth.Gear
                .PropertyName = "Tooth_Alignment"
            End With

            columnY += columnSpacingY - 0

            'Total_Composite Pinion
            textbox = New TextBoxKC
            ' Total_Composite takes 70 + 7s (245).
            colSpurExpAGMA.Add(textbox)
            textbox.Visible = True
            textbox.IsReadOnly = True
            textbox.Text = ""
            textbox.Top = columnY
            textbox.Left = LeftTextbox1
            textbox.Width = widthTextbox
            textbox.Height = defaultHeight

            With textbox
                .Components.Add(DefaultGTX.objSpurGear1)
                .ForPinionGearBoth = PinionGearBoth.Pinion
                .PropertyName = "Total_Composite"
            End With

            'Pinion Label
            label = New LabelKC
            colSpurExpAGMA.Add(label)
            label.Text = objOptions.Language.Total_Composite.ToString & ":"
            label.PropertyName = "Total_Composite"
            label.Top = CType(columnY + 3, Int16)
            label.Left = CType(LeftTextbox1 - widthLabel, Int16)

            'Total_Composite Gear
            textbox = New TextBoxKC
            colSpurExpAGMA.Add(textbox)
            textbox.Visible = True
            textbox.IsReadOnly = True
            textbox.Text = ""
            textbox.Top = columnY
            textbox.Left = LeftTextbox2
            textbox.Width = widthTextbox
            textbox.Height = defaultHeight

            With textbox
                .Components.Add(DefaultGTX.objSpurGear2)
                .ForPinionGearBoth = PinionGearBoth.Gear
                .PropertyName = "Total_Composite"
            End With

            columnY += columnSpacingY - 0

            'Tooth_to_Tooth_Composite Pinion
            textbox = New TextBoxKC
            ' Tooth_to_Tooth_Composite takes 70 + 8s (270).
            colSpurExpAGMA.Add(textbox)
            textbox.Visible = True
            textbox.IsReadOnly = True
            textbox.Text = ""
            textbox.Top = columnY
            textbox.Left = LeftTextbox1
            textbox.Width = widthTextbox
            textbox.Height = defaultHeight

            With textbox
                .Components.Add(DefaultGTX.objSpurGear1)
                .ForPinionGearBoth = PinionGearBoth.Pinion
                .PropertyName = "Tooth_to_Tooth_Composite"
            End With

            'Pinion Label
            label = New LabelKC
            colSpurExpAGMA.Add(label)
            label.Text = objOptions.Language.Tooth_to_Tooth_Composite.ToString & ":"
            label.PropertyName = "Tooth_to_Tooth_Composite"
            label.Top = CType(columnY + 3, Int16)
            label.Left = CType(LeftTextbox1 - widthLabel, Int16)

            'Tooth_to_Tooth_Composite Gear
            textbox = New TextBoxKC
            colSpurExpAGMA.Add(textbox)
            textbox.Visible = True
            textbox.IsReadOnly = True
            textbox.Text = ""
            textbox.Top = columnY
            textbox.Left = LeftTextbox2
            textbox.Width = widthTextbox
            textbox.Height = defaultHeight

            With textbox
                .Components.Add(DefaultGTX.objSpurGear2)
                .ForPinionGearBoth = PinionGearBoth.Gear
                .PropertyName = "Tooth_to_Tooth_Composite"
            End With

            columnY += columnSpacingY - 0

            'Tolerance_Tooth_Thickness Pinion
            textbox = New TextBoxKC
            ' Tolerance_Tooth_Thickness at 70 + 9s (295) is the last visible tolerance row.
            colSpurExpAGMA.Add(textbox)
            textbox.Visible = True
            textbox.IsReadOnly = True
            textbox.Text = ""
            textbox.Top = columnY
            textbox.Left = LeftTextbox1
            textbox.Width = widthTextbox
            textbox.Height = defaultHeight

            With textbox
                .Components.Add(DefaultGTX.objSpurGear1)
                .ForPinionGearBoth = PinionGearBoth.Pinion
                .PropertyName = "Tolerance_Tooth_Thickness"
            End With

            'Pinion Label
            label = New LabelKC
            colSpurExpAGMA.Add(label)
            label.Text = objOptions.Language.Tolerance_Tooth_Thickness.ToString & ":"
            label.PropertyName = "Tolerance_Tooth_Thickness"
            label.Top = CType(columnY + 3, Int16)
            label.Left = CType(LeftTextbox1 - widthLabel, Int16)

            'Tolerance_Tooth_Thickness Gear
            textbox = New TextBoxKC
            colSpurExpAGMA.Add(textbox)
            textbox.Visible = True
            textbox.IsReadOnly = True
            textbox.Text = ""
            textbox.Top = columnY
            textbox.Left = LeftTextbox2
            textbox.Width = widthTextbox
            textbox.Height = defaultHeight

            With textbox
                .Components.Add(DefaultGTX.objSpurGear2)
                .ForPinionGearBoth = PinionGearBoth.Gear
                .PropertyName = "Tolerance_Tooth_Thickness"
            End With

            columnY += columnSpacingY - 0
            ' Two steps leave 70 + 10s blank and put the company-standards heading at 70 + 11s
            ' (345 in the running example).
            columnY += columnSpacingY

            'Custom Company Standards
            widthTextbox = defaultWidth * 0.9
            ' Shifts the grid 56 units left of the tolerance columns. In the running example the
            ' first column moves from 200 to 144.
            PinionLeft = PinionLeft - 56
            LeftTextbox1 = PinionLeft
            ' The three columns are one box width plus 10 apart, so with a width of 90 they start
            ' at 144, 244 and 344.
            LeftTextbox2 = LeftTextbox1 + widthTextbox + 10
            Dim LeftTextbox3 As Int16 = LeftTextbox2 + widthTextbox + 10
            ' The row labels now sit 125 units left of the first column, at 144 - 125 = 19 in the
            ' running example.
            widthLabel -= 55
            'Heading
            label = New LabelKC
            colSpurExpAGMA.Add(label)

            label.Text = "Define Company Standards"
            ' Uses the same centering formula as the title at the top. Here the Double goes
            ' straight through CType, which also rounds to the nearest even integer.
            label.Left = CType(intFormWidthStandard(1) + (intFormWidthStandard(2) - intFormWidthStandard(1)) / 2 - 10, Int16)
            label.Top = CType(columnY, Int16)
            label.FontSize = 16
            label.Text_Alignment = TextAlignment.Center
            label.VisibleEnabledOnExpandedOnly = True


            'Number 1 Label
            columnY += columnSpacingY
            ' The Number_1 to Number_3 headings share one row, 70 + 12s (370), directly below the
            ' section heading.
            label = New LabelKC
            colSpurExpAGMA.Add(label)
            label.Text = objOptions.Language.Number_1.ToString
            label.PropertyName = "Number_1"
            ' Centering here uses the narrowed widthTextbox, whereas the pinion/gear headings used
            ' defaultWidth, so each number sits at its own column's middle: 144 + 45 = 189 in the
            ' running example.
            label.Left = CType(LeftTextbox1 + (widthTextbox / 2), Int16)
            label.Top = columnY
            label.FontSize = 14
            label.Text_Alignment = TextAlignment.Center

            'Number 2 Label
            label = New LabelKC
            colSpurExpAGMA.Add(label)
            label.Text = objOptions.Language.Number_2.ToString
            label.PropertyName = "Number_2"
            label.Left = CType(LeftTextbox2 + (widthTextbox / 2), Int16)
            label.Top = columnY
            label.FontSize = 14
            label.Text_Alignment = TextAlignment.Center

            'Number 3 Label
            label = New LabelKC
            colSpurExpAGMA.Add(label)
            label.Text = objOptions.Language.Number_3.ToString
            label.PropertyName = "Number_3"
            label.Left = CType(LeftTextbox3 + (widthTextbox / 2), Int16)
            label.Top = columnY
            label.FontSize = 14
            label.Text_Alignment = TextAlignment.Center


            ' Moves to the first coefficient row, 70 + 13s (395). The next three rows follow at 70
            ' + 14s to 70 + 16s.
            columnY += columnSpacingY - 0

            'CS label
            label = New LabelKC
            colSpurExpAGMA.Add(label)
            label.Text = objOptions.Language.Coefficient_Addendum.ToString & ":"
            label.PropertyName = "Coefficient_Addendum"
            label.Top = CType(columnY + 3, Int16)
            label.Left = CType(LeftTextbox1 - widthLabel, Int16)

            'CS Textbox 1
            textbox = New TextBoxKC
            colSpurExpAGMA.Add(textbox)
            textbox.Visible = True
            ' IsReadOnly = False makes the twelve company-standard textboxes (four rows by three
            ' columns) the only editable inputs this method creates. Every tolerance textbox above
            ' is read-only.
            textbox.IsReadOnly = False
            textbox.Text = ""
            textbox.Top = columnY
            textbox.Left = LeftTextbox1
            textbox.Width = widthTextbox
            textbox.Height = defaultHeight

            With textbox
                ' Company-standard boxes are tied to objOptions objects rather than to the gears
                ' and set no ForPinionGearBoth. Column 1 uses objCS1, column 2 objCS2 and column 3
                ' objCS3.
                .Components.Add(objOptions.objCS1)
                ' All three boxes in a row share this key, so only the objCS object of each column
                ' tells them apart. A row's key must therefore be spelled the same in all three
                ' boxes.
                .PropertyName = "Coefficient_Addendum"
            End With

            'CS Textbox 2
            textbox = New TextBoxKC
            colSpurExpAGMA.Add(textbox)
            textbox.Visible = True
            textbox.IsReadOnly = False
            textbox.Text = ""
            textbox.Top = columnY
            textbox.Left = LeftTextbox2
            textbox.Width = widthTextbox
            textbox.Height = defaultHeight

            With textbox
                ' The second column is tied to objOptions.objCS2 and placed at LeftTextbox2.
                .Components.Add(objOptions.objCS2)
                .PropertyName = "Coefficient_Addendum"
            End With

            'CS Textbox 3
            textbox = New TextBoxKC
            colSpurExpAGMA.Add(textbox)
            textbox.Visible = True
            textbox.IsReadOnly = False
            textbox.Text = ""
            textbox.Top = columnY
            textbox.Left = LeftTextbox3
            textbox.Width = widthTextbox
            textbox.Height = defaultHeight

            With textbox
                ' The third column is tied to objOptions.objCS3 and placed at LeftTextbox3, 344 in
                ' the running example.
                .Components.Add(objOptions.objCS3)
                .PropertyName = "Coefficient_Addendum"
            End With

            'CC label
            columnY += columnSpacingY - 0

            ' Coefficient_Clearance row at 70 + 14s (420). It follows the same three-column
            ' pattern as the addendum row.
            label = New LabelKC
            colSpurExpAGMA.Add(label)
            label.Text = objOptions.Language.Coefficient_Clearance.ToString & ":"
            label.PropertyName = "Coefficient_Clearance"
            label.Top = CType(columnY + 3, Int16)
            label.Left = CType(LeftTextbox1 - widthLabel, Int16)

            'CC Textbox 1
            textbox = New TextBoxKC
            colSpurExpAGMA.Add(textbox)
            textbox.Visible = True
            textbox.IsReadOnly = False
            textbox.Text = ""
            textbox.Top = columnY
            textbox.Left = LeftTextbox1
            textbox.Width = widthTextbox
            textbox.Height = defaultHeight

            With textbox
                ' Same objCS1 object as the addendum box above, so one company standard supplies
                ' both values through different keys.
                .Components.Add(objOptions.objCS1)
                .PropertyName = "Coefficient_Clearance"
            End With


            'CC Textbox 2
            textbox = New TextBoxKC
            colSpurExpAGMA.Add(textbox)
            textbox.Visible = True
            textbox.IsReadOnly = False
            textbox.Text = ""
            textbox.Top = columnY
            textbox.Left = LeftTextbox2
            textbox.Width = widthTextbox
            textbox.Height = defaultHeight

            With textbox
                .Components.Add(objOptions.objCS2)
                .PropertyName = "Coefficient_Clearance"
            End With


            'CC Textbox 3
            textbox = New TextBoxKC
            colSpurExpAGMA.Add(textbox)
            textbox.Visible = True
            textbox.IsReadOnly = False
            textbox.Text = ""
            textbox.Top = columnY
            textbox.Left = LeftTextbox3
            textbox.Width = widthTextbox
            textbox.Height = defaultHeight

            With textbox
                .Components.Add(objOptions.objCS3)
                .PropertyName = "Coefficient_Clearance"
            End With


            'CF label

            columnY += columnSpacingY - 0

            ' Coefficient_Fillet row at 70 + 15s (445).
            label = New LabelKC
            colSpurExpAGMA.Add(label)
            label.Text = objOptions.Language.Coefficient_Fillet.ToString & ":"
            label.PropertyName = "Coefficient_Fillet"
            label.Top = CType(columnY + 3, Int16)
            label.Left = CType(LeftTextbox1 - widthLabel, Int16)

            'CF Textbox 1
            textbox = New TextBoxKC
            colSpurExpAGMA.Add(textbox)
            textbox.Visible = True
            textbox.IsReadOnly = False
            textbox.Text = ""
            textbox.Top = columnY
            textbox.Left = LeftTextbox1
            textbox.Width = widthTextbox
            textbox.Height = defaultHeight

            With textbox
                ' The fillet value for the first standard is also read through objCS1, under the
                ' key Coefficient_Fillet.
                .Components.Add(objOptions.objCS1)
                .PropertyName = "Coefficient_Fillet"
            End With


            'CF Textbox 2
            textbox = New TextBoxKC
            colSpurExpAGMA.Add(textbox)
            textbox.Visible = True
            textbox.IsReadOnly = False
            textbox.Text = ""
            textbox.Top = columnY
            textbox.Left = LeftTextbox2
            textbox.Width = widthTextbox
            textbox.Height = defaultHeight

            With textbox
                .Components.Add(objOptions.objCS2)
                .PropertyName = "Coefficient_Fillet"
            End With



            'CF Textbox 3
            textbox = New TextBoxKC
            colSpurExpAGMA.Add(textbox)
            textbox.Visible = True
            textbox.IsReadOnly = False
            textbox.Text = ""
            textbox.Top = columnY
            textbox.Left = LeftTextbox3
            textbox.Width = widthTextbox
            textbox.Height = defaultHeight

            With textbox
                .Components.Add(objOptions.objCS3)
                .PropertyName = "Coefficient_Fillet"
            End With


            'PAN label

            columnY += columnSpacingY - 0

            ' Pressure_Angle_Normal row at 70 + 16s (470), the last editable row.
            label = New LabelKC
            colSpurExpAGMA.Add(label)
            label.Text = objOptions.Language.Pressure_Angle_Normal.ToString & ":"
            label.PropertyName = "Pressure_Angle_Normal"
            label.Top = CType(columnY + 3, Int16)
            label.Left = CType(LeftTextbox1 - widthLabel, Int16)

            'PAN Textbox 1
            textbox = New TextBoxKC
            colSpurExpAGMA.Add(textbox)
            textbox.Visible = True
            textbox.IsReadOnly = False
            textbox.Text = ""
            textbox.Top = columnY
            textbox.Left = LeftTextbox1
            textbox.Width = widthTextbox
            textbox.Height = defaultHeight

            With textbox
                .Components.Add(objOptions.objCS1)
                ' The pressure-angle key is shared across the three columns, like the other
                ' coefficient keys.
                .PropertyName = "Pressure_Angle_Normal"
            End With


            'PAN Textbox 2
            textbox = New TextBoxKC
            colSpurExpAGMA.Add(textbox)
            textbox.Visible = True
            textbox.IsReadOnly = False
            textbox.Text = ""
            textbox.Top = columnY
            textbox.Left = LeftTextbox2
            textbox.Width = widthTextbox
            textbox.Height = defaultHeight

            With textbox
                .Components.Add(objOptions.objCS2)
                .PropertyName = "Pressure_Angle_Normal"
            End With

            'PAN Textbox 3
            textbox = New TextBoxKC
            colSpurExpAGMA.Add(textbox)
            textbox.Visible = True
            textbox.IsReadOnly = False
            textbox.Text = ""
            textbox.Top = columnY
            textbox.Left = LeftTextbox3
            textbox.Width = widthTextbox
            textbox.Height = defaultHeight

            With textbox
                .Components.Add(objOptions.objCS3)
                .PropertyName = "Pressure_Angle_Normal"
            End With

            'Export Button

            columnY = CType(columnY + (columnSpacingY + 10), Int16)
            ' The button row drops columnSpacingY + 10 below the last coefficient row, ten units
            ' more than a normal step: 470 + 35 = 505 in the running example. The result is cast
            ' to Int16, so the same overflow rule applies as for Left.
            button = New ButtonTxtKC
            colSpurExpAGMA.Add(button)
            ' The PropertyName set here is replaced inside the With block below. The button ends
            ' up keyed as btnExportCompanyStandards, the same string as its UniqueName.
            button.Text1 = "Export"
            button.PropertyName = "Export_Company_Standards"
            button.Text2 = ""
            ' The button takes the narrowed widthTextbox, 90 in the running example, and a fixed
            ' height of 25.
            button.Width = widthTextbox
            button.Height = 25

            With button
                ' Both buttons are attached to objFormControls rather than to a gear or
                ' company-standard object.
                .Components.Add(objFormControls)
                .PropertyName = "btnExportCompanyStandards"
                .UniqueName = "btnExportCompanyStandards"
                ' Export sits half a defaultWidth right of the first column start: 144 + 50 = 194
                ' in the running example, so it spans 194 to 284.
                .Left = CType(LeftTextbox1 + (defaultWidth * 0.5), Int16)
                .Top = columnY
            End With

            'Import Button
            button = New ButtonTxtKC
            colSpurExpAGMA.Add(button)
            button.Text1 = "Import"
            ' As with Export, this PropertyName is overwritten in the With block, leaving
            ' btnImportCompanyStandards as both key and UniqueName.
            button.PropertyName = "Import_Company_Standards"
            button.Text2 = ""
            button.Width = widthTextbox
            button.Height = 25

            With button
                .Components.Add(objFormControls)
                .PropertyName = "btnImportCompanyStandards"
                .UniqueName = "btnImportCompanyStandards"
                ' Import is offset from the second column the same way, plus 10: 244 + 50 + 10 =
                ' 304. That leaves a 20-unit gap after Export's right edge at 284.
                .Left = CType(LeftTextbox2 + (defaultWidth * 0.5) + 10, Int16)
                .Top = columnY
            End With


            ' The two final steps leave columnY two rows below the buttons, 505 + 2s = 555 in the
            ' running example. Because columnY is shared, that value persists after the method
            ' returns.
            columnY += columnSpacingY - 0
            columnY += columnSpacingY - 0
        End Sub

End Module
