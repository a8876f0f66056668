' Fills the set comparison grid GDS_DGV and the summary text boxes on GfForm from a chosen set's
' price and the point totals held in module globals. Point counts become amounts for furniture,
' appliances and accessories through per-category point values. Each element amount is snapped to
' the scene's estimate total when within 1, then compared with the set amount so the gap lands in
' either the unused or the surcharge column. The EuroPtsDisplay_CHB checkbox chooses between
' neutral coefficients of 1 and the discount coefficients passed in. The totals row then drives a
' chain of text boxes ending in the estimate total, and the supplement globals are written for
' later use.
Imports System
Imports System.Diagnostics
Imports Microsoft.VisualBasic
Imports System.IO.File
Imports System.Runtime.InteropServices
Imports System.Reflection



Partial Module UsefulFunction


    '-------------------------------------------------------
    'DisplayValue
    '-------------------------------------------------------
    Sub DisplayValue(ByVal iSessionId As Integer, ByVal sSetCode As String, ByVal sSetPrice As String, _
                    ByVal dSetDiff As Double, ByVal dCoefABrut As Double, ByVal dCoefANetAcc As Double, _
                    ByVal dCoefANetApp As Double, ByVal decCvente As Double)

        'Move here from AdditionalOption code as the values are being used for calculation earlier in the process
        Dim decAmountKitchen As Double
        Dim decAmountAppliance As Double
        Dim decAmountAccessorie As Double
        ' Each category has a set amount (points granted by the set) and an element amount (points
        ' of the placed items); the grid compares the two.
        Dim dAmountPointKitchenSet As Double
        Dim dAmountPointAppSet As Double
        Dim dAmountPointAccSet As Double

        Dim bControl As Boolean
        bControl = True
        Dim decSetPoint As Double
        Dim decSetCvente As Double
        Dim dPointValueKit As Double
        Dim dPointValueAcc As Double
        Dim dPointValueApp As Double


        ' An empty set price stops the routine before any box or grid cell is touched, so the form
        ' keeps its previous values.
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
        Else
            ' Each point value has its dot swapped for the current culture's decimal separator
            ' before the implicit String-to-Double conversion.
            dPointValueKit = GsPointValueKit.Replace(".", GsDecimalSeparator)
            ' The assignments convert String to Double implicitly, so a value that does not parse
            ' after the separator swap throws here.
            dPointValueAcc = GsPointValueAcc.Replace(".", GsDecimalSeparator)
            dPointValueApp = GsPointValueApp.Replace(".", GsDecimalSeparator)
            ' A zero accessory or appliance point value falls back to the kitchen value, so those
            ' categories are never priced at zero.
            If dPointValueAcc = 0 Then
                dPointValueAcc = dPointValueKit
            End If
            If dPointValueApp = 0 Then
                dPointValueApp = dPointValueKit
            End If

            decSetPoint = Convert.ToDouble(sSetPrice)
            ' The set price in points: with a set price of 5000 and a saved kitchen point value of
            ' 2.5, the result is Math.Round(2000, 0) = 2000.
            decSetCvente = Math.Round(decSetPoint / GsPointValueKitSave.Replace(".", GsDecimalSeparator), 0)
            GfSGForm.Net_TBX.Text = Convert.ToString(Math.Round(decSetPoint, 2))
        End If

        ReadDisplayCalculateSetting()

        ' Checked is Boolean, so Case 0 matches False and Case bControl, fixed at True, matches a
        ' ticked box.
        Select Case GfForm.EuroPtsDisplay_CHB.Checked
            Case 0
                GfForm.MF_OK_BTN.Enabled = False

                ' dCoefRemNet is not a parameter and keeps this value after the call; the other
                ' coefficients are ByVal, so forcing them to 1 only affects this call.
                dCoefRemNet = 1
                dCoefABrut = 1
                dCoefANetApp = 1
                dCoefANetAcc = 1
                decCvente = 1

                ' With the box unticked, the set price is shown as the rounded point count, not as
                ' a currency amount.
                GfForm.SETPRICE_TBX.Text = Convert.ToString(decSetCvente)

            Case bControl

                IfSetIsOnPlaceDisableBnOkBtn()

                ' Percentage discount turned into a multiplier, rounded to two places: GdRemNet 15
                ' gives 1 - 0.15 = 0.85.
                dCoefRemNet = Math.Round(1 - GdRemNet * 0.01, 2)

                If GbPurchasePrice = True Then

                    GfForm.SETPRICE_TBX.Text = Math.Round(Convert.ToDouble(GfSGForm.TotalVenteSet_TBX.Text), 2)
                    GfForm.Refresh()
                Else
                    ' In net mode decCvente is neutralised, so every grid amount below is
                    ' multiplied by 1.
                    decCvente = 1

                    GfForm.SETPRICE_TBX.Text = Math.Round(Convert.ToDouble(GfSGForm.TotalNet_TBX.Text), 2)

                    GfForm.Refresh()
                End If

        End Select


        ReadDisplayCalculateSetting()

        Dim VariationHT As Double
        Dim VariationHT1 As Double
        Dim iRowIndex_KitchenHead As Integer
        Dim iRowIndex_ApplianceHead As Integer
        Dim iRowIndex_AccessoryHead As Integer
        Dim VariationMobilier As Double
        Dim VariationElectro As Double
        Dim VariationAccessoire As Double


        'Card DisplaySET
        Dim RubriqueMobilier As String = ""
        Dim RubriqueElectro As String = ""
        Dim RubriqueAccess As String = ""
        Dim RubriqueTotaux As String = ""

        If GLanguage = "FRA" Then
            RubriqueMobilier = "Meuble / P.d.T."
            RubriqueElectro = "Electroménager"
            RubriqueAccess = "Accessoires"
            RubriqueTotaux = "Totaux"

        ElseIf GLanguage = "ESP" Then
            RubriqueMobilier = "Mueble / Encim."
            RubriqueElectro = "Electrodomésticos"
            RubriqueAccess = "Accesorios"
            RubriqueTotaux = "Totales"

        ElseIf GLanguage = "ENG" Then
            RubriqueMobilier = "Furnit./ Work."
            RubriqueElectro = "Appliances"
            RubriqueAccess = "Accessories"
            RubriqueTotaux = "Totals"
        ElseIf GLanguage = "DEU" Then
            RubriqueMobilier = "Möbel / Arbeits."
            RubriqueElectro = "Elektrogeräte"
            RubriqueAccess = "Zubehör"
            RubriqueTotaux = "Total"
        ElseIf GLanguage = "HUN" Then
            RubriqueMobilier = "Bútor/ Munkalap"
            RubriqueElectro = "Készülékek"
            RubriqueAccess = "Tartozékok"
            RubriqueTotaux = "Összesítés"
        ElseIf GLanguage = "ROM" Then
            RubriqueMobilier = "Mobilă  / P.d.L."
            RubriqueElectro = "Electrocascnice"
            RubriqueAccess = "Accesorii"
            RubriqueTotaux = "Totaluri"
        Else
            RubriqueMobilier = "Furnit./ Work."
            RubriqueElectro = "Appliances"
            RubriqueAccess = "Accessories"
            RubriqueTotaux = "Totals"
        End If


        ' Every amount is points times the category point value, rounded to two places: 120
        ' kitchen points at 10.5 give 1260.
        dAmountPointKitchenSet = Math.Round(GdAmountPointKitchenSet * dPointValueKit, 2)
        decAmountKitchen = Math.Round(GdKitchenPointSet * dPointValueKit, 2)
        ' Kitchen points outside the set; this value is only used later for CORRESPONDINGAUX_TBX
        ' and the debug message.
        VariationHT = Math.Round(GdCountOtherKitchenPoint * dPointValueKit, 2)
        dAmountPointAppSet = Math.Round(GdAmountPointApplianceSet * dPointValueApp, 2)
        decAmountAppliance = Math.Round(GdAppliancePointSet * dPointValueApp, 2)
        dAmountPointAccSet = Math.Round(GdAmountPointAccessorieSet * dPointValueAcc, 2)
        decAmountAccessorie = Math.Round(GdAccessoriePointSet * dPointValueAcc, 2)


        'Heading Funiture

        GfForm.GDS_DGV.Item(0, 0).Value = RubriqueMobilier

        GfForm.GDS_DGV.Item(1, 0).Value = Math.Round(dAmountPointKitchenSet * dCoefABrut * decCvente, 2)

        ' The stored heading number is shifted by one to form the row index used in the scene
        ' keyword queries.
        iRowIndex_KitchenHead = Convert.ToInt32(GsKitchenHeading) + 1

        'Heading Appliances
        '--------------------
        iRowIndex_ApplianceHead = Convert.ToInt32(GsApplianceHeading) + 1

        'Heading Accessories
        '---------------------
        iRowIndex_AccessoryHead = Convert.ToInt32(GsAccessorieHeading) + 1

        Dim sEstimate_TotalSalePrice_Kitchen As String = GoScene.SceneGetKeywordInfo(iSessionId, "@Rubrique.TotalVenteHT(" & iRowIndex_KitchenHead & "," & iRowIndex_KitchenHead & ",2)")
        Dim sEstimate_TotalSalePrice_Appliance As String = GoScene.SceneGetKeywordInfo(iSessionId, "@Rubrique.TotalVenteHT(" & iRowIndex_ApplianceHead & "," & iRowIndex_ApplianceHead & ",2)")
        Dim sEstimate_TotalSalePrice_Accessory As String = GoScene.SceneGetKeywordInfo(iSessionId, "@Rubrique.TotalVenteHT(" & iRowIndex_AccessoryHead & "," & iRowIndex_AccessoryHead & ",2)")


        'Funiture

        'modif duretour m-d-y
        'compare sEstimate_TotalSalePrice_Kitchen point et valueSet(value kitchen object variable)
        If Math.Abs(decAmountKitchen - Convert.ToDouble(sEstimate_TotalSalePrice_Kitchen)) < 1 Then
            ' Adopting the estimate total when the gap is under 1 removes rounding drift between
            ' the point-based and scene totals: 1234.56 against 1234.90 becomes 1234.90.
            decAmountKitchen = Convert.ToDouble(sEstimate_TotalSalePrice_Kitchen)
        End If
        'End of modif duretour m-d-y


        GfForm.GDS_DGV.Item(2, 0).Value = Math.Round(decAmountKitchen * dCoefABrut * decCvente, 2)
        ' Set minus elements, both scaled the same way as columns 1 and 2; a negative result means
        ' the elements exceed the set.
        VariationMobilier = Math.Round(dAmountPointKitchenSet * dCoefABrut * decCvente - decAmountKitchen * dCoefABrut * decCvente, 2)

        ' Supplement is elements minus set without decCvente and can be negative; set 1000 and
        ' elements 1200 with a coefficient of 1 give 200.
        GdSupplementKitchen = Math.Round(decAmountKitchen * dCoefABrut - dAmountPointKitchenSet * dCoefABrut, 2)


        ' A shortfall puts the absolute gap in column 4 and 0 in column 3; a set above the
        ' elements shows the gap in red in column 3 and 0 in column 4. For set 1000 and elements
        ' 1200, column 3 gets 0 and column 4 gets 200.
        If VariationMobilier <= 0 Then
            GfForm.GDS_DGV.Item(3, 0).Style.ForeColor = Color.Black
            GfForm.GDS_DGV.Item(3, 0).Value = Math.Round(0.0, 2)

            GfForm.GDS_DGV.Item(4, 0).Value = Math.Abs(VariationMobilier)

            ' The variation is reread from column 4 after the cell is filled.
            VariationMobilier = GfForm.GDS_DGV.Item(4, 0).Value
        Else
            GfForm.GDS_DGV.Item(3, 0).Style.ForeColor = Color.Red
            GfForm.GDS_DGV.Item(3, 0).Value = VariationMobilier

            GfForm.GDS_DGV.Item(4, 0).Value = Math.Round(0.0, 2)

            VariationMobilier = GfForm.GDS_DGV.Item(4, 0).Value
        End If

        'Electromenager
        GfForm.GDS_DGV.Item(0, 1).Value = RubriqueElectro

        ' Appliance set amounts use the net discount multiplier while the element side uses
        ' dCoefANetApp, so the two columns can differ even at equal point amounts.
        GfForm.GDS_DGV.Item(1, 1).Value = Math.Round(dAmountPointAppSet * dCoefRemNet * decCvente, 2)

        If Math.Abs(decAmountAppliance - Convert.ToDouble(sEstimate_TotalSalePrice_Appliance)) < 1 Then
            decAmountAppliance = Convert.ToDouble(sEstimate_TotalSalePrice_Appliance)
        End If

        GfForm.GDS_DGV.Item(2, 1).Value = Math.Round(decAmountAppliance * dCoefANetApp * decCvente, 2)
        VariationElectro = Math.Round(dAmountPointAppSet * dCoefRemNet * decCvente - decAmountAppliance * dCoefANetApp * decCvente, 2)

        ' Same sign rule as the kitchen supplement, with each side's own coefficient.
        GdSupplementAppliance = Math.Round(decAmountAppliance * dCoefANetApp - dAmountPointAppSet * dCoefRemNet, 2)

        If VariationElectro <= 0 Then
            GfForm.GDS_DGV.Item(3, 1).Style.ForeColor = Color.Black
            GfForm.GDS_DGV.Item(3, 1).Value = Math.Round(0.0, 2)

            GfForm.GDS_DGV.Item(4, 1).Value = Math.Abs(VariationElectro)

            VariationElectro = GfForm.GDS_DGV.Item(4, 1).Value
        Else
            GfForm.GDS_DGV.Item(3, 1).Style.ForeColor = Color.Red
            GfForm.GDS_DGV.Item(3, 1).Value = VariationElectro

            GfForm.GDS_DGV.Item(4, 1).Value = Math.Round(0.0, 2)

            VariationElectro = GfForm.GDS_DGV.Item(4, 1).Value
        End If

        'Accessory
        GfForm.GDS_DGV.Item(0, 2).Value = RubriqueAccess

        ' Accessory set amounts use dCoefRemNet, like appliances.
        GfForm.GDS_DGV.Item(1, 2).Value = Math.Round(dAmountPointAccSet * dCoefRemNet * decCvente, 2)

        If Math.Abs(decAmountAccessorie - Convert.ToDouble(sEstimate_TotalSalePrice_Accessory)) < 1 Then
            decAmountAccessorie = Convert.ToDouble(sEstimate_TotalSalePrice_Accessory)
        End If

        GfForm.GDS_DGV.Item(2, 2).Value = Math.Round(decAmountAccessorie * dCoefANetAcc * decCvente, 2)

        ' Unlike the supplements, this value is kept unconditionally as the net accessory element
        ' amount.
        GdAccessoriesValueToSubstract = Math.Round(decAmountAccessorie * dCoefANetAcc, 2)

        ' Element minus set, from the adjusted element amount. A set above the elements goes to
        ' the unused column and leaves no surcharge.
        VariationHT1 = decAmountAccessorie - dAmountPointAccSet
        ' VariationAccessoire starts at 0, so when elements meet or exceed the set only column 4
        ' is filled. For elements 80 and set 100, VariationHT1 is -20, giving 20 in column 3 and 0
        ' in column 4.
        If VariationHT1 < 0 Then
            VariationAccessoire = -VariationHT1
            VariationHT1 = 0
        End If

        ' Both accessory columns scale the unadjusted gap by dCoefRemNet and decCvente, and column
        ' 3 gets no colour here, unlike the other rows.
        GfForm.GDS_DGV.Item(3, 2).Value = Math.Round(VariationAccessoire * dCoefRemNet * decCvente, 2)
        GfForm.GDS_DGV.Item(4, 2).Value = Math.Round(VariationHT1 * dCoefRemNet * decCvente, 2)

        GdSupplementAccessorie = Math.Round(decAmountAccessorie * dCoefANetAcc - dAmountPointAccSet * dCoefRemNet, 2)

        'Total
        GfForm.GDS_DGV.Item(0, 3).Value = RubriqueTotaux

        ' Cell values are Objects holding Doubles, so each total is a late-bound sum of the three
        ' category rows.
        GfForm.GDS_DGV.Item(1, 3).Value = GfForm.GDS_DGV.Item(1, 0).Value + GfForm.GDS_DGV.Item(1, 1).Value + GfForm.GDS_DGV.Item(1, 2).Value
        GfForm.GDS_DGV.Item(2, 3).Value = GfForm.GDS_DGV.Item(2, 0).Value + GfForm.GDS_DGV.Item(2, 1).Value + GfForm.GDS_DGV.Item(2, 2).Value
        GfForm.GDS_DGV.Item(3, 3).Value = GfForm.GDS_DGV.Item(3, 0).Value + GfForm.GDS_DGV.Item(3, 1).Value + GfForm.GDS_DGV.Item(3, 2).Value
        GfForm.GDS_DGV.Item(4, 3).Value = GfForm.GDS_DGV.Item(4, 0).Value + GfForm.GDS_DGV.Item(4, 1).Value + GfForm.GDS_DGV.Item(4, 2).Value


        ' The maximum discount is the set column total minus the shown set price; the text is
        ' converted implicitly. Set total 5000 and set price 4000 give 1000.
        GfForm.MAXSETDISCOUNT_TBX.Text = Math.Round(GfForm.GDS_DGV.Item(1, 3).Value - GfForm.SETPRICE_TBX.Text, 2)
        GfForm.UNUSEDSETDISCOUNT_TBX.Text = Math.Round(GfForm.GDS_DGV.Item(3, 3).Value, 2)
        ' Used discount is maximum minus unused: 1000 - 200 = 800 in the example.
        GfForm.USEDSETDISCOUNT_TBX.Text = Math.Round(CDbl(GfForm.MAXSETDISCOUNT_TBX.Text) - CDbl(GfForm.UNUSEDSETDISCOUNT_TBX.Text), 2)

        GfForm.SETELEMENT_TBX.Text = Math.Round(GfForm.GDS_DGV.Item(2, 3).Value, 2)
        GfForm.SETDISCOUNT_TBX.Text = Math.Round(Convert.ToDouble(GfForm.USEDSETDISCOUNT_TBX.Text), 2)
        ' Element total minus used discount: with elements 6000 this gives 6000 - 800 = 5200.
        GfForm.AMOUNTELEMENTSET_TBX.Text = Math.Round(CDbl(GfForm.SETELEMENT_TBX.Text) - CDbl(GfForm.SETDISCOUNT_TBX.Text), 2)
        ' Kitchen items outside the set are priced with the furniture coefficients and added on
        ' top.
        GfForm.CORRESPONDINGAUX_TBX.Text = Math.Round(VariationHT * dCoefABrut * decCvente, 2)
        ' Final estimate is the set-adjusted element amount plus the outside kitchen amount: 5200
        ' + 300 = 5500.
        GfForm.TOTALAMOUNTESTIMATE_TBX.Text = Math.Round(Convert.ToDouble(GfForm.AMOUNTELEMENTSET_TBX.Text) + Convert.ToDouble(GfForm.CORRESPONDINGAUX_TBX.Text), 2)
        ' Called again once the grid and the text boxes hold their final values.
        ReadDisplayCalculateSetting()


        'fill in Form41.DataGridCriteria
        '--------------------------------
        GfForm.SELSET_DGV.Item(0, 0).Value = sSetCode
        ' The selection grid receives the amount as text copied from the box, not the Double.
        GfForm.SELSET_DGV.Item(2, 0).Value = GfForm.AMOUNTELEMENTSET_TBX.Text

        ' The debug message prints GdCountOtherKitchenHT beside VariationHT, computed from
        ' GdCountOtherKitchenPoint.
        If GbDebugValue = True Then MsgBox("GdCountOtherKitchenHT: " & GdCountOtherKitchenHT & vbCrLf & "dEstimateOtherKitchen: " & VariationHT & vbCrLf & "dCoefABrut: " & dCoefABrut)


    End Sub

End Module
