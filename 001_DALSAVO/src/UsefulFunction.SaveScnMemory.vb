' Snapshots the current set pricing into the scene so it travels with the saved scene, by reading
' module-level globals and text boxes on two forms (GfForm and GfSGForm) and writing each value as
' a string through GoScene.SceneSetCustomInfo under a fixed key, tagged with GiSessionId. For each
' of the four product groups it stores the set value, the bloc amount and their positive
' difference, in both HT and point terms, with "-" standing in for any difference that is zero or
' negative. It also stores per-group supplements, a localized set label and a calculation heading,
' and the raw numeric globals again under KeyScnSet* keys. As a side effect it recomputes
' dCoefANetAcc from the net discount box before any writes happen. GbOk is reassigned by every
' call, so only the outcome of the final write is left in it.
Partial Friend Module UsefulFunction

    Public Sub SaveValueInScnMemory()

        'scene save
        Dim sCode As String
        Dim sHT As String
        Dim sKitchenHT As String
        Dim sKitchenPoint As String
        Dim sWorkTopHT As String
        Dim sWorkTopPoint As String
        Dim sApplianceHT As String
        Dim sAppliancePoint As String
        Dim sAccessorieHT As String
        Dim sAccessoriePoint As String
        Dim sSuppKitchenHT As String
        Dim sSuppKitchenPoint As String
        Dim sSuppWorkTopHT As String
        Dim sSuppWorkTopPoint As String
        Dim sSuppApplianceHT As String
        Dim sSuppAppliancePoint As String
        Dim sSuppAccessorieHT As String
        Dim sSuppAccessoriePoint As String
        Dim sSuppPlusKitchenHT As String
        Dim sSuppPlusWorkTopHT As String
        Dim sSuppPlusApplianceHT As String
        Dim sSuppPlusAccessorieHT As String
        Dim sTotalHT As String
        Dim sTotalPoint As String
        Dim sPurchaseHT As String
        Dim sBlocPriceTTC As String
        Dim sBlocPriceHT As String
        Dim sDiscountText As String
        Dim sCalculBlocText As String
        Dim sAmountKitchenHT As String
        Dim sAmountKitchenPoint As String
        Dim sAmountWorkTopHT As String
        Dim sAmountWorkTopPoint As String
        Dim sAmountApplianceHT As String
        Dim sAmountAppliancePoint As String
        Dim sAmountAccessorieHT As String
        Dim sAmountAccessoriePoint As String

        ' The set code comes from the global reference, while the set price and the total point
        ' value are taken as the text shown in the form, not recomputed.
        sCode = GsSetRef
        sHT = GfSGForm.Net_TBX.Text
        sTotalPoint = GfSGForm.TotalNet_TBX.Text

        '-----------enregistre valeurs des couts
        sKitchenHT = GdKitchenHTSet
        sKitchenPoint = GdKitchenPointSet
        sAmountKitchenHT = GdAmountHTKitchenSet
        sAmountKitchenPoint = GdAmountPointKitchenSet
        ' The stored difference is the set value minus the bloc amount, kept only when strictly
        ' positive: 1200 - 1000 gives "200", while 1000 - 1200 or equal values give "-". The same
        ' rule is repeated for points and for each of the other three groups.
        If ((GdKitchenHTSet - GdAmountHTKitchenSet) > 0) Then
            sSuppKitchenHT = (GdKitchenHTSet - GdAmountHTKitchenSet)
        Else
            sSuppKitchenHT = "-"
        End If
        If ((GdKitchenPointSet - GdAmountPointKitchenSet) > 0) Then
            sSuppKitchenPoint = (GdKitchenPointSet - GdAmountPointKitchenSet)
        Else
            sSuppKitchenPoint = "-"
        End If

        sWorkTopHT = GdWorkTopHTSet
        sWorkTopPoint = GdWorkTopPointSet
        sAmountWorkTopHT = GdAmountHTWorkTopSet
        sAmountWorkTopPoint = GdAmountPointWorkTopSet
        If ((GdWorkTopHTSet - GdAmountHTWorkTopSet) > 0) Then
            sSuppWorkTopHT = (GdWorkTopHTSet - GdAmountHTWorkTopSet)
        Else
            sSuppWorkTopHT = "-"
        End If
        If ((GdWorkTopPointSet - GdAmountPointWorkTopSet) > 0) Then
            sSuppWorkTopPoint = (GdWorkTopPointSet - GdAmountPointWorkTopSet)
        Else
            sSuppWorkTopPoint = "-"
        End If

        sApplianceHT = GdApplianceHTSet
        sAppliancePoint = GdAppliancePointSet
        sAmountApplianceHT = GdAmountHTApplianceSet
        sAmountAppliancePoint = GdAmountPointApplianceSet
        If ((GdApplianceHTSet - GdAmountHTApplianceSet) > 0) Then
            sSuppApplianceHT = (GdApplianceHTSet - GdAmountHTApplianceSet)
        Else
            sSuppApplianceHT = "-"
        End If
        If ((GdAppliancePointSet - GdAmountPointApplianceSet) > 0) Then
            sSuppAppliancePoint = (GdAppliancePointSet - GdAmountPointApplianceSet)
        Else
            sSuppAppliancePoint = "-"
        End If

        sAccessorieHT = GdAccessorieHTSet
        sAccessoriePoint = GdAccessoriePointSet
        sAmountAccessorieHT = GdAmountHTAccessorieSet
        sAmountAccessoriePoint = GdAmountPointAccessorieSet
        If ((GdAccessorieHTSet - GdAmountHTAccessorieSet) > 0) Then
            sSuppAccessorieHT = (GdAccessorieHTSet - GdAmountHTAccessorieSet)
        Else
            sSuppAccessorieHT = "-"
        End If
        If ((GdAccessoriePointSet - GdAmountPointAccessorieSet) > 0) Then
            sSuppAccessoriePoint = (GdAccessoriePointSet - GdAmountPointAccessorieSet)
        Else
            sSuppAccessoriePoint = "-"
        End If

        ' The furniture supplement is written only when positive; zero or negative supplements are
        ' stored as "-".
        If (GdSupplementKitchen > 0) Then
            sSuppPlusKitchenHT = GdSupplementKitchen
        Else
            sSuppPlusKitchenHT = "-"
        End If

        ' The work top supplement defaults to a single space and only changes when the work top
        ' check box is checked. dDiff is the negated sum of the furniture and work top
        ' supplements, and only the two branches where dDiff <= 0 and the work top supplement is
        ' positive produce a number; every other combination, and the case where both supplements
        ' are zero and no branch matches, leaves the single space.
        sSuppPlusWorkTopHT = " "
        Dim dDiff As Double
        If (GfForm.WTSet_CHB.CheckState = CheckState.Checked) Then
            dDiff = -GdSupplementKitchen - GdSupplementWorkTop
            If (dDiff > 0 And GdSupplementKitchen <= 0 And GdSupplementWorkTop <= 0) Then
                sSuppPlusWorkTopHT = " "
            ElseIf (dDiff > 0 And GdSupplementKitchen <= 0 And GdSupplementWorkTop > 0) Then
                sSuppPlusWorkTopHT = " "
            ElseIf (dDiff <= 0 And GdSupplementKitchen > 0 And GdSupplementWorkTop <= 0) Then
                sSuppPlusWorkTopHT = " "
            ElseIf (dDiff > 0 And GdSupplementKitchen > 0 And GdSupplementWorkTop <= 0) Then
                sSuppPlusWorkTopHT = " "
            ElseIf (dDiff <= 0 And GdSupplementKitchen <= 0 And GdSupplementWorkTop > 0) Then
                ' Furniture supplement 0 and work top supplement 50 give dDiff = -50, so this
                ' branch stores Abs(-50) = "50".
                sSuppPlusWorkTopHT = Math.Abs(dDiff)
            ElseIf (dDiff <= 0 And GdSupplementKitchen > 0 And GdSupplementWorkTop > 0) Then
                ' Furniture supplement 10 and work top supplement 50 give dDiff = -60, but this
                ' branch stores only the work top part, "50", not the combined 60.
                sSuppPlusWorkTopHT = Math.Abs(GdSupplementWorkTop)
            End If
        End If
        If (GdSupplementAppliance > 0) Then
            sSuppPlusApplianceHT = GdSupplementAppliance
        Else
            sSuppPlusApplianceHT = "-"
        End If

        ' The net discount box holds a percentage; 15 gives 1 - 0.15 = 0.85, rounded to two
        ' decimals. CDbl throws if the box text is not numeric, which aborts the sub before any
        ' scene key is written.
        dCoefANetAcc = Math.Round(1 - (CDbl(GfSGForm.RemNet_TBX.Text) * 0.01), 2)

        If (GdSupplementAccessorie > 0) Then
            sSuppPlusAccessorieHT = GdSupplementAccessorie
        Else
            sSuppPlusAccessorieHT = "-"
        End If

        '----------------------------------------------------------
        sTotalHT = GfForm.TOTALAMOUNTESTIMATE_TBX.Text
        ' The value read from NTOTALAMOUNTESTIMATE_TBX is the one that ends up under KeySetTotal.
        sTotalHT = GfForm.NTOTALAMOUNTESTIMATE_TBX.Text

        ' The Danish culture with the "0.00" pattern always gives two decimals with a comma
        ' separator and no grouping, so 1234.5 becomes "1234,50" whatever the machine culture is.
        sPurchaseHT = GdPurchasePrice.ToString("0.00", System.Globalization.CultureInfo.CreateSpecificCulture("da-DK"))


        ' The HT and TTC set prices are computed elsewhere and are copied here without further
        ' conversion.
        sBlocPriceHT = GdSetPriceInScnHT
        sBlocPriceTTC = GdSetPriceInScnTTC
        sDiscountText = ""
        sCalculBlocText = ""
        ' Only the label text depends on the language code; FRA, ENG and ROM all use "Set" for the
        ' discount label, and any unrecognized code falls back to the English texts.
        If GLanguage = "FRA" Then
            sDiscountText = "Set " & sCode
            sCalculBlocText = "Calcul de set"
        ElseIf GLanguage = "ESP" Then
            sDiscountText = "Bloque " & sCode
            sCalculBlocText = "Cálculo de bloque"
        ElseIf GLanguage = "ENG" Then
            sDiscountText = "Set " & sCode
            sCalculBlocText = "Calculation of set"
        ElseIf GLanguage = "DEU" Then
            sDiscountText = "Block " & sCode
            sCalculBlocText = "Berechnung von block"
        ElseIf GLanguage = "HUN" Then
            sDiscountText = "Készlet " & sCode
            sCalculBlocText = "Blokk számítása"
        ElseIf GLanguage = "ROM" Then
            sDiscountText = "Set " & sCode
            sCalculBlocText = "Calculul setului"
        Else
            sDiscountText = "Set " & sCode
            sCalculBlocText = "Calculation of set"
        End If

        ' The placement flag and the check box state are written as Boolean strings via CStr, so
        ' they read back as "True" or "False".
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, CStr(GbSETisOK), "KeyScnSetIsPlaced")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, CStr(GfForm.WTSet_CHB.Checked), "KeyScnSetWorkTopCheckBox")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, GsGP, "KeyScnSetPriceGroup")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, GsCMP, "KeyScnSetCodeModel")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, sCode, "KeySetCode")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, sHT, "KeySetPrice")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, sTotalPoint, "KeySetPurchasePrice")

        ' Each group writes six keys in the same order: scene value, bloc amount and positive
        ' difference, each as price then point.
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, sKitchenHT, "KeySetScnFurnitureValuePrice")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, sKitchenPoint, "KeySetScnFurnitureValuePoint")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, sAmountKitchenHT, "KeySetBlocFurnitureValuePrice")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, sAmountKitchenPoint, "KeySetBlocFurnitureValuePoint")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, sSuppKitchenHT, "KeySetFurniturePlusValuePrice")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, sSuppKitchenPoint, "KeySetFurniturePlusValuePoint")

        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, sWorkTopHT, "KeySetScnWorkTopValuePrice")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, sWorkTopPoint, "KeySetScnWorkTopValuePoint")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, sAmountWorkTopHT, "KeySetBlocWorkTopValuePrice")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, sAmountWorkTopPoint, "KeySetBlocWorkTopValuePoint")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, sSuppWorkTopHT, "KeySetWorkTopPlusValuePrice")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, sSuppWorkTopPoint, "KeySetWorkTopPlusValuePoint")

        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, sApplianceHT, "KeySetScnApplianceValuePrice")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, sAppliancePoint, "KeySetScnApplianceValuePoint")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, sAmountApplianceHT, "KeySetBlocApplianceValuePrice")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, sAmountAppliancePoint, "KeySetBlocApplianceValuePoint")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, sSuppApplianceHT, "KeySetAppliancePlusValuePrice")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, sSuppAppliancePoint, "KeySetAppliancePlusValuePoint")


        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, sAccessorieHT, "KeySetScnAccessorieValuePrice")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, sAccessoriePoint, "KeySetScnAccessorieValuePoint")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, sAmountAccessorieHT, "KeySetBlocAccessorieValuePrice")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, sAmountAccessoriePoint, "KeySetBlocAccessorieValuePoint")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, sSuppAccessorieHT, "KeySetAccessoriePlusValuePrice")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, sSuppAccessoriePoint, "KeySetAccessoriePlusValuePoint")

        ' The furniture supplement goes under KeySetFurniturePlusValue, and the work top key gets
        ' the net value, which may be a single space.
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, sSuppPlusKitchenHT, "KeySetFurniturePlusValue")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, sSuppPlusWorkTopHT, "KeySetWorkTopPlusValue")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, sSuppPlusApplianceHT, "KeySetAppliancePlusValue")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, sSuppPlusAccessorieHT, "KeySetAccessoriePlusValue")

        ' The total written here is the form text, whereas the purchase total uses the
        ' Danish-formatted number built above.
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, sTotalHT, "KeySetTotal")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, sPurchaseHT, "KeySetPurchaseTotal")

        ' Both localized strings are always written, even when empty, so a scene saved with any
        ' language has these keys present.
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, sBlocPriceHT, "KeySetBlocPriceHT")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, sBlocPriceTTC, "KeySetBlocPriceTTC")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, sDiscountText, "KeySetDiscountText")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, sCalculBlocText, "KeySetCalculBlocText")

        '------------------------------------------------------
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, CStr(GdKitchenPointSet), "KeyScnSetFurniturePointSet")
        ' These KeyScnSet* keys repeat the group values as plain CStr conversions of the globals,
        ' keeping numeric zeros and negatives that the display keys above replaced with "-".
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, CStr(GdKitchenHTSet), "KeyScnSetFurnitureHT")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, GsKitchenHeading, "KeyScnSetFurnitureHeading")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, GsCoefAKitchen, "KeyScnSetPurchaseCoefficientFurniture")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, GsCoefVKitchen, "KeyScnSetSellCoefficientFurniture")

        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, CStr(GdWorkTopPointSet), "KeyScnSetWorkTopPointSet")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, CStr(GdWorkTopHTSet), "KeyScnSetWorkTopHT")

        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, CStr(GdAppliancePointSet), "KeyScnSetAppliancePointSet")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, CStr(GdApplianceHTSet), "KeyScnSetApplianceHT")
        ' Appliance and accessory headings are written from the HEADINGRANK constants, while the
        ' furniture heading comes from the GsKitchenHeading global.
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, HEADINGRANK_APPLIANCE, "KeyScnSetApplianceHeading")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, GsCoefAAppliance, "KeyScnSetPurchaseCoefficientAppliance")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, GsCoefVAppliance, "KeyScnSetSellCoefficientAppliance")

        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, CStr(GdAccessoriePointSet), "KeyScnSetAccessoriePointSet")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, CStr(GdAccessorieHTSet), "KeyScnSetAccessorieHT")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, HEADINGRANK_ACCESSORIE, "KeyScnSetAccessorieHeading")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, GsCoefAAccessorie, "KeyScnSetPurchaseCoefficientAccessorie")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, GsCoefVAccessorie, "KeyScnSetSellCoefficientAccessorie")

        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, CStr(GdAmountHTKitchenSet), "KeyScnSetAmountFurnitureHT")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, CStr(GdAmountHTWorkTopSet), "KeyScnSetAmountWorkTopHT")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, CStr(GdAmountHTApplianceSet), "KeyScnSetAmountApplianceHT")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, CStr(GdAmountHTAccessorieSet), "KeyScnSetAmountAccessorieHT")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, CStr(GdAmountPointKitchenSet), "KeyScnSetAmountFurniturePoint")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, CStr(GdAmountPointWorkTopSet), "KeyScnSetAmountWorkTopPoint")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, CStr(GdAmountPointApplianceSet), "KeyScnSetAmountAppliancePoint")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, CStr(GdAmountPointAccessorieSet), "KeyScnSetAmountAccessoriePoint")
        ' The difference and point value globals are written with their save variants next to the
        ' current ones, so both sets are available when the scene is read back.
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, CStr(GdDiffSave), "KeyScnSetDifferenceSave")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, CStr(GdDiffKitSave), "KeyScnSetDifferenceFurnitureSave")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, CStr(GdDiffAppSave), "KeyScnSetDifferenceApplianceSave")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, CStr(GdDiffAccSave), "KeyScnSetDifferenceAccessorieSave")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, CStr(GdTotReelSaveDiff), "KeyScnSetTotalRealSaveDifference")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, GsPointValueKit, "KeyScnSetPointValueFurniture")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, GsPointValueAcc, "KeyScnSetPointValueAccessorie")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, GsPointValueApp, "KeyScnSetPointValueAppliance")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, GsPointValueKitSave, "KeyScnSetPointValueFurnitureSave")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, GsPointValueAccSave, "KeyScnSetPointValueAccessorieSave")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, GsPointValueAppSave, "KeyScnSetPointValueApplianceSave")

        ' The current set reference and price are stored alongside the first reference and price,
        ' so the scene keeps both pairs.
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, GsSetRef, "KeyScnSetReference")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, GsSetPrice, "KeyScnSetPrice")

        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, GsSetRefFirst, "KeyScnSetReferenceFirst")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, GsSetPriceFirst, "KeyScnSetPriceFirst")

        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, GsSupplierName, "KeyScnSetSupplierName")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, GsSupplierSetisOK, "KeyScnSetSupplierIsPlaced")
        ' The row change indexes are converted with CStr and stored last, after the supplier name
        ' and supplier placement flag.
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, CStr(GiRowChg), "KeyScnSetRowChange")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, CStr(GiRowChgSel), "KeyScnSetRowChangeSelection")

    End Sub

End Module
