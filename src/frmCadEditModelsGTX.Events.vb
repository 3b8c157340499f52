' Handles the form's lifecycle and its link-to-CAD button for editing gear models. Loading names
' the positions after the spur and bevel models, saves the program's assembly and position, and
' then links to CAD. Closing may put the saved pair back, then has the main form redo its gears.
Partial Public Class frmCadEditModelsGTX
    Inherits System.Windows.Forms.Form

    'edit for modifications to Spur Gears




    Private Sub RecalculateALL_Edit()
        RecalculateALL()
        ' After the general recalculation, each edited model is flagged to recalculate.
        mySpurRevising.Recalculate = True
        mySplineEXT.Recalculate = True
        mySplineINT.Recalculate = True
        myBevelEdit01.Recalculate = True
        myBevelEdit02.Recalculate = True

    End Sub
    Private Sub btnSpurLink_Click(sender As Object, e As EventArgs) Handles btnSpurLink.Click
        LinkToCAD()

    End Sub

    Private Sub frmCadEditModelsGTX_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' The saved pair is restored only while the second tab page is enabled.
        If tabEdit.TabPages.Item(1).Enabled = True Then
            objAssemblyGearTeq = myHoldEditAssy
            objActivePosition = myAPHold

        End If
        My.Forms.frmGearTrax.colGearsRedo()
    End Sub

    Private Sub frmCadEditModelsGTX_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        myAP.strComponentName = mySpurRevising.strName
        myAPbevel01.strComponentName = myBevelEdit01.strName
        myAPbevel02.strComponentName = myBevelEdit02.strName
        ' The second bevel position mates to the first bevel position's name.
        myAPbevel02.strMate = myAPbevel01.strName
        ' The program's assembly and position, which closing the form puts back.
        myHoldEditAssy = objAssemblyGearTeq : myAPHold = objActivePosition
        LinkToCAD()
    End Sub
End Class
