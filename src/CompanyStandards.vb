''' <summary>
''' The set of company standards written to and read from an .xml file. Items is 1-based: items
''' 1, 2 and 3 are the options' objCS1, objCS2 and objCS3.
''' </summary>
<Serializable()> Public Class CompanyStandards
    Public Items As New Collection
End Class
