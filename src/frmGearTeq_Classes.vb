' Builds assembly note text and supplies drop-down choices for property editing. AssyPosition
' gains two methods that turn labeled values into aligned lines of a string array, one for gear
' meshes and one for spline fits. When the component does not qualify, each returns a one-element
' array holding an empty string. PositionList and ComponentList are string converters that a
' property grid queries. Each puts a fixed first entry ahead of names read from colAssyPositions
' or colGears at the moment of the query, and allows only those entries.
Imports System.Math
Imports System.Runtime.Serialization.Formatters.Soap
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Security.Permissions
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Windows.Forms.Design

#Region " AssyPosition Class"

Partial Public Class AssyPosition

    Public Enum Balance
        General_applications = 0
        Approx_equal_of_bending_strength_factors = 1
        Approx_equal_of_ratios_of_sliding_or_slide_roll = 2
    End Enum

    ''' <summary>
    ''' Fills thirteen lines only for a Spur component mated as a gear that has a parent. Otherwise
    ''' it returns the single empty entry, so callers can always index element 0.
    ''' </summary>
    Public Function GetAssemblyNoteText() As String()
        Dim strText() As String = {""}

        If TypeOf objComponent Is Spur AndAlso intMateType = MateType.Gear Then
            ' Each label is padded to 37 characters before CadCase, so the values start in one
            ' column. For example, "HPSTC:" (6 characters) gets 31 trailing spaces.
            Dim maxLength As Short = 37
            ' The mating gear is the parent component, and a missing parent means there is no mesh
            ' to describe.
            Dim objMatingGear As Object = Me.objComponentParent
            If objMatingGear Is Nothing Then Return strText

            ' Grows the array to indices 0 through 12. Preserve keeps the empty first element,
            ' which the next line overwrites.
            ReDim Preserve strText(12)

            strText(0) = CadCase("Center Distance:".PadRight(maxLength)) & Center_Distance_Actual
            strText(1) = CadCase("Pressure Angle Working:".PadRight(maxLength)) & Pressure_Angle_Working
            strText(2) = CadCase("Diameter Pitch Operating:".PadRight(maxLength)) & Diameter_Pitch_Operating
            strText(3) = CadCase("Diameter Start of Active Profile:".PadRight(maxLength)) & Diameter_Start_of_Active_Profile
            strText(4) = CadCase("Contact Ratio:".PadRight(maxLength)) & Contact_Ratio
            strText(5) = CadCase("Contact Length Approach:".PadRight(maxLength)) & Contact_Length_Approach
            strText(6) = CadCase("Contact Length Recess:".PadRight(maxLength)) & Contact_Length_Recess
            strText(7) = CadCase("Contact Ratio Total:".PadRight(maxLength)) & Contact_Ratio_Total
            strText(8) = CadCase("Contact Ratio Face:".PadRight(maxLength)) & Contact_Ratio_Face
            strText(9) = CadCase("HPSTC:".PadRight(maxLength)) & HPSTC
            strText(10) = CadCase("LPSTC:".PadRight(maxLength)) & LPSTC
            strText(11) = CadCase("Working Depth:".PadRight(maxLength)) & Working_Depth
            ' Name_Component is resolved late-bound because objMatingGear is typed Object.
            strText(12) = CadCase("Mating Gear:".PadRight(maxLength)) + objMatingGear.Name_Component
        End If

        Return strText
    End Function

    Public Function GetSplineAssemblyNoteText() As String()
        Dim strText() As String = {""}

        ' Any spline, external or internal, yields four clearance lines, and no mate type is
        ' checked.
        If TypeOf objComponent Is SplineExternal Or TypeOf objComponent Is SplineInternal Then
            Dim maxLength As Short = 37

            ReDim Preserve strText(3)

            strText(0) = CadCase("Clearance Actual Maximum:".PadRight(maxLength)) & Clearance_Actual_Maximum
            strText(1) = CadCase("Clearance Actual Minimum:".PadRight(maxLength)) & Clearance_Actual_Minimum
            strText(2) = CadCase("Clearance Effective Maximum:".PadRight(maxLength)) & Clearance_Effective_Maximum
            strText(3) = CadCase("Clearance Effective Minimum:".PadRight(maxLength)) & Clearance_Effective_Minimum
        End If

        Return strText
    End Function

End Class

#End Region

#Region " List Classes "

<System.Serializable()>
Public Class PositionList
    Inherits System.ComponentModel.StringConverter

    Public Overloads Overrides Function GetStandardValuesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
        Return True
    End Function

    Public Overloads Overrides Function GetStandardValues(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.ComponentModel.TypeConverter.StandardValuesCollection
        ' The array is sized Count + 1, so slot 0 holds "None" and positions fill slots 1 to
        ' Count. With 3 positions the array has 4 entries, and p advances from 1 to 4.
        Dim p As Integer = 1
        Dim values() As String = {0}
        ReDim values(0 To objAssemblyGearTeq.colAssyPositions.Count)
        values(0) = "None"
        For Each objAssyPosition As AssyPosition In objAssemblyGearTeq.colAssyPositions
            values(p) = objAssyPosition.strName
            p += 1
        Next
        Return New System.ComponentModel.TypeConverter.StandardValuesCollection(values)
    End Function

    ''' <summary>
    ''' Returning True limits the edited value to the listed entries, so free text cannot be typed.
    ''' </summary>
    Public Overloads Overrides Function GetStandardValuesExclusive(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
        Return True
    End Function

End Class

<System.Serializable()>
Public Class ComponentList
    Inherits System.ComponentModel.StringConverter

    Public Overloads Overrides Function GetStandardValuesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
        Return True
    End Function

    Public Overloads Overrides Function GetStandardValues(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.ComponentModel.TypeConverter.StandardValuesCollection
        Dim p As Integer = 1
        Dim values() As String = {0}
        ' Uses the same layout: slot 0 offers "<add new component>" and each item in colGears
        ' follows in order.
        ReDim values(0 To colGears.Count)
        values(0) = "<add new component>"
        For Each gObject As Object In colGears
            ' strName is read late-bound from each element, since the elements are typed Object.
            values(p) = gObject.strName
            p += 1
        Next
        Return New System.ComponentModel.TypeConverter.StandardValuesCollection(values)
    End Function

    Public Overloads Overrides Function GetStandardValuesExclusive(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
        Return True
    End Function

End Class

#End Region
