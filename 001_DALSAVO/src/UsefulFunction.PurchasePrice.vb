' Computes the purchase price from the net total on GfSGForm plus the kitchen, appliance and
' accessory supplements held in shared module values, ignoring negative supplements, and stores it
' in GdPurchasePrice. Those supplement values and both forms must be set before the call; it also
' updates dCoefANetAcc.
Imports System
Imports System.Data.SqlClient

Partial Module UsefulFunction
	Public Sub CalculatePurchasePrice()

        ' CDbl throws if the text box is empty or not numeric.
        Dim dNetCuisSG As Double = CDbl(GfSGForm.TotalNet_TBX.Text)
		Dim dSuppCuis As Double

        If GfForm.WTSet_CHB.CheckState = CheckState.Unchecked Then
            If GdSupplementKitchen > 0 Then
                dSuppCuis = GdSupplementKitchen
            Else
                dSuppCuis = 0
            End If
        ElseIf GfForm.WTSet_CHB.CheckState = CheckState.Checked Then
            If ((-1) * GdSupplementKitchen - GdSupplementWorkTop > 0) And (GdSupplementKitchen <= 0 And GdSupplementWorkTop <= 0) Then
                dSuppCuis = 0
            ElseIf (-1) * GdSupplementKitchen - GdSupplementWorkTop > 0 And GdSupplementKitchen <= 0 And GdSupplementWorkTop > 0 Then
                dSuppCuis = 0
            ElseIf (-1) * GdSupplementKitchen - GdSupplementWorkTop <= 0 And GdSupplementKitchen > 0 And GdSupplementWorkTop <= 0 Then
                dSuppCuis = Math.Abs(GdSupplementKitchen)
            ElseIf (-1) * GdSupplementKitchen - GdSupplementWorkTop > 0 And GdSupplementKitchen > 0 And GdSupplementWorkTop <= 0 Then
                dSuppCuis = Math.Abs(GdSupplementKitchen)
            ElseIf (-1) * GdSupplementKitchen - GdSupplementWorkTop <= 0 And GdSupplementKitchen <= 0 And GdSupplementWorkTop > 0 Then
                dSuppCuis = Math.Abs((-1) * GdSupplementKitchen - GdSupplementWorkTop)
            ElseIf (-1) * GdSupplementKitchen - GdSupplementWorkTop <= 0 And GdSupplementKitchen > 0 And GdSupplementWorkTop > 0 Then
                dSuppCuis = Math.Abs((-1) * GdSupplementKitchen - GdSupplementWorkTop)
            End If
        End If


        Dim dSuppElect As Double
        If GdSupplementAppliance > 0 Then
            dSuppElect = GdSupplementAppliance
        Else
            dSuppElect = 0
        End If

        ' Turns the percentage into a multiplier, so 15 gives 0.85.
        dCoefANetAcc = Math.Round(1 - CDbl(GfSGForm.RemNet_TBX.Text) * 0.01, 2)
        Dim dSuppAcc As Double
        If GdSupplementAccessorie > 0 Then
            dSuppAcc = GdSupplementAccessorie
        Else
            dSuppAcc = 0
        End If

        GdPurchasePrice = dNetCuisSG + dSuppCuis + dSuppElect + dSuppAcc
	End Sub
End Module
