''' <summary>
''' Stores one recorded change as a property name and value held as strings, a KC_Types category and
''' a collection of components, with no logic beyond getting and setting them.
''' </summary>
Public Class UndoRedoItem
    Private m_strPropertyName As String
    Private m_strPropertyValue As String
    ''' <summary>
    ''' Starts as an empty collection, so Components is never Nothing unless a caller assigns
    ''' Nothing.
    ''' </summary>
    Private m_colComponents As New Collection
    Private m_UndoType As KC_Types

    Public Property Components() As Collection
        Get
            Return m_colComponents
        End Get
        Set(colSet As Collection)
            ' Keeps the caller's collection reference rather than a copy, so later edits from
            ' either side show through Components.
            m_colComponents = colSet
        End Set
    End Property

    Public Property UndoType() As KC_Types
        Get
            Return m_UndoType
        End Get
        Set(utSet As KC_Types)
            m_UndoType = utSet
        End Set
    End Property

    Public Property strPropertyName() As String
        Get
            Return m_strPropertyName
        End Get
        Set(ByVal strSet As String)
            m_strPropertyName = strSet
        End Set
    End Property

    Public Property strPropertyValue() As String
        Get
            Return m_strPropertyValue
        End Get
        Set(ByVal strSet As String)
            m_strPropertyValue = strSet
        End Set
    End Property

End Class
