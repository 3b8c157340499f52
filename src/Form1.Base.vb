Imports System
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms
Imports System.Drawing.Printing
Imports Microsoft.VisualBasic.DateAndTime
Imports System.Math
Imports System.ComponentModel
Imports Microsoft.VisualBasic
Imports System.Runtime.Serialization.Formatters.Soap
Imports System.Runtime.Serialization.Formatters.Binary
Imports Microsoft.Win32
Imports System.Media
Imports System.Management

Partial Public Class Form1
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "

#End Region


End Class
