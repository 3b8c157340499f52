Imports System.ComponentModel

Partial Class frmCadEditModelsGTX
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Private mySpurRevising As Spur = New Spur("mySpur")

    '---Assembly to be used for 3D changes---
    Private myAP As AssyPosition = New AssyPosition("myAssy")

    Private mySplineEXT As SplineExternal = New SplineExternal("mySplineEXT")
    Private mySplineINT As SplineInternal = New SplineInternal("mySplineINT")
    Private myBevelEditAssy As AssemblyGTX = New AssemblyGTX
    Private myHoldEditAssy As AssemblyGTX = New AssemblyGTX
    Private myAPbevel01 As AssyPosition = New AssyPosition("myBevelAssy01")
    Private myAPbevel02 As AssyPosition = New AssyPosition("myBevelAssy02")
    Public myBevelEdit01 As Bevel = New Bevel("myBevelEdit01")
    Public myBevelEdit02 As Bevel = New Bevel("myBevelEdit02")

    Private strName As String = ""
    Private strActivePartName As String = ""
    Private blnLegacy As Boolean = False
    Private strInternalIDEdit As String = ""
End Class
