Imports System.ComponentModel
Imports GearTrax.OrderedPropertyGrid

''' <summary>The property grids list a component's properties through PropertySorter.</summary>
Public Class PropertyGridTests

    ''' <summary>
    ''' The TypeConverter attribute names PropertySorter as Sample's converter.
    ''' </summary>
    <TypeConverter(GetType(PropertySorter))>
    Public Class Sample
        <PropertyOrder(2)> Public Property Beta As Integer
        <PropertyOrder(1)> Public Property Zeta As Integer
        ''' <summary>
        ''' Alpha has no order, and the expected list places it after Omega's -1 and before Zeta's
        ''' 1.
        ''' </summary>
        Public Property Alpha As Integer
        <PropertyOrder(-1)> Public Property Omega As Integer
        ''' <summary>
        ''' Aleph and Beta share order 2, so their names break the tie and Aleph comes first.
        ''' </summary>
        <PropertyOrder(2)> Public Property Aleph As Integer
    End Class

    <Fact>
    Public Sub PropertiesFollowTheirOrderThenTheirName()
        Dim sorter As New PropertySorter
        ' The context and attribute filter are passed as Nothing.
        Dim names = sorter.GetProperties(Nothing, New Sample, Nothing).Cast(Of PropertyDescriptor).Select(Function(p) p.Name)
        Assert.Equal({"Omega", "Alpha", "Zeta", "Aleph", "Beta"}, names.ToArray())
    End Sub
End Class
