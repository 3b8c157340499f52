' Supplies a type converter that lets a property grid expand an object and list its properties in
' the order set by PropertyOrderAttribute. GetProperties pairs each property name with its
' attribute's order, using 0 when the attribute is absent. It sorts the pairs through
' PropertyOrderPair.CompareTo and passes the resulting names to PropertyDescriptorCollection.Sort.
Imports System
Imports System.Collections
Imports System.ComponentModel
Namespace OrderedPropertyGrid
Public Class PropertySorter
    Inherits ExpandableObjectConverter

    Private m_SortVersion As Short

    Public Sub New()
    End Sub
    ''' <summary>
    ''' Returning True tells a property grid that this converter supplies child properties, so the
    ''' object can be expanded.
    ''' </summary>
    Public Overrides Function GetPropertiesSupported(ByVal context As ITypeDescriptorContext) As Boolean
        Return True
    End Function
    Public Overrides Function GetProperties(ByVal context As ITypeDescriptorContext, ByVal value As Object, ByVal attributes As System.Attribute()) As PropertyDescriptorCollection

        Dim pdc As PropertyDescriptorCollection = TypeDescriptor.GetProperties(value, attributes)
        Dim orderedProperties As New ArrayList()
        For Each pd As PropertyDescriptor In pdc
            Dim attr As Attribute = pd.Attributes(GetType(PropertyOrderAttribute))

            If attr IsNot Nothing Then
                Dim poa As PropertyOrderAttribute = CType(attr, PropertyOrderAttribute)
                orderedProperties.Add(New PropertyOrderPair(pd.Name, poa.Order))
            Else
                ' Unmarked properties get order 0, so they land after negative orders and before
                ' positive ones.
                orderedProperties.Add(New PropertyOrderPair(pd.Name, 0))
            End If
        Next pd
        ' Sorts by order and then by name; for example (B,1), (A,1), (C,0) become C, A, B.
        orderedProperties.Sort()

        Dim propertyNames As New ArrayList()
        For Each pop As PropertyOrderPair In orderedProperties
            propertyNames.Add(pop.Name)
        Next pop

        ' Sort(names) returns a new collection whose descriptors follow the given name order.
        Return pdc.Sort(CType(propertyNames.ToArray(GetType(String)), String()))
    End Function
End Class
<AttributeUsage(AttributeTargets.[Property])> Public Class PropertyOrderAttribute
    Inherits Attribute
    Private _order As Integer
    Public ReadOnly Property Order() As Integer
        Get
            Return _order
        End Get
    End Property
    Public Sub New(ByVal order As Integer)
        _order = order
    End Sub
End Class
Public Class PropertyOrderPair
    Implements IComparable
    Private _order As Integer
    Private _name As String
    Public ReadOnly Property Name() As String
        Get
            Return _name
        End Get
    End Property
    Public Sub New(ByVal name As String, ByVal order As Integer)
        _order = order
        _name = name
    End Sub
    ''' <summary>
    ''' Orders ascending by _order and breaks ties with String.Compare on the names; obj must be a
    ''' PropertyOrderPair or the cast throws.
    ''' </summary>
    Public Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo
        Dim otherOrder As Integer = (CType(obj, PropertyOrderPair))._order
        If otherOrder = _order Then
            Dim otherName As String = (CType(obj, PropertyOrderPair))._name
            Return [String].Compare(_name, otherName)
        ElseIf otherOrder > _order Then
            Return -1
        Else
            Return 1
        End If

    End Function
End Class

End Namespace
