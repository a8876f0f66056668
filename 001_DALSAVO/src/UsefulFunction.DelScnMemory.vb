' Resets the pricing and point data that the scene keeps in its custom-info store. It does this by
' writing Nothing under each known key through GoScene.SceneSetCustomInfo for the current
' GiSessionId. Partway through, the heading discount value is set to the text "0" and scene prices
' are recomputed, and only then are the remaining KeyScnSet keys written. GoScene, GiSessionId and
' GbOk are shared values not declared here. GoScene must refer to a live scene object before the
' sub runs, or the first call fails on a Nothing reference.
Imports KDSDK

Partial Module UsefulFunction

#Region "Effacement de SceneSetCustomInfo"
    ''' <summary>
    ''' Each call overwrites GbOk, so when the sub ends GbOk reflects only the last write. A failed
    ''' write earlier in the list does not stop the ones after it. Key strings must match, letter
    ''' for letter and including the spelling Accessorie, the names used wherever these values are
    ''' written; otherwise the stored value is left in place.
    ''' </summary>
    Public Sub DelValueInScnMemory()
        ' The first three keys hold a code, a price and a purchase price that sit outside the
        ' per-category groups below.
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, Nothing, "KeySetCode")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, Nothing, "KeySetPrice")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, Nothing, "KeySetPurchasePrice")

        ' --- GET PRICE ---
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, Nothing, "KeySetScnFurnitureValuePrice")
        ' This group and the three that follow share one pattern per category. There is a Scn, a
        ' Bloc and a PlusValue key, each in a Price and a Point variant, giving six keys for each
        ' of furniture, worktop, appliance and accessory.
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, Nothing, "KeySetScnFurnitureValuePoint")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, Nothing, "KeySetBlocFurnitureValuePrice")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, Nothing, "KeySetBlocFurnitureValuePoint")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, Nothing, "KeySetFurniturePlusValuePrice")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, Nothing, "KeySetFurniturePlusValuePoint")

        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, Nothing, "KeySetScnWorkTopValuePrice")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, Nothing, "KeySetScnWorkTopValuePoint")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, Nothing, "KeySetBlocWorkTopValuePrice")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, Nothing, "KeySetBlocWorkTopValuePoint")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, Nothing, "KeySetWorkTopPlusValuePrice")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, Nothing, "KeySetWorkTopPlusValuePoint")

        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, Nothing, "KeySetScnApplianceValuePrice")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, Nothing, "KeySetScnApplianceValuePoint")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, Nothing, "KeySetBlocApplianceValuePrice")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, Nothing, "KeySetBlocApplianceValuePoint")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, Nothing, "KeySetAppliancePlusValuePrice")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, Nothing, "KeySetAppliancePlusValuePoint")

        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, Nothing, "KeySetScnAccessorieValuePrice")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, Nothing, "KeySetScnAccessorieValuePoint")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, Nothing, "KeySetBlocAccessorieValuePrice")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, Nothing, "KeySetBlocAccessorieValuePoint")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, Nothing, "KeySetAccessoriePlusValuePrice")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, Nothing, "KeySetAccessoriePlusValuePoint")

        ' These four PlusValue keys have no Price or Point suffix, so they are separate entries
        ' from the suffixed ones above and need their own calls.
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, Nothing, "KeySetFurniturePlusValue")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, Nothing, "KeySetWorkTopPlusValue")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, Nothing, "KeySetAppliancePlusValue")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, Nothing, "KeySetAccessoriePlusValue")
        ' The selling total and the purchase total are cleared alongside the category values they
        ' are presumably built from.
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, Nothing, "KeySetTotal")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, Nothing, "KeySetPurchaseTotal")

        ' Both the HT and TTC forms of the bloc price are cleared here, together with the two
        ' stored text values.
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, Nothing, "KeySetBlocPriceHT")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, Nothing, "KeySetBlocPriceTTC")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, Nothing, "KeySetDiscountText")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, Nothing, "KeySetCalculBlocText")

        ' Unlike the keys, the discount is reset by writing the text "0" under
        ' HDRINFO_DISCOUNTVALUE on heading index 0, not by passing Nothing.
        GbOk = GoScene.HeadingSetInfo(GiSessionId, 0, "0", HDRINFO_DISCOUNTVALUE)
        ' Prices are recomputed at this point. The first block of keys has been cleared and the
        ' discount set to "0", but every KeyScnSet value below is still stored. Moving this call
        ' changes which values are present when it runs.
        GbOk = GoScene.SceneUpdatePrices(GiSessionId)

        ' Furniture, appliance and accessory each get five keys: point set, HT, heading, purchase
        ' coefficient and sell coefficient. Worktop gets only its point set and HT.
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, Nothing, "KeyScnSetFurniturePointSet")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, Nothing, "KeyScnSetFurnitureHT")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, Nothing, "KeyScnSetFurnitureHeading")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, Nothing, "KeyScnSetPurchaseCoefficientFurniture")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, Nothing, "KeyScnSetSellCoefficientFurniture")

        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, Nothing, "KeyScnSetWorkTopPointSet")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, Nothing, "KeyScnSetWorkTopHT")

        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, Nothing, "KeyScnSetAppliancePointSet")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, Nothing, "KeyScnSetApplianceHT")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, Nothing, "KeyScnSetApplianceHeading")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, Nothing, "KeyScnSetPurchaseCoefficientAppliance")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, Nothing, "KeyScnSetSellCoefficientAppliance")

        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, Nothing, "KeyScnSetAccessoriePointSet")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, Nothing, "KeyScnSetAccessorieHT")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, Nothing, "KeyScnSetAccessorieHeading")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, Nothing, "KeyScnSetPurchaseCoefficientAccessorie")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, Nothing, "KeyScnSetSellCoefficientAccessorie")

        ' Per-category amounts are cleared for all four categories, first the HT amounts, then the
        ' point amounts.
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, Nothing, "KeyScnSetAmountFurnitureHT")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, Nothing, "KeyScnSetAmountWorkTopHT")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, Nothing, "KeyScnSetAmountApplianceHT")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, Nothing, "KeyScnSetAmountAccessorieHT")

        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, Nothing, "KeyScnSetAmountFurniturePoint")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, Nothing, "KeyScnSetAmountWorkTopPoint")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, Nothing, "KeyScnSetAmountAppliancePoint")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, Nothing, "KeyScnSetAmountAccessoriePoint")

        ' Point values and their Save copies exist only for furniture, accessory and appliance; no
        ' worktop key is written in either group.
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, Nothing, "KeyScnSetPointValueFurniture")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, Nothing, "KeyScnSetPointValueAccessorie")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, Nothing, "KeyScnSetPointValueAppliance")

        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, Nothing, "KeyScnSetPointValueFurnitureSave")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, Nothing, "KeyScnSetPointValueAccessorieSave")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, Nothing, "KeyScnSetPointValueApplianceSave")

        ' The general difference save and the three per-category difference saves are cleared,
        ' followed by the total real-save difference.
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, Nothing, "KeyScnSetDifferenceSave")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, Nothing, "KeyScnSetDifferenceFurnitureSave")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, Nothing, "KeyScnSetDifferenceApplianceSave")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, Nothing, "KeyScnSetDifferenceAccessorieSave")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, Nothing, "KeyScnSetTotalRealSaveDifference")

        ' The last group covers reference and price, their First copies and the two row-change
        ' entries. KeyScnSetRowChangeSelection is the final write and so decides the value GbOk
        ' keeps.
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, Nothing, "KeyScnSetReference")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, Nothing, "KeyScnSetPrice")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, Nothing, "KeyScnSetReferenceFirst")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, Nothing, "KeyScnSetPriceFirst")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, Nothing, "KeyScnSetRowChange")
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, Nothing, "KeyScnSetRowChangeSelection")
    End Sub
#End Region

End Module
