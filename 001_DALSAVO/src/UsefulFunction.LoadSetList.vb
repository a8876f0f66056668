' Clears the shared pricing state, counts the objects in the scene, and fills the set-list grid
' with the sets that match the current group and model. All shared state lives in GlobalVariables.
' InitialyseData resets the grids, the group and model codes, the per-object counters and the
' kitchen, appliance and accessory totals. LoadSetListInForm keeps only the CSV rows whose group
' and model columns equal GsGP and GsCMP. For each kept row it compares the set's point values
' with the scene totals GdKitchenHTSet, GdApplianceHTSet and GdAccessorieHTSet, then lists the
' sets in ascending order of the resulting value.
Option Explicit On
Imports System.Drawing.Bitmap

Partial Module UsefulFunction

#Region "Variables"

#End Region


#Region "Algo"
    ''' <summary>
    ''' Compte des objets d'une scene
    ''' </summary>
    Public Function CountObjectScene(ByVal iSessionId As Integer) As UShort
        ' Asks the scene for the factorized object list across all headings and walks it by
        ' 1-based position. Each object's quantity is stored in GiNbAddQte, indexed by object id,
        ' and the list size is returned; with an empty list the loop does not run.
        Dim iNbOBj As UShort
        Dim iObjectId As Integer
        Dim sResultat As String
        Dim iHeading As Integer
        Dim dQuantity As Double
        iNbOBj = GlobalVariables.GoScene.HeadingGetObjectsNb(iSessionId, OBJLIST_ALLHEADINGS, OBJLIST_FACTORIZED)
        For iHeading = 1 To iNbOBj
            iObjectId = GlobalVariables.GoScene.HeadingGetObjectId(iSessionId, OBJLIST_ALLHEADINGS, OBJLIST_FACTORIZED, iHeading)
            sResultat = GlobalVariables.GoScene.ObjectGetInfo(iSessionId, iObjectId, OBJINFO_QUANTITY)
            ' CDbl parses with the current culture, so a dot is turned into its decimal separator.
            dQuantity = CDbl(sResultat.Replace(".", GsDecimalSeparator))
            ' CInt rounds to the nearest integer with ties to even, so a quantity of "2.5" is
            ' stored as 2 and "3.5" as 4.
            GlobalVariables.GiNbAddQte(iObjectId) = CInt(dQuantity)
        Next

        ' The debug message shows only the id and quantity left by the last pass of the loop, or 0
        ' for both when the list was empty.
        If GlobalVariables.GbDebugCountObj = True Then
            MsgBox("iObjectId : " & iObjectId & vbNewLine & "Nbre Occ : " & dQuantity & vbNewLine & "Nbre Obj : " & iNbOBj, , "GbDebugCountObj")
        End If

        Return iNbOBj

    End Function

    Public Sub InitialyseData()
        ' ReDim with upper bound -1 leaves both CSV buffers as zero-length arrays rather than
        ' Nothing.
        ReDim GlobalVariables.GsCSVtextFile(-1)
        ReDim sCSVtextFile(-1)

        SetNameAndVersion("")

        GlobalVariables.GbCancel = False

        If GlobalVariables.GbDebugINIT = True Then MsgBox("INIT", , "GbDebugINIT")

        GlobalVariables.GfForm.GDS_DGV.Rows.Clear()
        GlobalVariables.GfForm.NGDS_DGV.Rows.Clear()

        GlobalVariables.GsGP = ""
        GlobalVariables.GsCMP = ""
        GlobalVariables.GiMaxGP = 0
        ' GiNbObjHeading serves here as the loop bound, so GiNbGP indices 0 to 9999 are zeroed;
        ' GiNbGP must hold at least 10000 elements. The counter itself is set back to 0 right
        ' after.
        GlobalVariables.GiNbObjHeading = 9999
        For i As Integer = 0 To GlobalVariables.GiNbObjHeading
            GlobalVariables.GiNbGP(i) = 0
        Next
        GlobalVariables.GiNbObjHeading = 0
        GlobalVariables.GdKitchenPointSet = 0.0
        GlobalVariables.GdWorkTopPointSet = 0.0
        GlobalVariables.GdAppliancePointSet = 0.0
        GlobalVariables.GdAccessoriePointSet = 0.0
        GlobalVariables.GdTotalPointSet = 0.0
        GlobalVariables.GdEstimatePointSet = 0.0
        ' These two start at 100000, unlike the other totals, which start at zero.
        GlobalVariables.GdDiffSave = 100000.0
        GlobalVariables.GdTotReelSaveDiff = 100000.0
        GlobalVariables.GdDiffKitSave = 0.0
        GlobalVariables.GdDiffAppSave = 0.0
        GlobalVariables.GdDiffAccSave = 0.0
        GlobalVariables.GdEstimateHTSet = 0.0
        GlobalVariables.GdKitchenHTSet = 0.0
        GlobalVariables.GdWorkTopHTSet = 0.0
        GlobalVariables.GdApplianceHTSet = 0.0
        GlobalVariables.GdAccessorieHTSet = 0.0
        GlobalVariables.GdCountKitchenPoint = 0.0
        GlobalVariables.GdCountWorkTopPoint = 0.0
        GlobalVariables.GdCountAppliancePoint = 0.0
        GlobalVariables.GdCountOtherKitchenPoint = 0.0
        GlobalVariables.GdCountAccessoriePoint = 0.0
        GlobalVariables.GdCountWorkTopPoint = 0.0
        GlobalVariables.GdCountKitchenHT = 0.0
        GlobalVariables.GdCountWorkTopHT = 0.0
        GlobalVariables.GdCountApplianceHT = 0.0
        GlobalVariables.GdCountOtherKitchenHT = 0.0
        GlobalVariables.GdCountAccessorieHT = 0.0
        GlobalVariables.GdCountWorkTopHT = 0.0
        GlobalVariables.GdAmountHTKitchenSet = 0.0
        GlobalVariables.GdAmountHTWorkTopSet = 0.0
        GlobalVariables.GdAmountHTApplianceSet = 0.0
        GlobalVariables.GdAmountHTAccessorieSet = 0.0
        GlobalVariables.GdAmountHTWorkTopSet = 0.0
        GlobalVariables.GdAmountPointKitchenSet = 0.0
        GlobalVariables.GdAmountPointWorkTopSet = 0.0
        GlobalVariables.GdAmountPointApplianceSet = 0.0
        GlobalVariables.GdAmountPointAccessorieSet = 0.0
        GlobalVariables.GdAmountPointWorkTopSet = 0.0
        GlobalVariables.GdSupplementKitchen = 0.0
        GlobalVariables.GdSupplementWorkTop = 0.0
        GlobalVariables.GdSupplementAppliance = 0.0
        GlobalVariables.GdSupplementAccessorie = 0.0
        GlobalVariables.GdTotalHT = 0.0
        GlobalVariables.GdPurchasePrice = 0.0
        GlobalVariables.GdSetPriceInScnHT = 0.0
        GlobalVariables.GdSetPriceInScnTTC = 0.0
        ' Reset to the text "0" rather than an empty string, so a later CDbl on them gives 0
        ' instead of throwing.
        GlobalVariables.GsSetRef = "0"
        GlobalVariables.GsSetPrice = "0"
        GlobalVariables.GdPrixDuBloc = 0.0
        GlobalVariables.GsCatNameSet = ""

        GlobalVariables.GListOfIdObj.Clear()
    End Sub

    Public Sub LoadSetListInForm(ByVal sInputFile() As String,
                                 ByVal dCoefABrut As Double,
                                 ByVal dCoefANetAcc As Double,
                                 ByVal dCoefANetApp As Double,
                                 ByVal decCvente As Double)
        ' Each entry of sInputFile is one CSV line. The coefficients scale the kitchen
        ' (dCoefABrut), appliance (dCoefANetApp) and accessory (dCoefANetAcc) point amounts, and
        ' decCvente multiplies every amount.
        Dim d1Value As Double
        Dim d2Value As Double
        Dim d3Value As Double
        Dim d4Value As Double
        Dim d5Value As Double
        Dim d6Value As Double
        Dim dLastValue As Double
        Dim i As Integer
        Dim sRefList As String
        Dim sSetPrice As String = ""
        Dim sRefGP As String = ""
        Dim sRefCMP As String = ""
        Dim dPointValueKit As Double
        Dim dPointValueApp As Double
        Dim dPointValueAcc As Double
        Dim d7Value As Double
        Dim d8Value As Double
        Dim d9Value As Double
        Dim dNewValueApp As Double
        Dim dNewValueAcc As Double

        ' ReDim takes an upper bound, so each array has Length + 1 slots. Index i counts only
        ' matching rows, so it always fits.
        ReDim GlobalVariables.GsSetListAmountPointKitchen(sInputFile.Length)
        ReDim GlobalVariables.GsSetListAmountPointAppliance(sInputFile.Length)
        ReDim GlobalVariables.GsSetListAmountPointAccessorie(sInputFile.Length)
        ReDim GlobalVariables.GsSetListPrice(sInputFile.Length)
        ReDim GlobalVariables.GsSetListAmountKitchen(sInputFile.Length)
        ReDim GlobalVariables.GsSetListAmountAppliance(sInputFile.Length)
        ReDim GlobalVariables.GsSetListAmountAccessorie(sInputFile.Length)

        i = 0

        ' The point values are kept as dot-decimal text and converted with the culture's
        ' separator, the same way as the quantities above.
        dPointValueKit = CDbl(GlobalVariables.GsPointValueKit.Replace(".", GsDecimalSeparator))

        dPointValueAcc = CDbl(GlobalVariables.GsPointValueAcc.Replace(".", GsDecimalSeparator))
        dPointValueApp = CDbl(GlobalVariables.GsPointValueApp.Replace(".", GsDecimalSeparator))

        ' The grid starts with one row. Each match adds a row but writes to row i, so one spare
        ' row always trails and is removed after the loop.
        GlobalVariables.GfSLFForm.SETLIST_DGV.RowCount = 1

        For Each sChaine As String In sInputFile

            sRefGP = GetStringFromListPosition(sChaine, CSV_COL_GROUP_MODEL_SET)
            sRefCMP = GetStringFromListPosition(sChaine, CSV_COL_MODEL_SET)

            If sRefGP = GlobalVariables.GsGP And sRefCMP = GlobalVariables.GsCMP Then


                sRefList = GetStringFromListPosition(sChaine, CSV_COL_REF_SET)
                sSetPrice = GetStringFromListPosition(sChaine, CSV_COL_PRICE_SET)

                GlobalVariables.GsSetListPrice(i) = sSetPrice
                GlobalVariables.GsSetListAmountPointKitchen(i) = GetStringFromListPosition(sChaine, CSV_COL_KITCHEN_POINT_SET)
                GlobalVariables.GsSetListAmountPointAppliance(i) = GetStringFromListPosition(sChaine, CSV_COL_APPLIANCE_POINT_SET)
                GlobalVariables.GsSetListAmountPointAccessorie(i) = GetStringFromListPosition(sChaine, CSV_COL_ACCESSORIE_POINT_SET)
                GlobalVariables.GsSetListAmountKitchen(i) = GetStringFromListPosition(sChaine, CSV_COL_KITCHEN_PRICE_SET)
                GlobalVariables.GsSetListAmountAppliance(i) = GetStringFromListPosition(sChaine, CSV_COL_APPLIANCE_PRICE_SET)
                GlobalVariables.GsSetListAmountAccessorie(i) = GetStringFromListPosition(sChaine, CSV_COL_ACCESSORIE_PRICE_SET)
                GlobalVariables.GfSLFForm.SETLIST_DGV.Rows.Add(1)
                GlobalVariables.GfSLFForm.SETLIST_DGV.Item(0, i).Value = sRefList

                ' The net discount percentage is turned into a multiplier: with decCvente 1.2 and
                ' RemNet_TBX "10", d8 is 12 and d7 is 1.2 - 0.12 = 1.08. Text that cannot be
                ' parsed in the current culture throws here.
                d8Value = decCvente * Convert.ToDouble(GlobalVariables.GfSGForm.RemNet_TBX.Text)
                d7Value = decCvente - (d8Value * 0.01)

                ' Block price after discount: a set price of 1000 with d7 1.08 gives 1080.
                d1Value = Math.Round(Convert.ToDouble(sSetPrice) * d7Value, 2)

                ' Adds the set's kitchen, appliance and accessory point amounts, each converted
                ' with its point value, coefficient and decCvente and rounded to cents, then
                ' subtracts the discounted block price.
                d2Value = Math.Round(CDbl(GlobalVariables.GsSetListAmountPointKitchen(i)) * dPointValueKit * dCoefABrut * decCvente, 2) +
                          Math.Round(CDbl(GlobalVariables.GsSetListAmountPointAppliance(i)) * dPointValueApp * dCoefANetApp * decCvente, 2) +
                          Math.Round(CDbl(GlobalVariables.GsSetListAmountPointAccessorie(i)) * dPointValueAcc * dCoefANetAcc * decCvente, 2) - d1Value

                ' d7 is reused here: the set's kitchen amount minus the scene's kitchen total,
                ' both scaled the same way. Only a positive result is carried into d9Value.
                d7Value = Math.Round((Math.Round((CDbl(GlobalVariables.GsSetListAmountPointKitchen(i)) * dPointValueKit * dCoefABrut) * decCvente, 2) - Math.Round((GlobalVariables.GdKitchenHTSet * dCoefABrut) * decCvente, 2)), 2)
                If d7Value < 0.0 Then
                    d9Value = 0.0
                    dNewValueApp = Math.Abs(d7Value)
                Else
                    d9Value = d7Value
                    dNewValueApp = 0.0
                End If
                ' The same comparison for appliances. Only a positive difference is kept in
                ' dNewValueAcc.
                d8Value = Math.Round((Math.Round((CDbl(GlobalVariables.GsSetListAmountPointAppliance(i)) * dPointValueApp * dCoefANetApp) * decCvente, 2) - Math.Round((GlobalVariables.GdApplianceHTSet * dCoefANetApp) * decCvente, 2)), 2)
                If d8Value < 0.0 Then
                    dNewValueAcc = 0.0
                    d5Value = Math.Abs(d8Value)
                Else
                    dNewValueAcc = d8Value
                    d5Value = 0.0
                End If

                ' Sums the positive kitchen and appliance differences; the middle term is always
                ' zero. For example, a kitchen difference of 150 and an appliance difference of
                ' -40 give d3 = 150.
                d3Value = d9Value + Math.Round(0.0, 2) + dNewValueAcc
                d4Value = d2Value - d3Value

                ' Scaled scene totals for kitchen, accessories and appliances. This replaces
                ' whatever d5Value received in the appliance branch above.
                d5Value = Math.Round((GlobalVariables.GdKitchenHTSet * dCoefABrut) * decCvente, 2) + Math.Round((GlobalVariables.GdAccessorieHTSet * dCoefANetAcc) * decCvente, 2) + Math.Round((GlobalVariables.GdApplianceHTSet * dCoefANetApp) * decCvente, 2)
                d6Value = d4Value
                ' The row's value is the scene total minus the remaining difference d4Value
                ' (d2Value - d3Value).
                dLastValue = d5Value - d6Value

                ' Column 1 shows the value without the decCvente factor. With decCvente 0 the
                ' Double division gives Infinity or NaN rather than an exception.
                GlobalVariables.GfSLFForm.SETLIST_DGV.Item(1, i).Value = System.Math.Round((dLastValue / decCvente), 2)
                GlobalVariables.GfSLFForm.SETLIST_DGV.Item(2, i).Value = System.Math.Round(dLastValue, 2)
                ' Column 3 keeps the row's index into the GsSetList arrays, so the row can still
                ' find its entries after the grid is sorted.
                GlobalVariables.GfSLFForm.SETLIST_DGV.Item(3, i).Value = i
                ' i is incremented before the debug filter, so a Continue For there skips only the
                ' message box.
                i = i + 1
                If GlobalVariables.GbDebugNewListSet = True Then
                    If GlobalVariables.GbDebugNewListExactSet Then
                        ' In exact mode, the message appears only when the part of the reference
                        ' before the first "_" equals the first SELSET_DGV cell cut at " (" or at
                        ' "_".
                        Dim asRef() = Split(sRefList, "_")
                        Dim asRef2() = Split(GlobalVariables.GfForm.SELSET_DGV.Item(0, 0).Value, " (")
                        Dim asRef3() = Split(GlobalVariables.GfForm.SELSET_DGV.Item(0, 0).Value, "_")
                        If asRef(0) = asRef2(0) Or asRef(0) = asRef3(0) Then Else Continue For
                    End If
                    MsgBox("sRefList: " & sRefList & vbNewLine &
                           "Prix block d1Value : " & d1Value & vbNewLine &
                           "Remise MAX d2Value : " & d2Value & vbNewLine &
                           "Remise non utilisé d3Value : " & d3Value & vbNewLine &
                           "Remise utilisé d4Value : " & d4Value & vbNewLine &
                           "SETELEMENT (totaux) d5Value : " & d5Value & vbNewLine &
                           "Remise utilisé d6Value : " & d6Value & vbNewLine &
                           "Val des éléments dLastValue : " & dLastValue, vbOKOnly, "GbDebugNewListSet")
                End If
            End If
        Next
        ' Removes the spare trailing row; with no match the grid ends with zero rows.
        GlobalVariables.GfSLFForm.SETLIST_DGV.RowCount -= 1

        ' Sorts ascending on column 2, which holds Double values, so the order is numeric rather
        ' than textual.
        GlobalVariables.GfSLFForm.SETLIST_DGV.Sort(GlobalVariables.GfSLFForm.SETLIST_DGV.Columns.Item(2), System.ComponentModel.ListSortDirection.Ascending)

        ' With at least one set, the OK button is enabled and the first row, the lowest value
        ' after sorting, is selected and scrolled into view; otherwise the button is disabled.
        If GlobalVariables.GfSLFForm.SETLIST_DGV.RowCount > 0 Then
            With GlobalVariables.GfSLFForm.SETLIST_DGV
                GlobalVariables.GfSLFForm.OkSetList_BTN.Enabled = True

                If .CurrentRow IsNot Nothing Then
                    .CurrentRow.Selected = False
                End If
                .Rows(0).Selected = True

                .FirstDisplayedScrollingRowIndex = 0
            End With
        Else
            GlobalVariables.GfSLFForm.OkSetList_BTN.Enabled = False
        End If
    End Sub

#End Region

End Module
