''' <summary>
''' Settings of the current price list: gross and net discount, sales coefficient and the set
''' proposed by default. The values live in space.ini; the boxes are read back from it on load and
''' on cancel.
''' </summary>
Public Class Sg_Form

    Private Sub Sg_Form_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ReadDisplayCalculateSetting()
        ReadDefaultSelectionSetFromSpace()
    End Sub

    Private Sub Setting_TBX_Leave(sender As Object, e As EventArgs) Handles RemBrut_TBX.Leave, RemNet_TBX.Leave, CoefVenteSet_TBX.Leave
        CalculateSetting()
    End Sub

    Private Sub OkSetting_BTN_Click(sender As Object, e As EventArgs) Handles OkSetting_BTN.Click
        WriteSettingInSpace(RemBrut_TBX.Text, RemNet_TBX.Text, CoefVenteSet_TBX.Text)
        WriteDefaultSelectionSetInSpace()

        ' The main window shows the prices again with the new settings when a price list is loaded.
        If GsCSVtextFile.Length > 0 Then
            PriceCalculation()
            NLoadSetListInForm(GsCSVtextFile, GetCoefABrut(), GetCoefANetAcc(), GetCoefANetApp(), GetCoefCVente())
            DisplayValue(GiSessionId, GsSetRef, GsSetPrice, GdDiffSave, GetCoefABrut(), GetCoefANetAcc(), GetCoefANetApp(), GetCoefCVente())
            NDisplayValue(GiSessionId, GsSetRef, GsSetPrice, GdDiffSave, GetCoefABrut(), GetCoefANetAcc(), GetCoefANetApp(), GetCoefCVente())
        End If
    End Sub

    Private Sub Sg_Form_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Cancel or the close box: the boxes are read back from space.ini, so nothing typed is kept.
        If DialogResult <> DialogResult.OK Then
            ReadDisplayCalculateSetting()
            ReadDefaultSelectionSetFromSpace()
        End If
    End Sub
End Class
