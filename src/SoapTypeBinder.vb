Imports System.Runtime.Serialization

''' <summary>
''' Lets a SOAP file from someone else (assembly, language, colour style, company standards) name
''' only the types that the program itself writes into it: its own classes and the few outside
''' types they hold. Any other type stops the read with a SerializationException, so a file cannot
''' make the reader build an object of its choosing.
''' </summary>
Public Class SoapTypeBinder
    Inherits SerializationBinder

    ''' <summary>
    ''' The outside types, as "type, assembly": the collections of the components and company
    ''' standards, and the fonts and colours of a style.
    ''' </summary>
    Private Shared ReadOnly strOutsideTypes() As String = {"Microsoft.VisualBasic.Collection, Microsoft.VisualBasic",
        "System.Drawing.Font, System.Drawing", "System.Drawing.FontStyle, System.Drawing",
        "System.Drawing.GraphicsUnit, System.Drawing", "System.Drawing.Color, System.Drawing"}

    ''' <summary>
    ''' Nothing for a type the file may hold, which the formatter then loads as usual. A collection
    ''' written by .NET also carries its culture (System.Globalization).
    ''' </summary>
    Public Overrides Function BindToType(ByVal assemblyName As String, ByVal typeName As String) As Type
        Dim strAssembly As String = New Reflection.AssemblyName(assemblyName).Name
        If strAssembly = GetType(SoapTypeBinder).Assembly.GetName.Name _
            OrElse Array.IndexOf(strOutsideTypes, typeName & ", " & strAssembly) >= 0 _
            OrElse (strAssembly = "mscorlib" AndAlso typeName.StartsWith("System.Globalization.")) Then
            Return Nothing
        End If
        Throw New SerializationException("The file holds a type that this program does not write: " & typeName)
    End Function
End Class
