' Computes a furniture set's net sale figures per category and shows them in the NGDS_DGV grid and
' the discount text boxes. It first stops with a localized error if no set price was given, then
' turns the global point totals into amounts with per-category point values. Each category row
' gets a set value, a scene value and either an unused or a supplement figure. The rows are summed
' into a totals row, and the discount and estimate text boxes are derived from those totals. The
' method writes the GdSupplement globals, and the worktop totals branch reads them back within the
' same call.
Partial Module UsefulFunction

    Public Sub NDisplayValue(ByVal iSessionId As Integer, ByVal sSetCode As String, ByVal sSetPrice As String, ByVal dSetDiff As Double, ByVal dCoefABrut As Double, ByVal dCoefANetAcc As Double, ByVal dCoefANetApp As Double, ByVal decCvente As Double)
        '
        'Ici, on affiche les résultats du calcul de prix de vente net pour
        'cuisine, plan de travail, électroménager et accessoires dans une datagridview.

        Dim bEuroPtsDisplay As Boolean = True

        ' In VB a string compared with "" is also equal when it is Nothing, so a null price takes
        ' this path too. Any GLanguage value not listed falls through to the English text.
        If sSetPrice = "" Then
            If GLanguage = "FRA" Then

                MessageBox.Show("Un problème est survenu. Le prix du Set est introuvable.", "Attention", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ElseIf GLanguage = "ESP" Then

                MessageBox.Show("Ha ocurrido un error. El precio del bloque no se encuentra.", "Atención", MessageBoxButtons.OK, MessageBoxIcon.Error)

            ElseIf GLanguage = "ENG" Then

                MessageBox.Show("An error has occured. The price of the set is not found", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Error)

            ElseIf GLanguage = "DEU" Then

                MessageBox.Show("Ein Fehler ist aufgetreten. Der Preis für den Block nicht gefunden wird.", "Achtung", MessageBoxButtons.OK, MessageBoxIcon.Error)

            ElseIf GLanguage = "HUN" Then

                MessageBox.Show("Hiba történt. A blokk ára nem található.", "Figyelem", MessageBoxButtons.OK, MessageBoxIcon.Error)

            ElseIf GLanguage = "ROM" Then

                MessageBox.Show("S-a produs o eroare. Preţul setului nu poate fi găsit.", "Atenţie", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                MessageBox.Show("An error has occured. The price of the set is not found", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Error)

            End If
            Exit Sub
        End If

        NSetHeaderTitleRefSetInNGDSGrid(sSetCode)

        ' ReadDisplayCalculateSetting is called three times in this method: here, after Net_TBX is
        ' filled, and after the estimate boxes are written.
        ReadDisplayCalculateSetting()

        ' The decimal point is swapped for the current culture's separator before CDbl.
        Dim dBasePointValue As Double = CDbl(GsPointValueKit.Replace(".", GsDecimalSeparator))

        ' Names of the form dAmountPoint…Set hold the set-side amounts that feed the SetValue
        ' column. Names of the form d…PointSet hold the scene-side amounts that feed the ScnValue
        ' column.
        Dim dAmountPointKitchenSet, dAmountPointWorkTopSet, dAmountPointApplianceSet, dAmountPointAccessorieSet, dCountOtherKitchenHT, dSetPricePoint As Double
        Dim dKitchenPointSet, dWorkTopPointSet, dAppliancePointSet, dAccessoirePointSet As Double
        Dim dTotalKitchen, dTotalWorkTop, dTotalAppliance, dTotalAccessoire As Double
        Dim dNotUsedKitchen, dNotUsedAppliance, dNotUsedAccessorie, dNotUsedTotal, dOrderSupplemnt As Double

        ' Appliances and accessories have their own point values. Kitchen, worktop and the set
        ' price use the kitchen ones.
        Dim dPointValueAcc, dPointValueApp As Double
        ' The String is converted implicitly to Double after the same swap.
        dPointValueAcc = GsPointValueAcc.Replace(".", GsDecimalSeparator)
        dPointValueApp = GsPointValueApp.Replace(".", GsDecimalSeparator)

        ' A point value that parses to 0 falls back to the kitchen value. For example,
        ' GsPointValueAcc "0" with a kitchen value of 2.5 makes accessories use 2.5.
        If dPointValueAcc = 0 Then
            dPointValueAcc = dBasePointValue
        End If
        If dPointValueApp = 0 Then
            dPointValueApp = dBasePointValue
        End If

        ' Unlike the point values, sSetPrice gets no "." swap, so it must already use the current
        ' culture's decimal separator.
        Dim dBaseSetPrice As Double = Convert.ToDouble(sSetPrice)
        ' The price becomes whole points, using the saved kitchen point value rather than
        ' GsPointValueKit. For example, 1500 / 2.5 = 600. Math.Round rounds halves to even, so
        ' 1501.25 / 2.5 = 600.5 gives 600.
        dSetPricePoint = Math.Round(dBaseSetPrice / CDbl(GsPointValueKitSave.Replace(".", GsDecimalSeparator)), 0)

        GfSGForm.Net_TBX.Text = Convert.ToString(Math.Round(dBaseSetPrice, 2))

        ReadDisplayCalculateSetting()


        With GfForm
            ' In point mode every coefficient becomes 1, so the category amounts below are the
            ' point conversions unscaled. The parameters are ByVal, so the reset only affects this
            ' call.
            If .EuroPtsDisplay_CHB.Checked = False Then
                'Point
                .MF_OK_BTN.Enabled = False
                dCoefRemNet = 1
                dCoefABrut = 1
                dCoefANetApp = 1
                dCoefANetAcc = 1
                decCvente = 1
                .SETPRICE_TBX.Text = Convert.ToString(dSetPricePoint)
            ' bEuroPtsDisplay is always True, so this branch covers every checked state.
            ElseIf .EuroPtsDisplay_CHB.Checked = bEuroPtsDisplay Then
                'Euro
                IfSetIsOnPlaceDisableBnOkBtn()

                ' GdRemNet is a percentage turned into a factor. For example, 15 gives 1 - 0.15 =
                ' 0.85.
                dCoefRemNet = Math.Round((1 - (GdRemNet * 0.01)), 2)

                ' GbPurchasePrice chooses which GfSGForm total is shown as the set price. The
                ' other branch also forces decCvente to 1, so the category values below are not
                ' multiplied by the sale coefficient.
                If GbPurchasePrice = True Then
                    .SETPRICE_TBX.Text = Math.Round(Convert.ToDouble(GfSGForm.TotalVenteSet_TBX.Text), 2)
                    .Refresh()
                Else
                    'pour calculer le set.PU avec le coeff littoral
                    decCvente = 1
                    .SETPRICE_TBX.Text = Math.Round(Convert.ToDouble(GfSGForm.TotalNet_TBX.Text), 2)
                    .Refresh()
                End If
            End If
        End With

        ' Each amount is the point total times its point value, rounded to 2 decimals. For
        ' example, 1234 points × 2.5 = 3085.00.
        dAmountPointKitchenSet = Math.Round(GdAmountPointKitchenSet * dBasePointValue, 2)
        dKitchenPointSet = Math.Round(GdKitchenPointSet * dBasePointValue, 2)

        dAmountPointWorkTopSet = Math.Round(GdAmountPointWorkTopSet * dBasePointValue, 2)
        dWorkTopPointSet = Math.Round(GdWorkTopPointSet * dBasePointValue, 2)

        ' This figure is not multiplied by a point value. It is only scaled later, by dCoefABrut
        ' and decCvente, when CORRESPONDINGAUX_TBX is filled.
        dCountOtherKitchenHT = Math.Round(GdCountOtherKitchenHT, 2)


        dAmountPointApplianceSet = Math.Round(GdAmountPointApplianceSet * dPointValueApp, 2)
        dAppliancePointSet = Math.Round(GdAppliancePointSet * dPointValueApp, 2)


        dAmountPointAccessorieSet = Math.Round(GdAmountPointAccessorieSet * dPointValueAcc, 2)
        dAccessoirePointSet = Math.Round(GdAccessoriePointSet * dPointValueAcc, 2)


        'To display results in the datagridview.
        If GfForm.NGDS_DGV.RowCount = 0 Then
            GfForm.NGDS_DGV.RowCount = 4
        End If

        GfForm.NGDS_DGV(ColNGDSKitName, RowNGDSKitName).Value = GsGroupKitchen
        GfForm.NGDS_DGV(ColNGDSKitSetValue, RowNGDSKitSetValue).Value = Math.Round(dAmountPointKitchenSet * dCoefABrut * decCvente, 2)
        Dim sEstimate_TotalSalePrice_Kitchen, sEstimate_TotalSalePrice_Appliance, sEstimate_TotalSalePrice_Accessory As String
        Dim iRowIndex_KitchenHead, iRowIndex_ApplianceHead, iRowIndex_AccessoryHead As Integer
        ' Convert.ToInt32 throws if a heading string is not numeric. For example, GsKitchenHeading
        ' "3" gives 4, and the keyword becomes "@Rubrique.TotalVenteHT(4,4,2)".
        iRowIndex_KitchenHead = Convert.ToInt32(GsKitchenHeading) + 1
        iRowIndex_ApplianceHead = Convert.ToInt32(GsApplianceHeading) + 1
        iRowIndex_AccessoryHead = Convert.ToInt32(GsAccessorieHeading) + 1

        sEstimate_TotalSalePrice_Kitchen = GoScene.SceneGetKeywordInfo(iSessionId, "@Rubrique.TotalVenteHT(" & iRowIndex_KitchenHead & "," & iRowIndex_KitchenHead & ",2)")
        sEstimate_TotalSalePrice_Appliance = GoScene.SceneGetKeywordInfo(iSessionId, "@Rubrique.TotalVenteHT(" & iRowIndex_ApplianceHead & "," & iRowIndex_ApplianceHead & ",2)")
        sEstimate_TotalSalePrice_Accessory = GoScene.SceneGetKeywordInfo(iSessionId, "@Rubrique.TotalVenteHT(" & iRowIndex_AccessoryHead & "," & iRowIndex_AccessoryHead & ",2)")

        'Do Not truncate Sceen.Total
        If Math.Abs(dKitchenPointSet - Convert.ToDouble(sEstimate_TotalSalePrice_Kitchen.Replace(".", GsDecimalSeparator))) < 1 Then
            dKitchenPointSet = Convert.ToDouble(sEstimate_TotalSalePrice_Kitchen.Replace(".", GsDecimalSeparator))
        End If

        GfForm.NGDS_DGV(ColNGDSKitScnValue, RowNGDSKitScnValue).Value = Math.Round(dKitchenPointSet * dCoefABrut * decCvente, 2)
        ' Set minus scene decides the row. A positive result is an unused allowance shown in red.
        ' A zero or negative result goes, as an absolute value, into the supplement column. For
        ' example, set 3000 and scene 3085.40 give -85.40, so unused is 0 and the supplement is
        ' 85.40.
        dTotalKitchen = Math.Round(dAmountPointKitchenSet * dCoefABrut * decCvente - dKitchenPointSet * dCoefABrut * decCvente, 2)
        ' This has the opposite sign and leaves out decCvente: a positive value means the scene
        ' exceeds the set. The worktop totals branch scales it by decCvente itself.
        GdSupplementKitchen = Math.Round(dKitchenPointSet * dCoefABrut - dAmountPointKitchenSet * dCoefABrut, 2)
        If dTotalKitchen <= 0 Then
            GfForm.NGDS_DGV(ColNGDSKitNUSEValue, RowNGDSKitNUSEValue).Style.ForeColor = Color.Black
            GfForm.NGDS_DGV(ColNGDSKitNUSEValue, RowNGDSKitNUSEValue).Value = Math.Round(0.0, 2)
            ' The cell value is read back so the locals hold exactly what the grid shows.
            dNotUsedKitchen = GfForm.NGDS_DGV(ColNGDSKitNUSEValue, RowNGDSKitNUSEValue).Value
            GfForm.NGDS_DGV(ColNGDSKitSUPValue, RowNGDSKitSUPValue).Value = Math.Abs(dTotalKitchen)
            dTotalKitchen = GfForm.NGDS_DGV(ColNGDSKitSUPValue, RowNGDSKitSUPValue).Value
        Else
            GfForm.NGDS_DGV(ColNGDSKitNUSEValue, RowNGDSKitNUSEValue).Style.ForeColor = Color.Red
            GfForm.NGDS_DGV(ColNGDSKitNUSEValue, RowNGDSKitNUSEValue).Value = dTotalKitchen
            dNotUsedKitchen = GfForm.NGDS_DGV(ColNGDSKitNUSEValue, RowNGDSKitNUSEValue).Value
            GfForm.NGDS_DGV(ColNGDSKitSUPValue, RowNGDSKitSUPValue).Value = Math.Round(0.0, 2)
            dTotalKitchen = GfForm.NGDS_DGV(ColNGDSKitSUPValue, RowNGDSKitSUPValue).Value
        End If


        ' With the worktop set checked, the worktop's scene amount comes out of the kitchen row
        ' and gets its own row. The kitchen figures are redone on that basis. For example, kitchen
        ' scene 3085.40 with worktop 400 shows 2685.40.
        If GfForm.WTSet_CHB.CheckState = CheckState.Checked Then
            GfForm.NGDS_DGV(ColNGDSKitScnValue, RowNGDSKitScnValue).Value = (Math.Round(dKitchenPointSet * dCoefABrut * decCvente, 2) - Math.Round(dWorkTopPointSet * dCoefABrut * decCvente, 2))
            dTotalKitchen = Math.Round(dAmountPointKitchenSet * dCoefABrut * decCvente - (dKitchenPointSet * dCoefABrut * decCvente - Math.Round(dWorkTopPointSet * dCoefABrut * decCvente, 2)), 2)
            ' Recomputed without the worktop, so the kitchen and worktop supplements can be
            ' combined in the totals.
            GdSupplementKitchen = Math.Round(dKitchenPointSet * dCoefABrut - dWorkTopPointSet * dCoefABrut - dAmountPointKitchenSet * dCoefABrut, 2)
            If dTotalKitchen <= 0 Then
                GfForm.NGDS_DGV(ColNGDSKitNUSEValue, RowNGDSKitNUSEValue).Style.ForeColor = Color.Black
                GfForm.NGDS_DGV(ColNGDSKitNUSEValue, RowNGDSKitNUSEValue).Value = Math.Round(0.0, 2)
                dNotUsedKitchen = GfForm.NGDS_DGV(ColNGDSKitNUSEValue, RowNGDSKitNUSEValue).Value
                GfForm.NGDS_DGV(ColNGDSKitSUPValue, RowNGDSKitSUPValue).Value = Math.Abs(dTotalKitchen)
                dTotalKitchen = GfForm.NGDS_DGV(ColNGDSKitSUPValue, RowNGDSKitSUPValue).Value
            Else
                GfForm.NGDS_DGV(ColNGDSKitNUSEValue, RowNGDSKitNUSEValue).Style.ForeColor = Color.Red
                GfForm.NGDS_DGV(ColNGDSKitNUSEValue, RowNGDSKitNUSEValue).Value = dTotalKitchen
                dNotUsedKitchen = GfForm.NGDS_DGV(ColNGDSKitNUSEValue, RowNGDSKitNUSEValue).Value
                GfForm.NGDS_DGV(ColNGDSKitSUPValue, RowNGDSKitSUPValue).Value = Math.Round(0.0, 2)
                dTotalKitchen = GfForm.NGDS_DGV(ColNGDSKitSUPValue, RowNGDSKitSUPValue).Value
            End If

            GfForm.NGDS_DGV(ColNGDSWtpName, RowNGDSWtpName).Value = GsGroupWorkTop
            GfForm.NGDS_DGV(ColNGDSWtpSetValue, RowNGDSWtpSetValue).Value = Math.Round(dAmountPointWorkTopSet * dCoefABrut * decCvente, 2)
            GfForm.NGDS_DGV(ColNGDSWtpScnValue, RowNGDSWtpScnValue).Value = Math.Round(dWorkTopPointSet * dCoefABrut * decCvente, 2)
            dTotalWorkTop = Math.Round(dAmountPointWorkTopSet * dCoefABrut * decCvente - dWorkTopPointSet * dCoefABrut * decCvente, 2)
            GdSupplementWorkTop = Math.Round(dWorkTopPointSet * dCoefABrut - dAmountPointWorkTopSet * dCoefABrut, 2)
            If dTotalWorkTop <= 0 Then
                GfForm.NGDS_DGV(ColNGDSWtpNUSEValue, RowNGDSWtpNUSEValue).Style.ForeColor = Color.Black
                GfForm.NGDS_DGV(ColNGDSWtpNUSEValue, RowNGDSWtpNUSEValue).Value = Math.Round(0.0, 2)
                ' The worktop's unused figure is kept in dNotUsedTotal. The totals branch below
                ' overwrites it in every case except when both supplements are exactly 0.
                dNotUsedTotal = GfForm.NGDS_DGV(ColNGDSWtpNUSEValue, RowNGDSWtpNUSEValue).Value
                GfForm.NGDS_DGV(ColNGDSWtpSUPValue, RowNGDSWtpSUPValue).Value = Math.Abs(dTotalWorkTop)
                dTotalWorkTop = GfForm.NGDS_DGV(ColNGDSWtpSUPValue, RowNGDSWtpSUPValue).Value
            Else
                GfForm.NGDS_DGV(ColNGDSWtpNUSEValue, RowNGDSWtpNUSEValue).Style.ForeColor = Color.Red
                GfForm.NGDS_DGV(ColNGDSWtpNUSEValue, RowNGDSWtpNUSEValue).Value = dTotalWorkTop
                dNotUsedTotal = GfForm.NGDS_DGV(ColNGDSWtpNUSEValue, RowNGDSWtpNUSEValue).Value
                GfForm.NGDS_DGV(ColNGDSWtpSUPValue, RowNGDSWtpSUPValue).Value = Math.Round(0.0, 2)
                dTotalWorkTop = GfForm.NGDS_DGV(ColNGDSWtpSUPValue, RowNGDSWtpSUPValue).Value
            End If
        End If

        ' Appliances are scaled by dCoefANetApp rather than dCoefABrut. The same set-minus-scene
        ' rule as the kitchen applies.
        GfForm.NGDS_DGV(ColNGDSAppName, RowNGDSAppName).Value = GsGroupAppliance
        GfForm.NGDS_DGV(ColNGDSAppSetValue, RowNGDSAppSetValue).Value = Math.Round(dAmountPointApplianceSet * dCoefANetApp * decCvente, 2)
        GfForm.NGDS_DGV(ColNGDSAppScnValue, RowNGDSAppScnValue).Value = Math.Round(dAppliancePointSet * dCoefANetApp * decCvente, 2)
        dTotalAppliance = Math.Round(dAmountPointApplianceSet * dCoefANetApp * decCvente - dAppliancePointSet * dCoefANetApp * decCvente, 2)
        GdSupplementAppliance = Math.Round(dAppliancePointSet * dCoefANetApp - dAmountPointApplianceSet * dCoefANetApp, 2)
        If dTotalAppliance <= 0 Then
            GfForm.NGDS_DGV(ColNGDSAppNUSEValue, RowNGDSAppNUSEValue).Style.ForeColor = Color.Black
            GfForm.NGDS_DGV(ColNGDSAppNUSEValue, RowNGDSAppNUSEValue).Value = Math.Round(0.0, 2)
            dNotUsedAppliance = GfForm.NGDS_DGV(ColNGDSAppNUSEValue, RowNGDSAppNUSEValue).Value
            GfForm.NGDS_DGV(ColNGDSAppSUPValue, RowNGDSAppSUPValue).Value = Math.Abs(dTotalAppliance)
            dTotalAppliance = GfForm.NGDS_DGV(ColNGDSAppSUPValue, RowNGDSAppSUPValue).Value
        Else
            GfForm.NGDS_DGV(ColNGDSAppNUSEValue, RowNGDSAppNUSEValue).Style.ForeColor = Color.Red
            GfForm.NGDS_DGV(ColNGDSAppNUSEValue, RowNGDSAppNUSEValue).Value = dTotalAppliance
            dNotUsedAppliance = GfForm.NGDS_DGV(ColNGDSAppNUSEValue, RowNGDSAppNUSEValue).Value
            GfForm.NGDS_DGV(ColNGDSAppSUPValue, RowNGDSAppSUPValue).Value = Math.Round(0.0, 2)
            dTotalAppliance = GfForm.NGDS_DGV(ColNGDSAppSUPValue, RowNGDSAppSUPValue).Value
        End If


        ' Accessories follow the same pattern, scaled by dCoefANetAcc.
        GfForm.NGDS_DGV(ColNGDSAccName, RowNGDSAccName).Value = GsGroupAccessorie
        GfForm.NGDS_DGV(ColNGDSAccSetValue, RowNGDSAccSetValue).Value = Math.Round(dAmountPointAccessorieSet * dCoefANetAcc * decCvente, 2)
        GfForm.NGDS_DGV(ColNGDSAccScnValue, RowNGDSAccScnValue).Value = Math.Round(dAccessoirePointSet * dCoefANetAcc * decCvente, 2)
        dTotalAccessoire = Math.Round(dAmountPointAccessorieSet * dCoefANetAcc * decCvente - dAccessoirePointSet * dCoefANetAcc * decCvente, 2)
        GdSupplementAccessorie = Math.Round(dAccessoirePointSet * dCoefANetAcc - dAmountPointAccessorieSet * dCoefANetAcc, 2)
        If dTotalAccessoire <= 0 Then
            GfForm.NGDS_DGV(ColNGDSAccNUSEValue, RowNGDSAccNUSEValue).Style.ForeColor = Color.Black
            GfForm.NGDS_DGV(ColNGDSAccNUSEValue, RowNGDSAccNUSEValue).Value = Math.Round(0.0, 2)
            dNotUsedAccessorie = GfForm.NGDS_DGV(ColNGDSAccNUSEValue, RowNGDSAccNUSEValue).Value
            GfForm.NGDS_DGV(ColNGDSAccSUPValue, RowNGDSAccSUPValue).Value = Math.Abs(dTotalAccessoire)
            dTotalAccessoire = GfForm.NGDS_DGV(ColNGDSAccSUPValue, RowNGDSAccSUPValue).Value
        Else
            GfForm.NGDS_DGV(ColNGDSAccNUSEValue, RowNGDSAccNUSEValue).Style.ForeColor = Color.Red
            GfForm.NGDS_DGV(ColNGDSAccNUSEValue, RowNGDSAccNUSEValue).Value = dTotalAccessoire
            dNotUsedAccessorie = GfForm.NGDS_DGV(ColNGDSAccNUSEValue, RowNGDSAccNUSEValue).Value
            GfForm.NGDS_DGV(ColNGDSAccSUPValue, RowNGDSAccSUPValue).Value = Math.Round(0.0, 2)
            dTotalAccessoire = GfForm.NGDS_DGV(ColNGDSAccSUPValue, RowNGDSAccSUPValue).Value
        End If

        GfForm.NGDS_DGV(ColNGDSTotName, RowNGDSTotName).Value = GsGroupTotaux
        If GfForm.WTSet_CHB.CheckState = CheckState.Checked Then
            GfForm.NGDS_DGV(ColNGDSTotSetValue, RowNGDSTotSetValue).Value = GfForm.NGDS_DGV(ColNGDSKitSetValue, RowNGDSKitSetValue).Value + GfForm.NGDS_DGV(ColNGDSWtpSetValue, RowNGDSWtpSetValue).Value + GfForm.NGDS_DGV(ColNGDSAppSetValue, RowNGDSAppSetValue).Value + GfForm.NGDS_DGV(ColNGDSAccSetValue, RowNGDSAccSetValue).Value
            GfForm.NGDS_DGV(ColNGDSTotScnValue, RowNGDSTotScnValue).Value = GfForm.NGDS_DGV(ColNGDSKitScnValue, RowNGDSKitScnValue).Value + GfForm.NGDS_DGV(ColNGDSWtpScnValue, RowNGDSWtpScnValue).Value + GfForm.NGDS_DGV(ColNGDSAppScnValue, RowNGDSAppScnValue).Value + GfForm.NGDS_DGV(ColNGDSAccScnValue, RowNGDSAccScnValue).Value
            ' The kitchen and worktop supplements are combined here. When the kitchen supplement
            ' is 0 or less, the two are netted. For example, K = -100 and W = 30 give unused 70
            ' and supplement 0, while K = -20 and W = 50 give unused 0 and supplement 30. When the
            ' kitchen supplement is positive and the worktop's is 0 or less, they stay separate.
            ' For example, K = 50 and W = -20 give unused 20 and supplement 50. If both are
            ' exactly 0, no branch matches.
            dOrderSupplemnt = -GdSupplementKitchen - GdSupplementWorkTop
            If dOrderSupplemnt > 0 And GdSupplementKitchen <= 0 And GdSupplementWorkTop <= 0 Then
                dNotUsedTotal = Math.Abs(dOrderSupplemnt)
                dOrderSupplemnt = 0

            ElseIf dOrderSupplemnt > 0 And GdSupplementKitchen <= 0 And GdSupplementWorkTop > 0 Then
                dNotUsedTotal = Math.Abs(dOrderSupplemnt)
                dOrderSupplemnt = 0
            ElseIf dOrderSupplemnt <= 0 And GdSupplementKitchen > 0 And GdSupplementWorkTop <= 0 Then
                dNotUsedTotal = Math.Abs(GdSupplementWorkTop)
                dOrderSupplemnt = Math.Abs(GdSupplementKitchen)
            ElseIf dOrderSupplemnt > 0 And GdSupplementKitchen > 0 And GdSupplementWorkTop <= 0 Then
                dNotUsedTotal = Math.Abs(GdSupplementWorkTop)
                dOrderSupplemnt = Math.Abs(GdSupplementKitchen)
            ElseIf dOrderSupplemnt <= 0 And GdSupplementKitchen <= 0 And GdSupplementWorkTop > 0 Then
                dNotUsedTotal = 0
                dOrderSupplemnt = Math.Abs(dOrderSupplemnt)
            ElseIf dOrderSupplemnt <= 0 And GdSupplementKitchen > 0 And GdSupplementWorkTop > 0 Then
                dNotUsedTotal = 0
                dOrderSupplemnt = Math.Abs(dOrderSupplemnt)
            End If
            ' The combined kitchen/worktop figures lack decCvente, so they are scaled here before
            ' the appliance and accessory cells are added.
            GfForm.NGDS_DGV(ColNGDSTotNUSEValue, RowNGDSTotNUSEValue).Value = Math.Abs(dNotUsedTotal * decCvente) + GfForm.NGDS_DGV(ColNGDSAppNUSEValue, RowNGDSAppNUSEValue).Value + GfForm.NGDS_DGV(ColNGDSAccNUSEValue, RowNGDSAccNUSEValue).Value
            GfForm.NGDS_DGV(ColNGDSTotSUPValue, RowNGDSTotSUPValue).Value = Math.Abs(dOrderSupplemnt * decCvente) + GfForm.NGDS_DGV(ColNGDSAppSUPValue, RowNGDSAppSUPValue).Value + GfForm.NGDS_DGV(ColNGDSAccSUPValue, RowNGDSAccSUPValue).Value


        ElseIf GfForm.WTSet_CHB.CheckState = CheckState.Unchecked Then
            GfForm.NGDS_DGV(ColNGDSTotSetValue, RowNGDSTotSetValue).Value = GfForm.NGDS_DGV(ColNGDSKitSetValue, RowNGDSKitSetValue).Value + GfForm.NGDS_DGV(ColNGDSAppSetValue, RowNGDSAppSetValue).Value + GfForm.NGDS_DGV(ColNGDSAccSetValue, RowNGDSAccSetValue).Value
            GfForm.NGDS_DGV(ColNGDSTotScnValue, RowNGDSTotScnValue).Value = GfForm.NGDS_DGV(ColNGDSKitScnValue, RowNGDSKitScnValue).Value + GfForm.NGDS_DGV(ColNGDSAppScnValue, RowNGDSAppScnValue).Value + GfForm.NGDS_DGV(ColNGDSAccScnValue, RowNGDSAccScnValue).Value
            GfForm.NGDS_DGV(ColNGDSTotNUSEValue, RowNGDSTotNUSEValue).Value = GfForm.NGDS_DGV(ColNGDSKitNUSEValue, RowNGDSKitNUSEValue).Value + GfForm.NGDS_DGV(ColNGDSAppNUSEValue, RowNGDSAppNUSEValue).Value + GfForm.NGDS_DGV(ColNGDSAccNUSEValue, RowNGDSAccNUSEValue).Value
            GfForm.NGDS_DGV(ColNGDSTotSUPValue, RowNGDSTotSUPValue).Value = GfForm.NGDS_DGV(ColNGDSKitSUPValue, RowNGDSKitSUPValue).Value + GfForm.NGDS_DGV(ColNGDSAppSUPValue, RowNGDSAppSUPValue).Value + GfForm.NGDS_DGV(ColNGDSAccSUPValue, RowNGDSAccSUPValue).Value

        End If


        ' The maximum discount is the set-value total minus the set price, and the text is
        ' converted implicitly. For example, total 5000 and price 4200 give 800. An unused figure
        ' of 150 then leaves 650 used.
        GfForm.MAXSETDISCOUNT_TBX.Text = Math.Round(GfForm.NGDS_DGV(ColNGDSTotSetValue, RowNGDSTotSetValue).Value - GfForm.SETPRICE_TBX.Text, 2)
        GfForm.UNUSEDSETDISCOUNT_TBX.Text = Math.Round(GfForm.NGDS_DGV(ColNGDSTotNUSEValue, RowNGDSTotNUSEValue).Value, 2)
        GfForm.USEDSETDISCOUNT_TBX.Text = Math.Round(GfForm.MAXSETDISCOUNT_TBX.Text - GfForm.UNUSEDSETDISCOUNT_TBX.Text, 2)

        GfForm.SETELEMENT_TBX.Text = Math.Round(GfForm.NGDS_DGV(ColNGDSTotScnValue, RowNGDSTotScnValue).Value, 2)

        GfForm.SETDISCOUNT_TBX.Text = Math.Round(Convert.ToDouble(GfForm.USEDSETDISCOUNT_TBX.Text), 2)
        ' The element amount is the scene total minus the used discount. The auxiliary amount is
        ' added to it to give the total estimate.
        GfForm.AMOUNTELEMENTSET_TBX.Text = Math.Round(GfForm.SETELEMENT_TBX.Text - GfForm.SETDISCOUNT_TBX.Text, 2)
        GfForm.CORRESPONDINGAUX_TBX.Text = Math.Round(dCountOtherKitchenHT * dCoefABrut * decCvente, 2)
        GfForm.TOTALAMOUNTESTIMATE_TBX.Text = Math.Round(Convert.ToDouble(GfForm.AMOUNTELEMENTSET_TBX.Text) + Convert.ToDouble(GfForm.CORRESPONDINGAUX_TBX.Text), 2)

        ' Unchecked copies the same figures into the N… boxes. Checked multiplies the maximum
        ' discount, used discount, element amount and auxiliary amount by CoefVenteSet_TBX. For
        ' example, a coefficient of 1.2 turns a used discount of 650 into 780. An Indeterminate
        ' state writes neither.
        Select Case GfForm.NPurchase_CHB.CheckState
            Case CheckState.Unchecked
                GfForm.NMAXSETDISCOUNT_TBX.Text = Math.Round(GfForm.NGDS_DGV(ColNGDSTotSetValue, RowNGDSTotSetValue).Value - GfForm.SETPRICE_TBX.Text, 2)
                GfForm.UNUSEDSETDISCOUNT_TBX.Text = Math.Round(GfForm.NGDS_DGV(ColNGDSTotNUSEValue, RowNGDSTotNUSEValue).Value, 2)
                GfForm.USEDSETDISCOUNT_TBX.Text = Math.Round(GfForm.MAXSETDISCOUNT_TBX.Text - GfForm.UNUSEDSETDISCOUNT_TBX.Text, 2)

                GfForm.SETELEMENT_TBX.Text = Math.Round(GfForm.NGDS_DGV(ColNGDSTotScnValue, RowNGDSTotScnValue).Value, 2)
                GfForm.NSETDISCOUNT_TBX.Text = Math.Round(Convert.ToDouble(GfForm.USEDSETDISCOUNT_TBX.Text), 2)
                GfForm.AMOUNTELEMENTSET_TBX.Text = Math.Round(GfForm.SETELEMENT_TBX.Text - GfForm.NSETDISCOUNT_TBX.Text, 2)
                GfForm.CORRESPONDINGAUX_TBX.Text = Math.Round(dCountOtherKitchenHT * dCoefABrut * decCvente, 2)
                GfForm.NTOTALAMOUNTESTIMATE_TBX.Text = Math.Round(Convert.ToDouble(GfForm.AMOUNTELEMENTSET_TBX.Text) + Convert.ToDouble(GfForm.CORRESPONDINGAUX_TBX.Text), 2)

            Case CheckState.Checked
                GfForm.NMAXSETDISCOUNT_TBX.Text = Math.Round((GfForm.NGDS_DGV(ColNGDSTotSetValue, RowNGDSTotSetValue).Value - GfForm.SETPRICE_TBX.Text) * CDbl(GfSGForm.CoefVenteSet_TBX.Text), 2)
                GfForm.UNUSEDSETDISCOUNT_TBX.Text = Math.Round(GfForm.NGDS_DGV(ColNGDSTotNUSEValue, RowNGDSTotNUSEValue).Value, 2)
                ' USEDSETDISCOUNT_TBX is still derived from the unscaled MAXSETDISCOUNT_TBX. The
                ' coefficient is applied afterwards, when NSETDISCOUNT_TBX is set.
                GfForm.USEDSETDISCOUNT_TBX.Text = Math.Round(GfForm.MAXSETDISCOUNT_TBX.Text - GfForm.UNUSEDSETDISCOUNT_TBX.Text, 2)

                GfForm.SETELEMENT_TBX.Text = Math.Round(GfForm.NGDS_DGV(ColNGDSTotScnValue, RowNGDSTotScnValue).Value, 2)

                GfForm.NSETDISCOUNT_TBX.Text = Math.Round(Convert.ToDouble(GfForm.USEDSETDISCOUNT_TBX.Text) * GfSGForm.CoefVenteSet_TBX.Text, 2)
                ' Only the scaled scene total is rounded. NSETDISCOUNT_TBX is then subtracted from
                ' it as text converted implicitly.
                GfForm.AMOUNTELEMENTSET_TBX.Text = Math.Round(GfForm.SETELEMENT_TBX.Text * GfSGForm.CoefVenteSet_TBX.Text, 2) - GfForm.NSETDISCOUNT_TBX.Text
                GfForm.CORRESPONDINGAUX_TBX.Text = Math.Round(dCountOtherKitchenHT * dCoefABrut * GfSGForm.CoefVenteSet_TBX.Text, 2)
                GfForm.NTOTALAMOUNTESTIMATE_TBX.Text = Math.Round(Convert.ToDouble(GfForm.AMOUNTELEMENTSET_TBX.Text) + Convert.ToDouble(GfForm.CORRESPONDINGAUX_TBX.Text), 2)
        End Select

        ReadDisplayCalculateSetting()

        ' SELSET_DGV must already have a row 0 and at least three columns. Column 0 gets the set
        ' code and column 2 gets the element amount.
        GfForm.SELSET_DGV(0, 0).Value = sSetCode
        GfForm.SELSET_DGV(2, 0).Value = GfForm.AMOUNTELEMENTSET_TBX.Text

        ' These message boxes appear only when the debug flags are set, and they show intermediate
        ' values.
        If GbDebugValue = True Then
            MsgBox("GdCountOtherKitchenHT: " & GdCountOtherKitchenHT & vbNewLine & "dEstimateOtherKitchen: " & dCountOtherKitchenHT & vbNewLine & "dCoefABrut: " & dCoefABrut)
        End If

        If GbDebugChkWtp = True Then
            MsgBox("WTSet_CHB.CheckState: " & GfForm.WTSet_CHB.CheckState & vbNewLine & "sSetCode: " & sSetCode & vbNewLine & "sSetPrice: " & sSetPrice)
        End If
    End Sub

End Module
