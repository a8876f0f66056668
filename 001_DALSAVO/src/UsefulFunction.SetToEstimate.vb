' Reprices the selected heading items of a scene so that their total matches the target estimate
' typed on the form, working through module-level globals for point counts, point values,
' coefficients and the selection list GListOfIdObj. A first pass divides the target among the
' kitchen, accessory and appliance ranks by their share of points, writes each item's proposed
' price, and records id, invoice and proposal in arOrderPrice. A second pass reads those prices
' back, totals any drift and drops drifted items from the selection. When there is drift, a third
' pass scales the remaining items down and a fourth rebuilds the total and charges the excess to a
' single item.
Imports KD.SDK

Imports System.Math

Partial Module UsefulFunction

    ''' <summary>
    ''' Spreads the target quote total over the selected headings on floor 0, sector 0. It then
    ''' corrects for items whose price was edited since the last run, and finally puts the remaining
    ''' difference on a single item. Scene events are masked for the whole run and set back to All
    ''' when it ends, also when a pass throws.
    ''' </summary>
    Public Sub CalculateSetToEstimate(ByVal iSessionId As Integer, ByVal oAppli As Object, ByVal oScene As Object)

        Dim iNbOHead As Integer 'Nb de heading
        Dim iIdOHead As Integer 'Id of heading
        Dim iFloor As Integer = 0
        Dim sRefOHead As String = "" 'Ref of heading
        Dim sHeading As String = ""
        Dim sTypeObj As String = ""
        Dim dCountTotalPoint As Double 'total nb of point for the scene
        Dim loopa As Integer
        Dim dCountKeyInfo As Double = 0
        Dim dCountLostPoint As Double = 0
        Dim dFirst As Double
        Dim dSecond As Double
        Dim dThird As Double
        Dim iSelObj As Integer
        Dim dLRemainder As Decimal
        Dim dCountTotalPointRemainder As Double = 0
        Dim sNewPriceK As String = ""
        Dim lRemainderTotal As Double = 0

        ' One entry per repriced item, as id;invoice;proposed, in heading order; it is the only
        ' data carried from the first pass to the later ones, and its order decides which item
        ' absorbs the final difference.
        Dim arOrderPrice As New List(Of String)
        Dim arOrderPart() As String
        Dim iCountIdObj As Integer
        Dim iOrderIndex As Integer

        Dim dSumOfAllOtherItem As Double
        Dim dRemainderWorktopPrice As Double
        Dim dSumOfRemainderWorktopPrice As Double

        Dim sCoefStep1 As String
        Dim sInvoicePrice As String
        Dim sPriceA As String
        Dim dInvoicePrice As Double
        Dim dProposalPrice As Double

        Dim dTestTotalAmountEstimate As Double
        Dim dAmountLostPoint As Double
        Dim dLostPointKit As Double
        Dim dAItem As Double

        sTypeObj = ""
        sHeading = ""
        sRefOHead = ""
        dFirst = 0
        dSecond = 0
        dThird = 0
        iSelObj = 0

        ' decCvente is parsed before any Try, so a non-numeric entry throws out of the method
        ' before the event mask is changed.
        decCvente = CDec(GfSGForm.CoefVenteSet_TBX.Text)
        'If price is valid, we make a calcul.
        If GbPurchasePrice Then
            dTotalAmountEstimate = Math.Round(CDbl(GfForm.TOTALAMOUNTESTIMATE_TBX.Text), 2)
        Else
            dTotalAmountEstimate = Math.Round(GfForm.TOTALAMOUNTESTIMATE_TBX.Text * decCvente, 2)
        End If

        ' The target used by every pass below is the value read here from
        ' NTOTALAMOUNTESTIMATE_TBX, rounded to cents.
        dTotalAmountEstimate = Math.Round(CDbl(GfForm.NTOTALAMOUNTESTIMATE_TBX.Text), 2)

        'The purchase price is calculated (Cout de revient)
        CalculatePurchasePrice()

        'the number of heading in the quote is calculated 
        iNbOHead = GoScene.HeadingGetObjectsNb(iSessionId, iFloor, 0)

        ' dCountTotalPoint divides every share below; on Doubles a zero total yields Infinity or
        ' NaN rather than an exception.
        dCountTotalPoint = GdCountKitchenPoint + GdCountAppliancePoint + GdCountAccessoriePoint

        ''''''''''''''''''''''''''
        ' BEGIN DISABLE EVENTS
        ''''''''''''''''''''''''''
        Dim iPreviousEventMask As Integer = GoScene.SceneSetEventMask(iSessionId, SceneEnum.ObjectEventMask.None)
        ' Events are set back to All in the Finally at the end, even when a later pass throws.
        Try

        ' Only the first pass sits in this inner Try: its Catch shows a message, and execution
        ' then carries on into the later passes with whatever arOrderPrice holds by then.
        Try

            ''''''''''''''''''''''''''
            ' (re)CALCULATE ITEM'S PRICES
            ''''''''''''''''''''''''''

            'Aucune sélection => Etage 0, Secteur 0

            'For each heading get its ID
            For loopa = 1 To iNbOHead

                ' Heading positions are 1-based on floor 0, sector 0; the count came from GoScene,
                ' so GoScene and oScene must see the same scene for these indexes to match.
                iIdOHead = oScene.HeadingGetObjectId(iSessionId, iFloor, 0, loopa)


                'Get the reference of the heading
                sRefOHead = oScene.ObjectGetInfo(iSessionId, iIdOHead, OBJINFO_REF)

                'Get the heading name
                sHeading = oScene.ObjectGetInfo(iSessionId, iIdOHead, OBJINFO_HEADINGRANK)
                sTypeObj = oScene.ObjectGetInfo(iSessionId, iIdOHead, OBJINFO_TYPE)

                'check the validity of the objet

                If GListOfIdObj.Contains(CStr(iIdOHead)) = True Then

                    ' Only object types 0, 4, 5 and 6 are repriced.
                    If sTypeObj = "0" Or sTypeObj = "4" Or sTypeObj = "5" Or sTypeObj = "6" Then

                        'Object I1 --> heading to set price
                        Dim sPrice As String = ""

                        ' Ranks 0-3 are kitchen, 6 is accessory and 4 is appliance. Any other rank
                        ' leaves sPrice empty, and the item keeps its price.
                        Select Case sHeading

                            Case HEADINGRANK_KITCHEN_0, HEADINGRANK_KITCHEN_1, HEADINGRANK_KITCHEN_2, HEADINGRANK_KITCHEN_3 'kitchen

                                '1st step
                                dFirst = GdCountKitchenPoint / dCountTotalPoint * (dTotalAmountEstimate / CDbl(GsPointValueKitSave.Replace(".", GsDecimalSeparator)))
                                sInvoicePrice = oScene.ObjectGetInfo(iSessionId, iIdOHead, OBJINFO_PRICE)

                                ' Stored prices may use a dot as separator. It is swapped for the
                                ' culture's separator before CDbl, and the rounded Double goes back
                                ' to a String through the current culture.
                                sInvoicePrice = Math.Round(CDbl(sInvoicePrice.Replace(".", GsDecimalSeparator)), 2)

                                ' Each item takes its own fraction of dFirst, divided by the
                                ' kitchen coefficient: invoice 12 with 60 kitchen points, dFirst
                                ' 300 and coefficient 1.5 gives 12 / 60 × 300 / 1.5 = 40.
                                sPrice = Math.Round(CDbl(sInvoicePrice.Replace(".", GsDecimalSeparator)) / GdCountKitchenPoint * dFirst / CDbl(GsCoefVKitchen.Replace(".", GsDecimalSeparator)), 2)

                                ' These two running totals only feed the debug message;
                                ' dCountLostPoint is reset before the second pass.
                                dCountKeyInfo += CDbl(sInvoicePrice.Replace(".", GsDecimalSeparator))
                                dCountLostPoint += CDbl(sPrice.Replace(".", GsDecimalSeparator))

                                arOrderPrice.Add(iIdOHead & ";" & sInvoicePrice & ";" & sPrice)

                                If GbDebugCalculateSetToEstimate Then

                                    MsgBox(
                                    "Ref: " & sRefOHead & " : Id: " & iIdOHead & " : " & loopa & "/" & iNbOHead & vbCrLf &
                                    "Heading: " & sHeading & vbCrLf &
                                  "GdCountKitchenPoint: " & GdCountKitchenPoint & vbCrLf &
                                  "dCountTotalPoint: " & dCountTotalPoint & vbCrLf &
                                  "dTotalAmountEstimate: " & dTotalAmountEstimate & vbCrLf &
                                  "sPointValueKit: " & GsPointValueKit & vbCrLf &
                                  "dFirst: " & dFirst & vbCrLf &
                                  "sVPmeubleKit: " & sInvoicePrice & " : " & dCountKeyInfo & vbCrLf &
                                  "sR: " & sPrice & " : " & dCountLostPoint)
                                End If

                            Case HEADINGRANK_ACCESSORIE 'accessory

                                '2nd step
                                dSecond = (GdCountAccessoriePoint / dCountTotalPoint * (dTotalAmountEstimate / CDbl(GsPointValueAccSave.Replace(".", GsDecimalSeparator))))

                                sInvoicePrice = oScene.ObjectGetInfo(iSessionId, iIdOHead, OBJINFO_PRICE)

                                sInvoicePrice = Math.Round(CDbl(sInvoicePrice.Replace(".", GsDecimalSeparator)), 2)

                                sPrice = Math.Round((CDbl(sInvoicePrice.Replace(".", GsDecimalSeparator)) / GdCountAccessoriePoint * dSecond) / CDbl(GsCoefVAccessorie.Replace(".", GsDecimalSeparator)), 2)

                                arOrderPrice.Add(iIdOHead & ";" & sInvoicePrice & ";" & sPrice)

                                If GbDebugCalculateSetToEstimate Then

                                    MsgBox("Ref: " & sRefOHead & vbCrLf &
                                  "Heading: " & sHeading & vbCrLf &
                                  "GdCountAccessoriePoint: " & GdCountAccessoriePoint & vbCrLf &
                                  "dCountTotalPoint: " & dCountTotalPoint & vbCrLf &
                                  "dTotalAmountEstimate: " & dTotalAmountEstimate & vbCrLf &
                                  "sPointValueAcc: " & GsPointValueAcc & vbCrLf &
                                  "dSecond: " & dSecond & vbCrLf &
                                  "sVPmeubleAcc: " & sInvoicePrice & vbCrLf &
                                  "sR: " & sPrice)
                                End If

                            Case HEADINGRANK_APPLIANCE

                                '3rd step
                                dThird = (GdCountAppliancePoint / dCountTotalPoint * (dTotalAmountEstimate / CDbl(GsPointValueAppSave.Replace(".", GsDecimalSeparator))))

                                sInvoicePrice = oScene.ObjectGetInfo(iSessionId, iIdOHead, OBJINFO_PRICE)

                                sInvoicePrice = Math.Round(CDbl(sInvoicePrice.Replace(".", GsDecimalSeparator)), 2)

                                ' Unlike the other two ranks, this result is not rounded to two
                                ' decimals, so the string written can carry more digits.
                                sPrice = (CDbl(sInvoicePrice.Replace(".", GsDecimalSeparator)) / GdCountAppliancePoint * dThird) / CDbl(GsCoefVAppliance.Replace(".", GsDecimalSeparator))

                                arOrderPrice.Add(iIdOHead & ";" & sInvoicePrice & ";" & sPrice)

                                If GbDebugCalculateSetToEstimate Then

                                    MsgBox("Ref: " & sRefOHead & vbCrLf &
                                  "Heading: " & sHeading & vbCrLf &
                                  "GdCountAppliancePoint: " & GdCountAppliancePoint & vbCrLf &
                                  "dCountTotalPoint: " & dCountTotalPoint & vbCrLf &
                                  "dTotalAmountEstimate: " & dTotalAmountEstimate & vbCrLf &
                                  "sPointValueApp: " & GsPointValueApp & vbCrLf &
                                  "dThird: " & dThird & vbCrLf &
                                  "sVPmeubleApp: " & sInvoicePrice & vbCrLf &
                                  "sR: " & sPrice)
                                End If

                        End Select

                        ' An empty sPrice means no rank matched, so nothing is written for that
                        ' item.
                        If sPrice <> "" Then GbOk = oScene.ObjectSetInfo(iSessionId, iIdOHead, sPrice, OBJINFO_PRICE) 'price

                    End If

                End If

            Next

        Catch ex As Exception
            ' The message language follows GLanguage; any code not listed gets the English text.
            If GLanguage = "FRA" Then
                MessageBox.Show("Un problème est survenu." & vbCrLf & ex.Message & vbCrLf & "Le calcul est impossible.", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ElseIf GLanguage = "ESP" Then
                MessageBox.Show("Ha ocurrido un error." & vbCrLf & ex.Message & vbCrLf & "El cálculo es imposible.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ElseIf GLanguage = "ENG" Then
                MessageBox.Show("A problem occurred." & vbCrLf & ex.Message & vbCrLf & "The calculation is impossible.", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ElseIf GLanguage = "DEU" Then
                MessageBox.Show("Ein unerwartetes Problem aufgetreten ist." & vbCrLf & ex.Message & vbCrLf & "Die Berechnung ist.", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ElseIf GLanguage = "HUN" Then
                MessageBox.Show("Hiba történt." & vbCrLf & ex.Message & vbCrLf & "A számítás nem lehetséges.", "Információ", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ElseIf GLanguage = "ROM" Then
                MessageBox.Show("S-a produs o eroare." & vbCrLf & ex.Message & vbCrLf & "Nu este posibil calcululo.", "Informaţii", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                MessageBox.Show("A problem occurred." & vbCrLf & ex.Message & vbCrLf & "The calculation is impossible.", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End Try


        ''''''''''''''''''''''''''''''''''''
        'Case when the user deselects one item after a calcul
        ''''''''''''''''''''''''''''''''''''

        dCountLostPoint = 0
        ' Second pass: for each item repriced above, the price the scene now reports is compared
        ' with the proposal, both taken as whole-unit discounts from the invoice price.
        lRemainderTotal = 0
        iCountIdObj = 0
        For iCountIdObj = 0 To arOrderPrice.Count - 1
            arOrderPart = Split(arOrderPrice(iCountIdObj), ";")
            iIdOHead = arOrderPart(0)
            dInvoicePrice = arOrderPart(1)
            dProposalPrice = arOrderPart(2)
            sNewPriceK = oScene.ObjectGetInfo(iSessionId, iIdOHead, OBJINFO_PRICE)
            ' The String-to-Decimal conversion is implicit; an empty price throws, and since this
            ' pass is outside the inner Try, the exception leaves through the outer Finally.
            dLRemainder = sNewPriceK

            ' Example: invoice 100, proposal 80 and scene price 70 give rounded discounts of 30
            ' and 20, which differ, so |100 − 70 − 20| = 10 is added. Items whose price is now 0
            ' or below are neither counted nor removed.
            If Math.Round(dInvoicePrice - dLRemainder, 0) <> Math.Round(dInvoicePrice - dProposalPrice, 0) And dLRemainder > 0 Then
                lRemainderTotal += Math.Abs(dInvoicePrice - dLRemainder - (dInvoicePrice - dProposalPrice))
                ' Removing the id keeps the item out of the third pass and, because GListOfIdObj
                ' is module-level, out of the first pass of later calls too.
                GListOfIdObj.Remove(CStr(iIdOHead))
            End If

        Next

        ''''''''''''''''''''''''''''''''''''
        'End of case when the user deselects one item after a calcul
        ''''''''''''''''''''''''''''''''''''

        If lRemainderTotal <> 0 Then
            ' Third pass, run only when some item drifted: every still-selected item of a repriced
            ' type with a positive price is scaled down by lRemainderTotal over the total points.
            dSumOfRemainderWorktopPrice = 0
            For loopa = 1 To iNbOHead
                Dim iIdOHeadObj = oScene.HeadingGetObjectId(iSessionId, iFloor, 0, loopa)
                Dim sHeadingObj = oScene.ObjectGetInfo(iSessionId, iIdOHeadObj, OBJINFO_HEADINGRANK)
                Dim sTypeObjObj = oScene.ObjectGetInfo(iSessionId, iIdOHeadObj, OBJINFO_TYPE)
                sInvoicePrice = oScene.ObjectGetInfo(iSessionId, iIdOHeadObj, OBJINFO_PRICE)


                'The price is rounded
                Dim dOldPriceKObj = Math.Round(CDec(sInvoicePrice), 2)


                'check the validity of the article
                If GListOfIdObj.Contains(iIdOHeadObj) And dOldPriceKObj > 0 Then
                    'Meuble ou finition
                    If sTypeObjObj = "0" Or sTypeObjObj = "4" Or sTypeObjObj = "5" Or sTypeObjObj = "6" Then

                        'denomonator for the third step
                        dCountTotalPointRemainder = GdCountKitchenPoint + GdCountAccessoriePoint + GdCountAppliancePoint

                        'On calcule à présent le coefficient, spécifique pour chaque Can (Calcul du coefficient : Prix HT d'un item)
                        sInvoicePrice = oScene.ObjectGetInfo(iSessionId, iIdOHeadObj, OBJINFO_PRICE)

                        ' dPriceKinvoice is inferred as String, so the arithmetic below relies on
                        ' implicit String-to-Double conversion after the separator swap.
                        Dim dPriceKinvoice = sInvoicePrice

                        ' Example: a remainder of 10, 200 total points and a price of 50 give 50 −
                        ' 10 / 200 × 50 = 47.5, and the 2.5 removed is added to
                        ' dSumOfRemainderWorktopPrice.
                        dRemainderWorktopPrice = Math.Round(dPriceKinvoice.Replace(".", GsDecimalSeparator) - lRemainderTotal / dCountTotalPointRemainder * dPriceKinvoice.Replace(".", GsDecimalSeparator), 2)

                        sCoefStep1 = dRemainderWorktopPrice
                        dSumOfRemainderWorktopPrice += Math.Round(dPriceKinvoice.Replace(".", GsDecimalSeparator) - dRemainderWorktopPrice, 2)

                        GbOk = oScene.ObjectSetInfo(iSessionId, iIdOHeadObj, sCoefStep1, OBJINFO_PRICE)

                    End If
                End If

            Next

            iOrderIndex = 0
            ' Fourth pass: rebuilds the total in the estimate's units from the current scene
            ' prices of every item in arOrderPrice, including those removed from the selection in
            ' the second pass.
            For iCountIdObj = 0 To arOrderPrice.Count - 1
                arOrderPart = Split(arOrderPrice(iCountIdObj), ";")
                iIdOHead = arOrderPart(0)
                Dim sHeadingObj = oScene.ObjectGetInfo(iSessionId, iIdOHead, OBJINFO_HEADINGRANK)
                ' From here on sHeading holds the item's price, not its rank; the rank is in
                ' sHeadingObj.
                sHeading = "0"
                sInvoicePrice = "0"
                sPriceA = "0"

                sHeading = oScene.ObjectGetInfo(iSessionId, iIdOHead, OBJINFO_PRICE)

                'We check if the items has price and if the item is modified or selected
                sInvoicePrice = GoScene.ObjectGetKeywordInfo(GiSessionId, iIdOHead, "@Objet.EcoMobHT(2)")
                sPriceA = GoScene.ObjectGetKeywordInfo(GiSessionId, iIdOHead, "@Objet.EcoPartHT(2)")

                If sHeading = "" Then
                    sHeading = "0"
                End If
                If sInvoicePrice = "" Then
                    sInvoicePrice = "0"
                End If
                If sPriceA = "" Then
                    sPriceA = "0"
                End If
                Select Case sHeadingObj
                    Case HEADINGRANK_KITCHEN_0, HEADINGRANK_KITCHEN_1, HEADINGRANK_KITCHEN_2, HEADINGRANK_KITCHEN_3
                        ' Price × point value × coefficient reverses the per-rank division of the
                        ' first pass; an item whose rank matches none of these cases adds its raw
                        ' price.
                        sHeading = sHeading.Replace(".", GsDecimalSeparator) * GsPointValueKitSave.Replace(".", GsDecimalSeparator) * GsCoefVKitchen.Replace(".", GsDecimalSeparator)
                    Case HEADINGRANK_ACCESSORIE
                        sHeading = sHeading.Replace(".", GsDecimalSeparator) * GsPointValueAccSave.Replace(".", GsDecimalSeparator) * GsCoefVAccessorie.Replace(".", GsDecimalSeparator)
                    Case HEADINGRANK_APPLIANCE
                        sHeading = sHeading.Replace(".", GsDecimalSeparator) * GsPointValueAppSave.Replace(".", GsDecimalSeparator) * GsCoefVAppliance.Replace(".", GsDecimalSeparator)
                End Select

                dTestTotalAmountEstimate += CDbl(sHeading.Replace(".", GsDecimalSeparator))
            Next

            dTestTotalAmountEstimate -= dSumOfAllOtherItem
            ' A positive dAmountLostPoint means the rebuilt total exceeds the target by that
            ' amount.
            dAmountLostPoint = dTestTotalAmountEstimate - dTotalAmountEstimate

            ' Walks arOrderPrice in heading order and stops at the first item whose price is at
            ' least dAmountLostPoint; that item absorbs the whole difference.
            Do
                If iOrderIndex > arOrderPrice.Count - 1 Then
                    ' If no item qualifies, nothing is adjusted; Exit Sub inside the Try still
                    ' runs the Finally, which sets All again.
                    iPreviousEventMask = GoScene.SceneSetEventMask(iSessionId, SceneEnum.ObjectEventMask.All)
                    Exit Sub
                End If
                arOrderPart = Split(arOrderPrice(iOrderIndex), ";")
                iSelObj = CInt(arOrderPart(0))

                sNewPriceK = oScene.ObjectGetInfo(iSessionId, iSelObj, OBJINFO_PRICE)
                ' The excess is converted back with the kitchen coefficient and point value
                ' whatever the item's rank: an excess of 30 with coefficient 1.5 and point value 2
                ' subtracts 10.
                dLostPointKit = dAmountLostPoint / CDbl(GsCoefVKitchen.Replace(".", GsDecimalSeparator)) / CDbl(GsPointValueKitSave.Replace(".", GsDecimalSeparator))

                If sNewPriceK = "" OrElse CDbl(sNewPriceK.Replace(".", GsDecimalSeparator)) < dAmountLostPoint Then
                    iOrderIndex += 1
                Else
                    Exit Do
                End If
            Loop

            dAItem = CDbl(sNewPriceK.Replace(".", GsDecimalSeparator)) - dLostPointKit
            ' The new price is written unrounded, formatted by CStr in the current culture.
            GbOk = oScene.ObjectSetInfo(iSessionId, iSelObj, CStr(dAItem), OBJINFO_PRICE)
        End If

        ''''''''''''''''''''''''''
        ' END OF DISABLE EVENTS (RESTORE EVENTS)
        ''''''''''''''''''''''''''

        Finally
            ' Once events have been masked, this runs on every way out: normal end, the early Exit
            ' Sub, and any exception from the second to fourth passes.
            iPreviousEventMask = GoScene.SceneSetEventMask(iSessionId, SceneEnum.ObjectEventMask.All)
        End Try

    End Sub

End Module
