''' <summary>
''' Holds the string keys under which per-scene values are stored, and moves a value from an older
''' key to its replacement. The InfoKey_ constants come in pairs: an InfoKey_OLD_ name followed by
''' its successor. Passing such a pair to the two-argument constructor makes the instance read the
''' old key through GoScene.SceneGetCustomInfo for GiSessionId. It then writes any non-empty value
''' under the new key and blanks the old one. The later Key_ and KeySet_ constants are plain key
''' names with no migration partner. LanguageInfo and the SpaceIni namespace add a language code,
''' the space.ini path and a section name.
''' </summary>
Public Class Parameter
#Region "Attributes"
    ''' <summary>
    ''' Key the value is read from and then cleared under. It is set by the two-argument constructor
    ''' or through InfoOldKey.
    ''' </summary>
    Private _infoOldKey As String
    ''' <summary>
    ''' Key the value is copied to. Both keys must hold real key strings before GetOldToNewInfoKey
    ''' runs, since it reads them through the properties.
    ''' </summary>
    Private _infoNewKey As String
#End Region

#Region "Cabinet Part"
    ''' <summary>
    ''' From here to the end of the region, each InfoKey_OLD_ constant is followed directly by the
    ''' key its value is moved to. Keep each pair adjacent, and change both together when adding or
    ''' renaming entries.
    ''' </summary>
    Public Const InfoKey_OLD_SupplierFileName As String = "GsSupplierFileName"
    Public Const InfoKey_SetSupplierFileName As String = "KeyScnSetSupplierFileName"
    Public Const InfoKey_OLD_SupplierName As String = "GsSupplierName"
    Public Const InfoKey_SetSupplierName As String = "KeyScnSetSupplierName"
    Public Const InfoKey_OLD_SupplierSetIsOK As String = "GsSupplierSetisOK"
    Public Const InfoKey_SetSupplierIsPlaced As String = "KeyScnSetSupplierIsPlaced"
    ''' <summary>
    ''' Old and new strings share no common form (GsGP against KeyScnSetPriceGroup). A lookup under
    ''' one never finds data stored under the other; only the migration connects them.
    ''' </summary>
    Public Const InfoKey_OLD_PriceGroup As String = "GsGP"
    Public Const InfoKey_SetPriceGroup As String = "KeyScnSetPriceGroup"
    Public Const InfoKey_OLD_CodeModel As String = "GsCMP"
    Public Const InfoKey_SetCodeModel As String = "KeyScnSetCodeModel"
    Public Const InfoKey_OLD_SetIsOk As String = "GbSETisOK"
    Public Const InfoKey_SetIsPlaced As String = "KeyScnSetIsPlaced"
    Public Const InfoKey_OLD_WTSetCHB As String = "WTSet_CHB"
    Public Const InfoKey_SetWTCHB As String = "KeyScnSetWorkTopCheckBox"
    Public Const InfoKey_OLD_KitchenHeading As String = "GsKitchenHeading"
    Public Const InfoKey_SetFurnitureHeading As String = "KeyScnSetFurnitureHeading"
    Public Const InfoKey_OLD_ApplianceHeading As String = "GsApplianceHeading"
    Public Const InfoKey_SetApplianceHeading As String = "KeyScnSetApplianceHeading"
    Public Const InfoKey_OLD_AccessorieHeading As String = "GsAccessorieHeading"
    Public Const InfoKey_SetAccessorieHeading As String = "KeyScnSetAccessorieHeading"
    Public Const InfoKey_OLD_CoefAKitchen As String = "GsCoefAKitchen"
    Public Const InfoKey_SetPurchaseCoefficientFurniture As String = "KeyScnSetPurchaseCoefficientFurniture"
    Public Const InfoKey_OLD_CoefAAppliance As String = "GsCoefAAppliance"
    Public Const InfoKey_SetPurchaseCoefficientAppliance As String = "KeyScnSetPurchaseCoefficientAppliance"
    Public Const InfoKey_OLD_CoefAAccessorie As String = "GsCoefAAccessorie"
    Public Const InfoKey_SetPurchaseCoefficientAccessorie As String = "KeyScnSetPurchaseCoefficientAccessorie"
    Public Const InfoKey_OLD_CoefVKitchen As String = "GsCoefVKitchen"
    Public Const InfoKey_SetSellCoefficientFurniture As String = "KeyScnSetSellCoefficientFurniture"
    Public Const InfoKey_OLD_CoefVAppliance As String = "GsCoefVAppliance"
    Public Const InfoKey_SetSellCoefficientAppliance As String = "KeyScnSetSellCoefficientAppliance"
    Public Const InfoKey_OLD_CoefVAccessorie As String = "GsCoefVAccessorie"
    Public Const InfoKey_SetSellCoefficientAccessorie As String = "KeyScnSetSellCoefficientAccessorie"
    Public Const InfoKey_OLD_KitchenPointSet As String = "GdKitchenPointSet"
    Public Const InfoKey_SetFurniturePointSet As String = "KeyScnSetFurniturePointSet"
    Public Const InfoKey_OLD_WorkTopPointSet As String = "GdWorkTopPointSet"
    Public Const InfoKey_SetWorkTopPointSet As String = "KeyScnSetWorkTopPointSet"
    Public Const InfoKey_OLD_AppliancePointSet As String = "GdAppliancePointSet"
    Public Const InfoKey_SetAppliancePointSet As String = "KeyScnSetAppliancePointSet"
    Public Const InfoKey_OLD_AccessoriePointSet As String = "GdAccessoriePointSet"
    Public Const InfoKey_SetAccessoriePointSet As String = "KeyScnSetAccessoriePointSet"
    Public Const InfoKey_OLD_TotalPointSet As String = "GdTotalPointSet"
    Public Const InfoKey_SetTotalPointSet As String = "KeyScnSetTotalPointSet"
    Public Const InfoKey_OLD_EstimatePointSet As String = "GdEstimatePointSet"
    Public Const InfoKey_SetEstimatePointSet As String = "KeyScnSetEstimatePointSet"
    Public Const InfoKey_OLD_DiffSave As String = "GdDiffSave"
    Public Const InfoKey_SetDifferenceSave As String = "KeyScnSetDifferenceSave"
    Public Const InfoKey_OLD_TotReelSaveDiff As String = "GdTotReelSaveDiff"
    Public Const InfoKey_SetTotalRealSaveDifference As String = "KeyScnSetTotalRealSaveDifference"
    Public Const InfoKey_OLD_DiffKitSave As String = "GdDiffKitSave"
    Public Const InfoKey_SetDifferenceFurnitureSave As String = "KeyScnSetDifferenceFurnitureSave"
    Public Const InfoKey_OLD_DiffWtpSave As String = "GdDiffWtpSave"
    Public Const InfoKey_SetDifferenceWorkTopSave As String = "KeyScnSetDifferenceWorkTopSave"
    Public Const InfoKey_OLD_DiffAppSave As String = "GdDiffAppSave"
    Public Const InfoKey_SetDifferenceApplianceSave As String = "KeyScnSetDifferenceApplianceSave"
    Public Const InfoKey_OLD_DiffAccSave As String = "GdDiffAccSave"
    Public Const InfoKey_SetDifferenceAccessorieSave As String = "KeyScnSetDifferenceAccessorieSave"
    Public Const InfoKey_OLD_RemBrut As String = "GdRemBrut"
    Public Const InfoKey_SetGrossDiscount As String = "KeyScnSetGrossDiscount"
    Public Const InfoKey_OLD_RemNet As String = "GdRemNet"
    Public Const InfoKey_SetNetDiscount As String = "KeyScnSetNetDiscount"
    Public Const InfoKey_OLD_PointValueKit As String = "GsPointValueKit"
    Public Const InfoKey_SetPointValueFurniture As String = "KeyScnSetPointValueFurniture"
    Public Const InfoKey_OLD_PointValueApp As String = "GsPointValueApp"
    Public Const InfoKey_SetPointValueAppliance As String = "KeyScnSetPointValueAppliance"
    Public Const InfoKey_OLD_PointValueAcc As String = "GsPointValueAcc"
    Public Const InfoKey_SetPointValueAccessorie As String = "KeyScnSetPointValueAccessorie"
    Public Const InfoKey_OLD_PointValueKitSave As String = "GsPointValueKitSave"
    Public Const InfoKey_SetPointValueFurnitureSave As String = "KeyScnSetPointValueFurnitureSave"
    Public Const InfoKey_OLD_PointValueAppSave As String = "GsPointValueAppSave"
    Public Const InfoKey_SetPointValueApplianceSave As String = "KeyScnSetPointValueApplianceSave"
    Public Const InfoKey_OLD_PointValueAccSave As String = "GsPointValueAccSave"
    Public Const InfoKey_SetPointValueAccessorieSave As String = "KeyScnSetPointValueAccessorieSave"
    Public Const InfoKey_OLD_SetRef As String = "GsSetRef"
    Public Const InfoKey_SetReference As String = "KeyScnSetReference"
    Public Const InfoKey_OLD_SetPrice As String = "GsSetPrice"
    ''' <summary>
    ''' InfoKey_SetPrice stores under "KeyScnSetPrice", which is a different key from Key_SetPrice
    ''' ("KeySetPrice") further down. The names are close, but values land in separate slots.
    ''' </summary>
    Public Const InfoKey_SetPrice As String = "KeyScnSetPrice"
    Public Const InfoKey_OLD_SetRefFirst As String = "GsSetRefFirst"
    Public Const InfoKey_SetReferenceFirst As String = "KeyScnSetReferenceFirst"
    Public Const InfoKey_OLD_SetPriceFirst As String = "GsSetPriceFirst"
    Public Const InfoKey_SetPriceFirst As String = "KeyScnSetPriceFirst"
    Public Const InfoKey_OLD_EstimateHTSet As String = "GdEstimateHTSet"
    Public Const InfoKey_SetEstimateHT As String = "KeyScnSetEstimateHT"
    Public Const InfoKey_OLD_KitchenHTSet As String = "GdKitchenHTSet"
    Public Const InfoKey_SetFurnitureHT As String = "KeyScnSetFurnitureHT"
    Public Const InfoKey_OLD_WorkTopHTSet As String = "GdWorkTopHTSet"
    Public Const InfoKey_SetWorkTopHT As String = "KeyScnSetWorkTopHT"
    Public Const InfoKey_OLD_ApplianceHTSet As String = "GdApplianceHTSet"
    Public Const InfoKey_SetApplianceHT As String = "KeyScnSetApplianceHT"
    Public Const InfoKey_OLD_AccessorieHTSet As String = "GdAccessorieHTSet"
    Public Const InfoKey_SetAccessorieHT As String = "KeyScnSetAccessorieHT"
    Public Const InfoKey_OLD_CountKitchenPoint As String = "GdCountKitchenPoint"
    Public Const InfoKey_SetCountFurniturePoint As String = "KeyScnSetCountFurniturePoint"
    Public Const InfoKey_OLD_CountAppliancePoint As String = "GdCountAppliancePoint"
    Public Const InfoKey_SetCountAppliancePoint As String = "KeyScnSetCountAppliancePoint"
    Public Const InfoKey_OLD_CountOtherKitchenPoint As String = "GdCountOtherKitchenPoint"
    Public Const InfoKey_SetCountOtherFurniturePoint As String = "KeyScnSetCountOtherFurniturePoint"
    Public Const InfoKey_OLD_CountAccessoriePoint As String = "GdCountAccessoriePoint"
    Public Const InfoKey_SetCountAccessoriePoint As String = "KeyScnSetCountAccessoriePoint"
    Public Const InfoKey_OLD_CountWorkTopPoint As String = "GdCountWorkTopPoint"
    Public Const InfoKey_SetCountWorkTopPoint As String = "KeyScnSetCountWorkTopPoint"
    Public Const InfoKey_OLD_CountKitchenHT As String = "GdCountKitchenHT"
    Public Const InfoKey_SetCountFurnitureHT As String = "KeyScnSetCountFurnitureHT"
    Public Const InfoKey_OLD_CountApplianceHT As String = "GdCountApplianceHT"
    Public Const InfoKey_SetCountApplianceHT As String = "KeyScnSetCountApplianceHT"
    Public Const InfoKey_OLD_CountOtherKitchenHT As String = "GdCountOtherKitchenHT"
    Public Const InfoKey_SetCountOtherFurnitureHT As String = "KeyScnSetCountOtherFurnitureHT"
    Public Const InfoKey_OLD_CountAccessorieHT As String = "GdCountAccessorieHT"
    Public Const InfoKey_SetCountAccessorieHT As String = "KeyScnSetCountAccessorieHT"
    Public Const InfoKey_OLD_CountWorkTopHT As String = "GdCountWorkTopHT"
    Public Const InfoKey_SetCountWorkTopHT As String = "KeyScnSetCountWorkTopHT"
    Public Const InfoKey_OLD_AmountHTKitchenSet As String = "GdAmountHTKitchenSet"
    Public Const InfoKey_SetAmountFurnitureHT As String = "KeyScnSetAmountFurnitureHT"
    Public Const InfoKey_OLD_AmountHTWorkTopSet As String = "GdAmountHTWorkTopSet"
    Public Const InfoKey_SetAmountWorkTopHT As String = "KeyScnSetAmountWorkTopHT"
    Public Const InfoKey_OLD_AmountHTApplianceSet  As String = "GdAmountHTApplianceSet"
    Public Const InfoKey_SetAmountApplianceHT As String = "KeyScnSetAmountApplianceHT"
    Public Const InfoKey_OLD_AmountHTAccessorieSet As String = "GdAmountHTAccessorieSet"
    Public Const InfoKey_SetAmountAccessorieHT As String = "KeyScnSetAmountAccessorieHT"
    Public Const InfoKey_OLD_AmountPointKitchenSet As String = "GdAmountPointKitchenSet"
    Public Const InfoKey_SetAmountFurniturePoint As String = "KeyScnSetAmountFurniturePoint"
    Public Const InfoKey_OLD_AmountPointWorkTopSet As String = "GdAmountPointWorkTopSet"
    Public Const InfoKey_SetAmountWorkTopPoint As String = "KeyScnSetAmountWorkTopPoint"
    Public Const InfoKey_OLD_AmountPointApplianceSet As String = "GdAmountPointApplianceSet"
    Public Const InfoKey_SetAmountAppliancePoint As String = "KeyScnSetAmountAppliancePoint"
    Public Const InfoKey_OLD_AmountPointAccessorieSet As String = "GdAmountPointAccessorieSet"
    Public Const InfoKey_SetAmountAccessoriePoint As String = "KeyScnSetAmountAccessoriePoint"
    Public Const InfoKey_OLD_RowChg As String = "GiRowChg"
    ''' <summary>
    ''' These last two constant names drop the word Set, yet their stored strings still carry the
    ''' KeyScnSet prefix like every other new key. Code should rely on the string values, not on the
    ''' constant names.
    ''' </summary>
    Public Const InfoKey_RowChange As String = "KeyScnSetRowChange"
    Public Const InfoKey_OLD_RowChgSel As String = "GiRowChgSel"
    Public Const InfoKey_RowChgSel As String = "KeyScnSetRowChangeSelection"
#End Region

    ''' <summary>
    ''' Leaves both keys as Nothing. Assign InfoOldKey and InfoNewKey before calling
    ''' GetOldToNewInfoKey, or the lookup is made with a Nothing key.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Stores the pair and performs the move straight away, so constructing the object is itself
    ''' the operation. The instance need not be kept afterwards for the move to have happened.
    ''' </summary>
    Public Sub New(ByVal infoOldKey As String, ByVal infoNewKey As String)
        _infoOldKey = infoOldKey
        _infoNewKey = infoNewKey
        ' Runs only after both fields are assigned, because the migration reads them back through
        ' the properties.
        GetOldToNewInfoKey()
    End Sub

    ''' <summary>
    ''' Moves one value from the old key to the new key for the current session. For example, if the
    ''' old key holds "12", then "12" is written under the new key and the old key is set to
    ''' Nothing. If the old key returns Nothing or an empty string, nothing is written, so a value
    ''' already under the new key is left as it is.
    ''' </summary>
    Public Sub GetOldToNewInfoKey()
        Dim lbAnswer As Boolean = False
        Dim lsOldValue As String
        ' Reads through the InfoOldKey property, so a key assigned after construction takes effect
        ' on the next call.
        lsOldValue = GoScene.SceneGetCustomInfo(GiSessionId, InfoOldKey)
        If Not String.IsNullOrEmpty(lsOldValue) Then
            ' Argument order here is session, value, key. The write to the new key comes before
            ' the clear, so the value is never missing from both keys at once. Reversing the two
            ' calls would lose it if an exception stopped the method between them.
            lbAnswer = GoScene.SceneSetCustomInfo(GiSessionId, lsOldValue, InfoNewKey)
            ' Passing Nothing as the value blanks the old key. Provided that reads back as empty,
            ' a second call finds nothing there and leaves the new key untouched.
            lbAnswer = GoScene.SceneSetCustomInfo(GiSessionId, Nothing, InfoOldKey)
        End If
    End Sub

    '=============================Begin Valeur des Key pour les Fichiers CDP_DS==============================
    Public Property InfoOldKey() As String
        Get
            Return _infoOldKey
        End Get
        Set(ByVal value As String)
            ' Assigning a key here does not move anything by itself. GetOldToNewInfoKey has to be
            ' called afterwards.
            _infoOldKey = value
        End Set
    End Property

    Public Property InfoNewKey() As String
        Get
            Return _infoNewKey
        End Get
        Set(ByVal value As String)
            _infoNewKey = value
        End Set
    End Property

    '_____Valeur de key pour informations Sets___________________________
    Public Const Key_SetCode As String = "KeySetCode"
    ''' <summary>
    ''' The Key_ and KeySet_ constants from here on have no InfoKey_OLD_ partner and take no part in
    ''' the migration above.
    ''' </summary>
    Public Const Key_SetPrice As String = "KeySetPrice"
    Public Const Key_SetPurchasePrice As String = "KeySetPurchasePrice"
    '_____Valeur de Key pour le prix et point du Sets, ValuePrice______________________+
    Public Const KeySet_ScnKitchenValuePrice As String = "KeySetScnKitchenValuePrice"
    ''' <summary>
    ''' Five categories (Kitchen, Furniture, WorkTop, Appliance, Accessorie) each get the same six
    ''' keys: Scn, Bloc and Plus variants, each in a Price and a Point form. Adding a category means
    ''' adding all six with matching string patterns.
    ''' </summary>
    Public Const KeySet_ScnKitchenValuePoint As String = "KeySetScnKitchenValuePoint"
    Public Const KeySet_BlocKitchenValuePrice As String = "KeySetBlocKitchenValuePrice"
    Public Const KeySet_BlocKitchenValuePoint As String = "KeySetBlocKitchenValuePoint"
    Public Const KeySet_KitchenPlusValuePrice As String = "KeySetKitchenPlusValuePrice"
    Public Const KeySet_KitchenPlusValuePoint As String = "KeySetKitchenPlusValuePoint"

    Public Const KeySet_ScnFurnitureValuePrice As String = "KeySetScnFurnitureValuePrice"
    Public Const KeySet_ScnFurnitureValuePoint As String = "KeySetScnFurnitureValuePoint"
    Public Const KeySet_BlocFurnitureValuePrice As String = "KeySetBlocFurnitureValuePrice"
    Public Const KeySet_BlocFurnitureValuePoint As String = "KeySetBlocFurnitureValuePoint"
    Public Const KeySet_FurniturePlusValuePrice As String = "KeySetFurniturePlusValuePrice"
    Public Const KeySet_FurniturePlusValuePoint As String = "KeySetFurniturePlusValuePoint"

    Public Const KeySet_ScnWorkTopValuePrice As String = "KeySetScnWorkTopValuePrice"
    Public Const KeySet_ScnWorkTopValuePoint As String = "KeySetScnWorkTopValuePoint"
    Public Const KeySet_BlocWorkTopValuePrice As String = "KeySetBlocWorkTopValuePrice"
    Public Const KeySet_BlocWorkTopValuePoint As String = "KeySetBlocWorkTopValuePoint"
    Public Const KeySet_WorkTopPlusValuePrice As String = "KeySetWorkTopPlusValuePrice"
    Public Const KeySet_WorkTopPlusValuePoint As String = "KeySetWorkTopPlusValuePoint"

    Public Const KeySet_ScnApplianceValuePrice As String = "KeySetScnApplianceValuePrice"
    Public Const KeySet_ScnApplianceValuePoint As String = "KeySetScnApplianceValuePoint"
    Public Const KeySet_BlocApplianceValuePrice As String = "KeySetBlocApplianceValuePrice"
    Public Const KeySet_BlocApplianceValuePoint As String = "KeySetBlocApplianceValuePoint"
    Public Const KeySet_AppliancePlusValuePrice As String = "KeySetAppliancePlusValuePrice"
    Public Const KeySet_AppliancePlusValuePoint As String = "KeySetAppliancePlusValuePoint"

    Public Const KeySet_ScnAccessorieValuePrice As String = "KeySetScnAccessorieValuePrice"
    Public Const KeySet_ScnAccessorieValuePoint As String = "KeySetScnAccessorieValuePoint"
    Public Const KeySet_BlocAccessorieValuePrice As String = "KeySetBlocAccessorieValuePrice"
    Public Const KeySet_BlocAccessorieValuePoint As String = "KeySetBlocAccessorieValuePoint"
    Public Const KeySet_AccessoriePlusValuePrice As String = "KeySetAccessoriePlusValuePrice"
    Public Const KeySet_AccessoriePlusValuePoint As String = "KeySetAccessoriePlusValuePoint"


    ''' <summary>
    ''' These five PlusValue keys carry no Price or Point suffix. They are distinct strings from the
    ''' PlusValuePrice and PlusValuePoint keys above, so a value stored under one is not seen under
    ''' the others.
    ''' </summary>
    Public Const KeySet_KitchenPlusValue As String = "KeySetKitchenPlusValue"
    Public Const KeySet_FurniturePlusValue As String = "KeySetFurniturePlusValue"
    Public Const KeySet_WorkTopPlusValue As String = "KeySetWorkTopPlusValue"
    Public Const KeySet_AppliancePlusValue As String = "KeySetAppliancePlusValue"
    Public Const KeySet_AccessoriePlusValue As String = "KeySetAccessoriePlusValue"


    '_____Total des chiffres sur les points et sur les prix_________________
    Public Const KeySet_Total As String = "KeySetTotal"
    Public Const KeySet_PurchaseTotal As String = "KeySetPurchaseTotal"
    
    ''' <summary>
    ''' HT and TTC block prices each have their own key. Nothing in this class derives one from the
    ''' other, so both must be written where both are read.
    ''' </summary>
    Public Const KeySet_BlocPriceHT As String = "KeySetBlocPriceHT"
    Public Const KeySet_BlocPriceTTC As String = "KeySetBlocPriceTTC"

    Public Const KeySet_DiscountText As String = "KeySetDiscountText"
    Public Const KeySet_CalculBlocText As String = "KeySetCalculBlocText"

    '1. Pour les elements uniques, on est obligé de rajouter filepath
    Public Const catalogsDir As String = "CatalogsDir"
    '=============================End Valeur des Key pour les Fichiers CDP_DS==============================
End Class
''' <summary>
''' Groups language code constants; FRA is the only one defined.
''' </summary>
Public Class LanguageInfo
    Public Const FRA As String = "FRA"
End Class
Namespace SpaceIni
Public Class PathName
''' <summary>
''' Shared field initialised once, when the class is first used. GsInSituPath is read at that
''' moment, and later changes to it are not reflected in Dir. The backslash is added here, so a
''' GsInSituPath that already ends in a backslash gives a doubled separator before space.ini.
''' </summary>
Public Shared Dir As String = GsInSituPath & "\space.ini"
End Class
Public Class SectionName
    ''' <summary>
    ''' Section name kept in the same namespace as the space.ini path. Holding it as a constant
    ''' keeps every reference to the section spelled identically.
    ''' </summary>
    Public Const BlockSets As String = "BlockSets"
End Class
Public Class KeyName
End Class
Public Class DefaultValue
End Class
End Namespace
