''' <summary>
''' File name of the planet carrier.
''' </summary>
Partial Public Class PlanetCarrier

    ''' <summary>The carrier's name without folder or extension, used as its part file name.</summary>
    <System.ComponentModel.Browsable(False)> Public ReadOnly Property strNameFromFullPathName As String
        Get
            Return System.IO.Path.GetFileNameWithoutExtension(Replace(strName, "\", "/"))
        End Get
    End Property

End Class
