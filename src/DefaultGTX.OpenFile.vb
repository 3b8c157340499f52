Partial Module DefaultGTX

  Public Function OpenGearTraxFile(ByVal myFileName As String) As Boolean
    'This function opens a GearTrax file

    blnOpeningFile = True
    Dim dlgRead As IO.StreamReader = Nothing
    Dim LastSlashPosition = InStrRev(myFileName, "\")
    ' Drops the folder and the last four characters, assuming a four-character extension. For
    ' example, "C:\a\Gear1.abc" gives slash position 5 and length 14-5-4=5, so the name is
    ' "Gear1". Without a backslash, reading starts at character 1.
    Dim FileNameString = Mid(myFileName, LastSlashPosition + 1, myFileName.Length - LastSlashPosition - 4) 'In case embeded gear Name is different from FileNameString Name in the Open Dialog

    Try
      dlgRead = My.Computer.FileSystem.OpenTextFileReader(myFileName)
    Catch ex As Exception
      If dlgRead IsNot Nothing Then dlgRead.Close()
      Return False
    End Try

    'Read in the file and assign to strArray
    Dim strArray(0) As String
    ' Peek returns -1 at end of stream, which ends the loop.
    While dlgRead.Peek > 1
      strArray(strArray.Length - 1) = dlgRead.ReadLine()      'ReadAll() is not supported in .NET V1.0 or V1.1

      ' Grows the array after each read, so it always ends with one unfilled element.
      ReDim Preserve strArray(strArray.Length)      'Increment size by 1 while preserving previous content
    End While
    dlgRead.Close()

    ' A file without "ProductType" on its third line skips conversion but still zooms and returns
    ' True.
    If strArray.Length > 2 AndAlso InStr(strArray(2), "ProductType") Then
      If InStr(strArray(2), "Spur/Helical") Then 'Could also be a rack or meshed set
        Dim colSpurs As Collection = ConvertGearTraxFile.OpenLegacyGearTraxSpur(strArray, FileNameString)
        ' Collection indexes start at 1.
        objSpurGear1 = CType(colSpurs(1), Spur)
        objSpurGear2 = CType(colSpurs(2), Spur)
        If Not objSpurGear1 Is Nothing Then
          objSpurGear1.Name_Component = "SpurPinion"
          objSpurGear1.Part_Color = Color.DarkRed
        End If
        If Not objSpurGear2 Is Nothing Then
          objSpurGear2.Name_Component = "SpurGear"
          objSpurGear2.Part_Color = Color.DarkBlue
        End If
        ' The converted pair takes the places (and internal names) of the spur assembly's pair.
        objSpurGear1.strName = objAPSpurGear1.strComponentName : objSpurGear2.strName = objAPSpurGear2.strComponentName
        objSpurAssy.colAssyComponents = colSpurs : objAssemblyGearTeq = objSpurAssy
        'attach GearTrax gear object to collection object.
        frmGearTrax.colGearsRedo()
        'After setting gear params update user params tab
        tabGearTraxSelectedIndex = 0
        'Method to update the tabs after form laod, file opening, or gear data entry
        UpdateTABs()
      Else
        MessageBox.Show("Only spur gear files can be converted.", "GearTrax", MessageBoxButtons.OK)
        blnOpeningFile = False
        Return False
      End If
    End If
    frmGearTrax.subZoomToFit()
    frmGearTrax.picScreen.Refresh()
    blnOpeningFile = False
    Return True
  End Function

  Public Enum SerialNumberType
    Please_Select = 0
    Use_SOLIDWORKS_serial_number = 1
    Create_a_GTXSNL_serial_number = 2
    Use_a_NetHASP = 3
    Use_a_SneakerNetHASP = 4
    Use_CAMWorks_ID = 6
    Create_a_STANDALONE_serial_number = 8
  End Enum
End Module
