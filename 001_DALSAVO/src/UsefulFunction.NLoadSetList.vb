' Fills the NSETLIST grid with the sets whose price-group and model columns in the CSV lines match
' the scene's GsGP and GsCMP. For each match it stores the price and point columns in the
' module-level GsSetList arrays, which share an index with the grid rows. It then computes a
' quoted total and the kitchen (DM) and appliance (DE) differences from the point values, the
' purchase coefficients and the module-level HT amounts. The WTSet checkbox decides whether
' worktop points and the worktop HT amount enter that calculation. Afterwards the rows are sorted
' by quoted total, a localized "None" row is put on top, and one row is flagged by
' NFlagBestSetInDGV or NFlagCheapestSetInDGV. GdKitchenHTSet, GdWorkTopHTSet, GdApplianceHTSet and
' GdAccessorieHTSet must be set before the call, and GdSupplKitchen and GdSupplWorkTop are written
' as side effects.
Imports KD.SDK
Imports System.Windows
Imports System.Drawing


Imports System.IO

Partial Module UsefulFunction

    'Load list price in Set form
    Public Sub NLoadSetListInForm(ByVal sInputFile() As String, dCoefABrut As Double, dCoefANetAcc As Double, dCoefANetApp As Double, decCvente As Double)

        Dim sSetRef As String = ""
        ' sSetGroupP and sSetCodeM are overwritten for every CSV line, matching or not, so after
        ' the loop they hold the last line's values; the empty-list message at the end chooses its
        ' wording from them.
        Dim sSetGroupP As String = ""
        Dim sSetCodeM As String = ""
        Dim dSetPri As Double

        Dim dMaxSetDiscount As Double
        Dim dUnUsedSetDiscount As Double
        Dim dUsedSetDiscount As Double
        Dim dTotSetElement As Double
        Dim dSetDiscount As Double
        Dim dTotAmountEstimate As Double

        Dim dApplianceDiscount As Double
        Dim dApplianceDiscountRed As Double
        Dim dAccessorieDiscount As Double
        Dim dAccessorieDiscountRed As Double
        Dim dKitchenDiscount As Double
        Dim dKitchenDiscountRed As Double
        Dim dWorkTopDiscountRed As Double

        Dim dSaleRemNet As Double
        Dim dNetSaleCoef As Double

        Dim dP_VALUE_KIT As Double
        Dim dP_VALUE_ACC As Double
        Dim dP_VALUE_APP As Double

        ' Reference of row 0 after sorting, that is the cheapest set. It stays empty when no line
        ' matches or when the sort throws, and it is what NFlagCheapestSetInDGV receives.
        Dim sLastProcessedSetRef As String = String.Empty
        ' Number of matches so far: both the grid row being filled and the index into every
        ' GsSetList array.
        Dim iCnt As Integer

        ' -- Load Set List Data In Form -- '
        ReDim GsSetListPrice(sInputFile.Length)
        ' ReDim without Preserve discards the previous call's data. ReDim(n) gives n+1 slots, so
        ' every matching line gets a slot, and slots after the last match stay Nothing.
        ReDim GsSetListAmountPointKitchen(sInputFile.Length)
        ReDim GsSetListAmountPointWorkTop(sInputFile.Length)
        ReDim GsSetListAmountPointAppliance(sInputFile.Length)
        ReDim GsSetListAmountPointAccessorie(sInputFile.Length)

        ReDim GsSetListAmountKitchen(sInputFile.Length)
        ReDim GsSetListAmountWorkTop(sInputFile.Length)
        ReDim GsSetListAmountAppliance(sInputFile.Length)
        ReDim GsSetListAmountAccessorie(sInputFile.Length)

        iCnt = 0

        ' The point is swapped for the current culture's decimal separator before CDbl.
        dP_VALUE_KIT = CDbl(GsPointValueKit.Replace(".", GsDecimalSeparator))
        dP_VALUE_ACC = CDbl(GsPointValueAcc.Replace(".", GsDecimalSeparator))
        dP_VALUE_APP = CDbl(GsPointValueApp.Replace(".", GsDecimalSeparator))

        ' Setting the count to one clears the previous list. That one row takes the first match,
        ' and each match then appends one more row, so a spare trailing row exists until it is
        ' removed after the loop.
        GfForm.NSETLIST_DGV.RowCount = 1

        ' -- Get GP & CMP -- '

        If GsGP = "" Then

            ' The scene is read only when the value is empty, so a value from an earlier call is
            ' kept. Any exception leaves it empty, and then no line can match, because empty group
            ' or model values are rejected below.
            Try
                Dim kdKeyScnSetPriceGroup As New Parameter("GsGP", "KeyScnSetPriceGroup")
                GsGP = GoScene.SceneGetCustomInfo(GiSessionId, "KeyScnSetPriceGroup")
            Catch ex As Exception
            End Try

        End If

        If GsCMP = "" Then
            Try
                Dim kdKeyScnSetCodeModel As New Parameter("GsCMP", "KeyScnSetCodeModel")
                GsCMP = GoScene.SceneGetCustomInfo(GiSessionId, "KeyScnSetCodeModel")
            Catch ex As Exception
            End Try
        End If

        For Each sSetListElement As String In sInputFile

            sSetGroupP = GetStringFromListPosition(sSetListElement, CSV_COL_GROUP_MODEL_SET)
            sSetCodeM = GetStringFromListPosition(sSetListElement, CSV_COL_MODEL_SET)
            ' A line is kept only when both columns equal the scene values and neither is empty.
            ' For example, GsGP "A" with a line group of "A" but a different model code skips the
            ' line.
            If sSetGroupP = GsGP And sSetCodeM = GsCMP And sSetGroupP <> "" And sSetCodeM <> "" Then

                ' The values are kept as strings and converted with CDbl at each use, so a
                ' non-numeric cell throws an exception that this method does not catch.
                GsSetListPrice(iCnt) = GetStringFromListPosition(sSetListElement, CSV_COL_PRICE_SET)

                GsSetListAmountPointKitchen(iCnt) = GetStringFromListPosition(sSetListElement, CSV_COL_KITCHEN_POINT_SET)
                GsSetListAmountPointWorkTop(iCnt) = GetStringFromListPosition(sSetListElement, CSV_COL_WORKTOP_POINT_SET)
                GsSetListAmountPointAppliance(iCnt) = GetStringFromListPosition(sSetListElement, CSV_COL_APPLIANCE_POINT_SET)
                GsSetListAmountPointAccessorie(iCnt) = GetStringFromListPosition(sSetListElement, CSV_COL_ACCESSORIE_POINT_SET)

                GsSetListAmountKitchen(iCnt) = GetStringFromListPosition(sSetListElement, CSV_COL_KITCHEN_PRICE_SET)
                GsSetListAmountWorkTop(iCnt) = GetStringFromListPosition(sSetListElement, CSV_COL_WORKTOP_PRICE_SET)
                GsSetListAmountAppliance(iCnt) = GetStringFromListPosition(sSetListElement, CSV_COL_APPLIANCE_PRICE_SET)
                GsSetListAmountAccessorie(iCnt) = GetStringFromListPosition(sSetListElement, CSV_COL_ACCESSORIE_PRICE_SET)

                ' Appends the row the next match will use; the current match writes into the row
                ' already at index iCnt.
                GfForm.NSETLIST_DGV.Rows.Add(1)

                sSetRef = GetStringFromListPosition(sSetListElement, CSV_COL_REF_SET)

                ' Only the text before the first underscore goes into the grid; the full reference
                ' appears only in the debug message.
                Dim sSetListPartialInfo() As String = Split(sSetRef, "_")

                ' -- Get Info From CSV File -- '
                GfForm.NSETLIST_DGV.Item(DGV_COL_REF_SET, iCnt).Value = sSetListPartialInfo(0)

                ' -- Compute Remise (For Appliance or Accoesorie) -- '
                dSaleRemNet = decCvente * Convert.ToDouble(GfSGForm.RemNet_TBX.Text)
                dNetSaleCoef = decCvente - dSaleRemNet * 0.01
                ' With that coefficient, a list price of 1000 gives dSetPri 1800.
                dSetPri = Math.Round(Convert.ToDouble(GsSetListPrice(iCnt)) * dNetSaleCoef, 2)


                ' -- ATTENTION : FAIRE LA DIFFERENCE ENTRE KIT = 0 ET < 0 : Si Kit = 0 Alors Tester Accesorie et appliance sinon NE PAS LE FAIRE -- '

                If GfForm.WTSet_CHB.CheckState = CheckState.Unchecked Then
                    ' Each family's points are valued at its point value, its purchase coefficient
                    ' and decCvente, rounded to 2 decimals each, then summed, and the set price is
                    ' subtracted. For example, 1000 kitchen points at value 1.5, coefficient 0.5
                    ' and decCvente 2 give 1500 for the kitchen part.
                    dMaxSetDiscount = Math.Round(CDbl(GsSetListAmountPointKitchen(iCnt)) * dP_VALUE_KIT * dCoefABrut * decCvente, 2) +
                                      Math.Round(CDbl(GsSetListAmountPointAppliance(iCnt)) * dP_VALUE_APP * dCoefANetApp * decCvente, 2) +
                                      Math.Round(CDbl(GsSetListAmountPointAccessorie(iCnt)) * dP_VALUE_ACC * dCoefANetAcc * decCvente, 2) - dSetPri

                    ' Kitchen allowance minus the kitchen HT amount at the same coefficients. With
                    ' a 1500 allowance, GdKitchenHTSet 1600 gives -100, and 1400 gives +100.
                    Dim dSetRemForKitWithWT As Double = Math.Round(CDbl(GsSetListAmountPointKitchen(iCnt)) * dP_VALUE_KIT * dCoefABrut * decCvente - GdKitchenHTSet * dCoefABrut * decCvente, 2)

                    ' A negative result is shown as a positive amount in the default colour. Zero
                    ' or positive is shown in red and kept as dKitchenDiscountRed, which later
                    ' counts as unused discount.
                    If dSetRemForKitWithWT < 0 Then

                        dKitchenDiscountRed = 0
                        dKitchenDiscount = Math.Abs(dSetRemForKitWithWT)
                        GfForm.NSETLIST_DGV.Item(DGV_COL_DM_SET, iCnt).Value = dKitchenDiscount
                    Else

                        dKitchenDiscountRed = dSetRemForKitWithWT
                        dKitchenDiscount = 0

                        GfForm.NSETLIST_DGV.Item(DGV_COL_DM_SET, iCnt).Value = dKitchenDiscountRed
                        GfForm.NSETLIST_DGV.Item(DGV_COL_DM_SET, iCnt).Style.ForeColor = Color.Red

                    End If

                ElseIf GfForm.WTSet_CHB.CheckState = CheckState.Checked Then
                    ' Worktop points are valued with the kitchen point value and the brut
                    ' coefficient, the same as kitchen points.
                    dMaxSetDiscount = Math.Round(CDbl(GsSetListAmountPointKitchen(iCnt)) * dP_VALUE_KIT * dCoefABrut * decCvente, 2) +
                                      Math.Round(CDbl(GsSetListAmountPointAppliance(iCnt)) * dP_VALUE_APP * dCoefANetApp * decCvente, 2) +
                                      Math.Round(CDbl(GsSetListAmountPointAccessorie(iCnt)) * dP_VALUE_ACC * dCoefANetAcc * decCvente, 2) +
                                      Math.Round(CDbl(GsSetListAmountPointWorkTop(iCnt)) * dP_VALUE_KIT * dCoefABrut * decCvente, 2) - dSetPri

                    ' In this branch the kitchen is measured against the kitchen HT amount less
                    ' the worktop HT amount, and dKitchenDiscount is always zero.
                    dKitchenDiscount = 0
                    ' For example, a 1500 allowance with kitchen HT 1600 and worktop HT 300 (both
                    ' at coefficient 0.5 and decCvente 2) gives 1500 - (1600 - 300) = 200.
                    dKitchenDiscountRed = Math.Round(CDbl(GsSetListAmountPointKitchen(iCnt)) * dP_VALUE_KIT * dCoefABrut * decCvente -
                                                     (GdKitchenHTSet * dCoefABrut * decCvente - GdWorkTopHTSet * dCoefABrut * decCvente), 2)

                    ' The same difference with the opposite sign, stored at module level so it
                    ' outlives this call; the total below reads it.
                    GdSupplKitchen = Math.Round(GdKitchenHTSet * dCoefABrut * decCvente - GdWorkTopHTSet * dCoefABrut * decCvente -
                                                CDbl(GsSetListAmountPointKitchen(iCnt)) * dP_VALUE_KIT * dCoefABrut * decCvente, 2)

                    ' ---- ' 

                    Dim dWorkTopRemWithKit As Double = Math.Round(CDbl(GsSetListAmountPointWorkTop(iCnt)) * dP_VALUE_KIT * dCoefABrut * decCvente -
                                                     GdWorkTopHTSet * dCoefABrut * decCvente, 2)

                    ' Worktop surplus with the opposite sign of dWorkTopRemWithKit, also stored at
                    ' module level.
                    GdSupplWorkTop = Math.Round(GdWorkTopHTSet * dCoefABrut * decCvente - CDbl(GsSetListAmountPointWorkTop(iCnt)) * dP_VALUE_KIT * dCoefABrut * decCvente, 2)

                    ' The DM cell shows kitchen and worktop together: the absolute value when
                    ' negative, otherwise the value in red.
                    Dim dSetRemForWorkTopWithKit As Double = dKitchenDiscountRed + dWorkTopRemWithKit

                    If dSetRemForWorkTopWithKit < 0 Then
                        GfForm.NSETLIST_DGV.Item(DGV_COL_DM_SET, iCnt).Value = Math.Abs(dSetRemForWorkTopWithKit)
                    Else
                        GfForm.NSETLIST_DGV.Item(DGV_COL_DM_SET, iCnt).Value = dSetRemForWorkTopWithKit
                        GfForm.NSETLIST_DGV.Item(DGV_COL_DM_SET, iCnt).Style.ForeColor = Color.Red
                    End If

                End If


                ' -- ATTENTION : FAIRE LA DIFFERENCE ENTRE KIT = 0 ET < 0 : Si Kit = 0 Alors Tester Accesorie et appliance sinon NE PAS LE FAIRE -- '

                dApplianceDiscount = Math.Round(CDbl(GsSetListAmountPointAppliance(iCnt)) * dP_VALUE_APP * dCoefANetApp * decCvente - GdApplianceHTSet * dCoefANetApp * decCvente, 2)

                ' Same sign rule as the kitchen, written to the DE column: negative is shown as a
                ' positive value, zero or positive is shown in red and counted as unused.
                If dApplianceDiscount < 0 Then
                    dApplianceDiscountRed = 0
                    dApplianceDiscount = Math.Abs(dApplianceDiscount)
                    GfForm.NSETLIST_DGV.Item(DGV_COL_DE_SET, iCnt).Value = dApplianceDiscount
                Else
                    dApplianceDiscountRed = dApplianceDiscount
                    dApplianceDiscount = 0
                    GfForm.NSETLIST_DGV.Item(DGV_COL_DE_SET, iCnt).Value = dApplianceDiscountRed
                    GfForm.NSETLIST_DGV.Item(DGV_COL_DE_SET, iCnt).Style.ForeColor = Color.Red
                End If

                ' Accessories get no grid column; only the non-negative remainder,
                ' dAccessorieDiscountRed, affects the total through the unused discount.
                dAccessorieDiscount = Math.Round(CDbl(GsSetListAmountPointAccessorie(iCnt)) * dP_VALUE_ACC * dCoefANetAcc * decCvente - GdAccessorieHTSet * dCoefANetAcc * decCvente, 2)

                If dAccessorieDiscount < 0 Then
                    dAccessorieDiscountRed = 0
                    dAccessorieDiscount = Math.Abs(dAccessorieDiscount)
                Else
                    dAccessorieDiscountRed = dAccessorieDiscount
                    dAccessorieDiscount = 0
                End If
                ' ---- '

                ' -- Add The Set Item In Form -- '

                If GfForm.WTSet_CHB.CheckState = CheckState.Unchecked Then

                    ' Estimate = HT total - (max discount - unused discount). For example, a 1000
                    ' maximum with 150 unused gives 850 used, and a 3000 HT total gives an
                    ' estimate of 2150.
                    dUnUsedSetDiscount = dKitchenDiscountRed + dAccessorieDiscountRed + dApplianceDiscountRed
                    dUsedSetDiscount = dMaxSetDiscount - dUnUsedSetDiscount

                    dTotSetElement = Math.Round(GdKitchenHTSet * dCoefABrut * decCvente + GdAccessorieHTSet * dCoefANetAcc * decCvente + GdApplianceHTSet * dCoefANetApp * decCvente, 2)
                    dSetDiscount = dUsedSetDiscount
                    dTotAmountEstimate = dTotSetElement - dSetDiscount

                ElseIf GfForm.WTSet_CHB.CheckState = CheckState.Checked Then

                    ' Equals the kitchen remainder plus the worktop remainder, since both
                    ' supplements carry the opposite sign.
                    Dim dSumSupl As Double = -GdSupplKitchen - GdSupplWorkTop

                    ' For finite values each sign combination reaches exactly one branch. Both
                    ' supplements at or below zero, for example K -30 and W -20, give S 50 and a
                    ' worktop remainder of 50. K -30 and W 10 give S 20 and a remainder of 20.
                    If dSumSupl >= 0 And GdSupplKitchen <= 0 And GdSupplWorkTop <= 0 Then
                        dWorkTopDiscountRed = Math.Abs(dSumSupl)
                        dSumSupl = 0
                    ElseIf dSumSupl > 0 And GdSupplKitchen <= 0 And GdSupplWorkTop > 0 Then
                        dWorkTopDiscountRed = Math.Abs(dSumSupl)
                        dSumSupl = 0
                    ElseIf dSumSupl <= 0 And GdSupplKitchen > 0 And GdSupplWorkTop <= 0 Then
                        dWorkTopDiscountRed = Math.Abs(GdSupplWorkTop)
                        dSumSupl = Math.Abs(GdSupplKitchen)
                    ElseIf dSumSupl > 0 And GdSupplKitchen > 0 And GdSupplWorkTop <= 0 Then
                        dWorkTopDiscountRed = Math.Abs(GdSupplWorkTop)
                        dSumSupl = Math.Abs(GdSupplKitchen)
                    ElseIf dSumSupl <= 0 And GdSupplKitchen <= 0 And GdSupplWorkTop > 0 Then
                        dWorkTopDiscountRed = 0
                        dSumSupl = Math.Abs(dSumSupl)
                    ElseIf dSumSupl <= 0 And GdSupplKitchen > 0 And GdSupplWorkTop > 0 Then
                        dWorkTopDiscountRed = 0
                        dSumSupl = Math.Abs(dSumSupl)
                    End If

                    ' The worktop remainder takes the place of the kitchen remainder used when the
                    ' checkbox is unchecked.
                    dUnUsedSetDiscount = dWorkTopDiscountRed + dAccessorieDiscountRed + dApplianceDiscountRed
                    dUsedSetDiscount = dMaxSetDiscount - dUnUsedSetDiscount

                    ' The HT total sums kitchen, accessory and appliance only; the worktop HT
                    ' amount enters only through the discount figures.
                    dTotSetElement = Math.Round(GdKitchenHTSet * dCoefABrut * decCvente + GdAccessorieHTSet * dCoefANetAcc * decCvente + GdApplianceHTSet * dCoefANetApp * decCvente, 2)
                    dSetDiscount = dUsedSetDiscount
                    dTotAmountEstimate = dTotSetElement - dSetDiscount

                End If

                ' PA converts the estimate back by decCvente, for example 2150 / 2 = 1075; PV is
                ' the estimate itself.
                GfForm.NSETLIST_DGV(DGV_COL_PA_SET, iCnt).Value = Math.Round(dTotAmountEstimate / decCvente, 2)
                GfForm.NSETLIST_DGV(DGV_COL_PV_SET, iCnt).Value = Math.Round(dTotAmountEstimate, 2)
                ' ID keeps the match index, so after sorting a row still points to its slot in the
                ' GsSetList arrays.
                GfForm.NSETLIST_DGV(DGV_COL_ID_SET, iCnt).Value = iCnt
                ' ---- '

                iCnt = iCnt + 1

                If GbDebugNewListSet Then
                    ' With the exact flag set, the message appears only for the set whose
                    ' shortened reference equals cell (0,0) of SELSET_DGV.
                    If GbDebugNewListExactSet = False OrElse (sSetListPartialInfo(0) = GfForm.SELSET_DGV.Item(0, 0).Value) Then
                        MsgBox("sRefList: " & sSetRef & vbNewLine & "Prix block (dSetPri) : " & dSetPri & " / " & dSetPri / decCvente & vbNewLine & "Remise MAX (dMaxSetDiscount) : " & dMaxSetDiscount & " / " & dMaxSetDiscount / decCvente & vbNewLine & "Remise non utilisé (dUnUsedSetDiscount) : " & dUnUsedSetDiscount & " / " & dUnUsedSetDiscount / decCvente & vbNewLine & "Remise utilisé (dUsedSetDiscount) : " & dUsedSetDiscount & " / " & dUsedSetDiscount / decCvente & vbNewLine & "Total des valeurs Set (dTotSetElement) : " & dTotSetElement & " / " & dTotSetElement / decCvente & vbNewLine & "Remise utilisé (dSetDiscount) : " & dSetDiscount & " / " & dSetDiscount / decCvente & vbNewLine & "Devis (dTotAmountEstimate) : " & dTotAmountEstimate & " / " & dTotAmountEstimate / decCvente, , "GbDebugNewListSet")
                    End If
                End If

            End If

        Next

        ' --------------------------------- '
        GfForm.NSETLIST_DGV.RowCount = GfForm.NSETLIST_DGV.RowCount - 1

        ' Removing the spare row first means RowCount now equals the number of matches, and the
        ' sort cannot place the blank row among the real ones.
        Try
            If GfForm.NSETLIST_DGV.RowCount > 0 Then
                ' Sorted ascending by quoted total, so row 0 holds the cheapest set, whose
                ' reference goes to the cheapest flagging below. If the sort throws, the error is
                ' shown and sLastProcessedSetRef stays empty.
                ' The rows are compared on the column's values: Mono's column sort parses the
                ' currency-formatted text and throws.
                GfForm.NSETLIST_DGV.Sort(Comparer(Of DataGridViewRow).Create(Function(a, b) CDbl(a.Cells(DGV_COL_PV_SET).Value).CompareTo(CDbl(b.Cells(DGV_COL_PV_SET).Value))))
                sLastProcessedSetRef = GfForm.NSETLIST_DGV(DGV_COL_REF_SET, 0).Value
            End If

        Catch ex As Exception

            MsgBox(ex.Message)

        End Try

        If GfForm.NSETLIST_DGV.RowCount > 0 Then
            ' Clears the grid's automatic selection so that no row looks chosen before the
            ' flagging step.
            If GfForm.NSETLIST_DGV.CurrentRow IsNot Nothing Then GfForm.NSETLIST_DGV.CurrentRow.Selected = False
            GfForm.NSETLIST_DGV.FirstDisplayedScrollingRowIndex = 0

            ' If New Set and Old Set Are The Same Then Select The Same Set In The New Set List '
            IfSetIsOnPlaceDisableBnOkBtn()

        Else

            ' With no matching set the OK button is disabled, and the message explains why from
            ' the last CSV line read.
            GfForm.NOK_BTN.Enabled = False

            ' A model code in the last line that differs from GsCMP gives the model message. This
            ' also happens with empty input when GsCMP is not empty, since sSetCodeM is still "".
            If sSetCodeM <> GsCMP Then
                If GLanguage = "FRA" Then
                    MessageBox.Show("La liste des sets n'a pas pu être établie." & vbNewLine & "Veuillez choisir un autre modèle. Le code " & GsCMP & " n'existe pas dans la liste des sets.", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                ElseIf GLanguage = "ESP" Then
                    MessageBox.Show("La lista de bloques no se pudo establecer." & vbNewLine & "Por favor seleccione otro modelo. El código " & GsCMP & " no existe en la lista de bloque.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                ElseIf GLanguage = "ENG" Then
                    MessageBox.Show("The list of sets could not be established." & vbNewLine & "Please choose another model. The code " & GsCMP & " does not exist in the list of sets.", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                ElseIf GLanguage = "DEU" Then
                    MessageBox.Show("Die Liste der blocks konnte nicht hergestellt werden." & vbNewLine & "Bitte wählen sie ein anderes modell. Der code " & GsCMP & " nicht in der liste der blocks.", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                ElseIf GLanguage = "HUN" Then
                    MessageBox.Show("TNem lehet blokk listát meghatározni." & vbNewLine & "Válasszon egy másik modell. A kód " & GsCMP & " nem létezik a listában.", "Információ", MessageBoxButtons.OK, MessageBoxIcon.Information)
                ElseIf GLanguage = "ROM" Then
                    MessageBox.Show("Lista seturilor nu a putut fi stabilită." & vbNewLine & "Vă rugăm să alegeţi un alt model. Codul " & GsCMP & " nu există în lista.", "Informaţii", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    MessageBox.Show("The list of sets could not be established." & vbNewLine & "Please choose another model. The code " & GsCMP & " does not exist in the list of sets.", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            Else
                ' When the model matches but the group differs, the group message is shown. When
                ' both match, the line was rejected for an empty value, and the generic CSV
                ' message is shown.
                If sSetGroupP <> GsGP Then
                    If GLanguage = "FRA" Then
                        MessageBox.Show("La liste des sets n'a pas pu être établie." & vbNewLine & "Veuillez choisir un autre groupe de prix. Le groupe (" & GsGP & ") n'existe pas dans la liste des sets.", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ElseIf GLanguage = "ESP" Then
                        MessageBox.Show("La lista de bloques no se pudo establecer." & vbNewLine & "Por favor seleccione otro precios para grupos. El grupo (" & GsGP & ") no existe en la lista de bloque.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ElseIf GLanguage = "ENG" Then
                        MessageBox.Show("The list of sets could not be established." & vbNewLine & "Please choose another group prices. The group (" & GsGP & ") does not exist in the list of sets.", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ElseIf GLanguage = "DEU" Then
                        MessageBox.Show("Die Liste der Blocks konnte nicht hergestellt werden." & vbNewLine & "Bitte wählen Sie einen anderen gruppenpreise. Die gruppe (" & GsGP & ") nicht in der liste der blocks.", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ElseIf GLanguage = "HUN" Then
                        MessageBox.Show("TNem lehet blokk listát meghatározni." & vbNewLine & "Válasszon egy másik csoport árak. A csoport (" & GsGP & ") nem létezik a listában.", "Információ", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ElseIf GLanguage = "ROM" Then
                        MessageBox.Show("Lista seturilor nu a putut fi stabilită." & vbNewLine & "Vă rugăm să selectaţi un alt grup de preţuri. Grupul (" & GsGP & ") nu există în lista.", "Informaţii", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        MessageBox.Show("The list of sets could not be established." & vbNewLine & "Please choose another group prices. The group (" & GsGP & ") does not exist in the list of sets.", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                Else
                    If GLanguage = "FRA" Then
                        MessageBox.Show("La liste des sets n'a pas pu être établie." & vbNewLine & "Veuillez choisir un autre fichier de base (CSV) ou 'Supprimer' le set.", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ElseIf GLanguage = "ESP" Then
                        MessageBox.Show("La lista de bloques no se pudo establecer." & vbNewLine & "Por favor seleccione otro archivo de base de datos (CSV) o 'Eliminar' el bloque.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ElseIf GLanguage = "ENG" Then
                        MessageBox.Show("The list of sets could not be established." & vbNewLine & "Please choose another database file (CSV) or 'Delete' the Set.", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ElseIf GLanguage = "DEU" Then
                        MessageBox.Show("Die Liste der Blocks konnte nicht hergestellt werden." & vbNewLine & "Bitte wählen Sie einen anderen Datenbankdatei (CSV) oder 'Löschen' das blocks.", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ElseIf GLanguage = "HUN" Then
                        MessageBox.Show("TNem lehet blokk listát meghatározni." & vbNewLine & "Kérjük, válasszon másik adatbázis fájlt (CSV) vagy törölje a blokkot az 'Eltávolít' gombbal.", "Információ", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ElseIf GLanguage = "ROM" Then
                        MessageBox.Show("Lista seturilor nu a putut fi stabilită." & vbNewLine & "Vă rugăm să alegeţi un alt fişier de bază (CSV) sau să ‘Ştergeţi’ setul.", "Informaţii", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        MessageBox.Show("The list of sets could not be established." & vbNewLine & "Please choose another database file (CSV) or 'Delete' the set.", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                End If
            End If
        End If

        ' -- Add Empty Set Element -- '
        GfForm.NSETLIST_DGV.Rows.Insert(0, 1)

        ' The "None" row is inserted after sorting, so it stays first and every real row moves
        ' down by one; sLastProcessedSetRef was read before the insert and still names the
        ' cheapest set.
        If GLanguage = "FRA" Then
            GfForm.NSETLIST_DGV.Item(DGV_COL_REF_SET, 0).Value = "Aucun"
        ElseIf GLanguage = "ESP" Then
            GfForm.NSETLIST_DGV.Item(DGV_COL_REF_SET, 0).Value = "No"
        ElseIf GLanguage = "ENG" Then
            GfForm.NSETLIST_DGV.Item(DGV_COL_REF_SET, 0).Value = "None"
        ElseIf GLanguage = "DEU" Then
            GfForm.NSETLIST_DGV.Item(DGV_COL_REF_SET, 0).Value = "Keiner"
        ElseIf GLanguage = "HUN" Then
            GfForm.NSETLIST_DGV.Item(DGV_COL_REF_SET, 0).Value = "Semmi"
        ElseIf GLanguage = "ROM" Then
            GfForm.NSETLIST_DGV.Item(DGV_COL_REF_SET, 0).Value = "Niciunul"
        Else
            GfForm.NSETLIST_DGV.Item(DGV_COL_REF_SET, 0).Value = "None"
        End If

        ' The placeholder's values are the string "0", while the real rows hold numbers.
        GfForm.NSETLIST_DGV.Item(DGV_COL_PA_SET, 0).Value = "0"
        GfForm.NSETLIST_DGV.Item(DGV_COL_PV_SET, 0).Value = "0"
        GfForm.NSETLIST_DGV.Item(DGV_COL_DM_SET, 0).Value = "0"
        GfForm.NSETLIST_DGV.Item(DGV_COL_DE_SET, 0).Value = "0"
        GfForm.NSETLIST_DGV.Item(DGV_COL_ID_SET, 0).Value = "0"

        ' -- Flag The Best Set (Cheapest Or Nearest) -- '

        If GfSGForm.SetBest_RBN.Checked = True Then

            ' The best-set choice passes module-level references, prices and GdDiffSave to
            ' NFlagBestSetInDGV instead of sLastProcessedSetRef.
            NFlagBestSetInDGV(GiSessionId, GsSetRefFirst, GsSetPriceFirst, GdDiffSave, GsSetRef, GsSetPrice)

        ElseIf GfSGForm.SetCheapest_RBN.Checked = True Then

            NFlagCheapestSetInDGV(GiSessionId, sLastProcessedSetRef)

        Else
            ' When neither radio button is checked, the cheapest set is flagged, the same as with
            ' SetCheapest.
            NFlagCheapestSetInDGV(GiSessionId, sLastProcessedSetRef)
        End If


    End Sub

End Module
