Imports System.ComponentModel

Partial Public Class CycloidalSet
    Private m_strPath As String = ""

    ''' <summary>
    ''' Folder the CAD files of the component are written to; empty until one is chosen.
    ''' </summary>
    <Browsable(False)>
    Public Property strPath() As String
        Get
            Return m_strPath
        End Get
        Set(ByVal value As String)
            m_strPath = value
        End Set
    End Property
End Class
