''' <summary>
''' Holds the shared state that the program's forms and modules read and write: debug switches,
''' group names, shared form instances, object references typed as Object, price and point
''' accumulators, set lists, file paths, supplier codes and grid column indices. Every member is a
''' Public member of a VB module, so callers use the names without qualification and all callers see
''' the same single copy. Nothing here controls the order of writes, so each value holds whatever
''' the last writer left. Field initializers run in declaration order, which matters where one field
''' sizes another. The only member with logic is the decimal-separator property, which reads the
''' current culture on every call.
''' </summary>
Module GlobalVariables
    ' DEBUG to delete to switch back in not DEBUG mode
    Public GbDebugPath As Boolean = False
    ''' <summary>
    ''' Every debug flag starts False. As Public fields, any form or module may switch one on at run
    ''' time, and nothing here resets it afterwards.
    ''' </summary>
    Public GbDebugPrice As Boolean = False
    Public GbDebugCoefTVA As Boolean = False
    Public GbDebugAll As Boolean = False
    Public GbDebugAllIncl As Boolean = False
    Public GbDebugValue As Boolean = False
    Public GbDebugGP As Boolean = False
    Public GbDebugINIT As Boolean = False
    Public GbDebugNewListSet As Boolean = False    ' Activate/Deactivate debug Sub NewListSet
    Public GbDebugNewListExactSet As Boolean = False    ' Activate/Deactivate debug Sub NewListExactSet
    Public GbDebugCountObj As Boolean = False      ' Activate/Deactivate debug Sub SetCountObjectSet
    Public GbDebugPlaceObjPA As Boolean = False      ' Activate/Deactivate debug Sub SetPlaceObjectSet
    Public GbDebugPlaceObjPV As Boolean = False      ' Activate/Deactivate debug Sub SetPlaceObjectSet
    Public GbDebugPourcentToEstimate As Boolean = False      ' Activate/Deactivate debug function fcSetCalculatePourcentToEstimate
    Public GbDebugCalculateSetToEstimate As Boolean = False      ' Activate/Deactivate debug function fcSetCalculateObjSetToEstimate
    Public GbDebugChkWtp As Boolean = False      ' Activate/Deactivate debug function chkWtp
    ' debug end remove

    '====================================================
    ' GLOBAL DALSAVO VARIABLES AND CONSTANTS
    ' HERE FOR SHARING WITHIN DIFFERENT FORMS AND MODULES
    '====================================================
    ''' <summary>
    ''' Decimal separator of the current culture. A dot in a stored number or a price list is
    ''' swapped for it before the text is parsed.
    ''' </summary>
    Public ReadOnly Property GsDecimalSeparator As String
        Get
            ' The separator is read on every call rather than cached, so a change to the thread's
            ' CurrentCulture takes effect at once. For example, under a culture whose separator is
            ' a comma, "12.5" becomes "12,5" before parsing.
            Return Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator
        End Get
    End Property

    ''' <summary>
    ''' Both price parts are kept as text, so a caller has to parse them, using the culture's
    ''' decimal separator, before doing any arithmetic with them.
    ''' </summary>
    Public Structure RetPrice
        Dim sPointPrice As String
        Dim sHTPrice As String
    End Structure

    ''' <summary>
    ''' A Structure is copied by value on assignment, so changing a copy's set reference or price
    ''' leaves the original untouched.
    ''' </summary>
    Public Structure RetValSet
        Dim sSetRef As String
        Dim sSetPrice As String
    End Structure

    ''' <summary>
    ''' These are typed as Object, so member calls on them are resolved late, at run time, and a
    ''' misspelled member fails only when that line runs. All three start as Nothing and must be
    ''' assigned before any member is used.
    ''' </summary>
    Public GoAppli As Object = Nothing
    Public GoScene As Object = Nothing
    Public GoCatalog As Object = Nothing
    Public GiSessionId As Integer = 0
    Public GbOk As Boolean = False
    Public GsGroupKitchen As String = ""
    Public GsGroupWorkTop As String = "P.d.T."
    Public GsGroupAppliance As String = "Electroménager"
    Public GsGroupAccessorie As String = "Accessoires"
    Public GsGroupTotaux As String = "Totaux"
    ''' <summary>
    ''' Each form instance is created once, during module initialization, and then shared. If one is
    ''' disposed, this field still points at the disposed form, and showing it again throws.
    ''' </summary>
    Public GfForm As New M_Form
    Public GfSLFForm As New SL_Form
    Public GfSGForm As New Sg_Form
    Public GfTslForm As New TranslateForm
    Public GiMaxGP As Integer = 0
    ''' <summary>
    ''' GiNbObjHeading must stay declared above the two arrays. Initializers run top to bottom, so
    ''' its value 999999 is read when the arrays are built, giving 1,000,000 Integer elements each
    ''' (indices 0 to 999999), about 4 MB apiece. Changing GiNbObjHeading later does not resize
    ''' them; that needs ReDim Preserve.
    ''' </summary>
    Public GiNbObjHeading As Integer = 999999
    Public GiNbGP(GiNbObjHeading) As Integer
    Public GiNbAddQte(GiNbObjHeading) As Integer
    Public GbAKit As Boolean = False
    Public GbVKit As Boolean = False
    Public GbAApp As Boolean = False
    Public GbVApp As Boolean = False
    Public GbAAcc As Boolean = False
    Public GbVAcc As Boolean = False
    Public GbCancel As Boolean = False
    ''' <summary>
    ''' No initializer, so both integers start at 0.
    ''' </summary>
    Public GiAddArticle As Integer
    Public GiId_PriceListeCBX As Integer

    '==========================================================================================
    ' Coef TVA
    '==========================================================================================

    Public GsCoefAKitchen As String = "1"
    ''' <summary>
    ''' The coefficients are kept as text starting at "1". That value has no fractional part, so it
    ''' parses the same under any culture, but values with a fraction need the separator swap
    ''' described for GsDecimalSeparator.
    ''' </summary>
    Public GsCoefAAppliance As String = "1"
    Public GsCoefAAccessorie As String = "1"
    Public GsCoefVKitchen As String = "1"
    Public GsCoefVAppliance As String = "1"
    Public GsCoefVAccessorie As String = "1"

    '==========================================================================================
    ' GP CMP
    '==========================================================================================

    Public GsGP As String = ""
    Public GsCMP As String = ""

    '==========================================================================================
    ' Price List variables and constants
    '==========================================================================================

    Public Const GSpaceFile As String = "\space.ini"

    '==========================================================================================
    '    SET SELECTION
    '==========================================================================================

    ' consts
    Public Const DGV_COL_REF_SET As Integer = 0
    Public Const DGV_COL_PA_SET As Integer = 1
    Public Const DGV_COL_PV_SET As Integer = 2
    Public Const DGV_COL_DM_SET As Integer = 3
    Public Const DGV_COL_DE_SET As Integer = 4
    ''' <summary>
    ''' By index, the column order is Ref 0, PA 1, PV 2, DM 3, DE 4, Sel 5, Id 6. The Id column sits
    ''' after the selection column even though it is declared before it.
    ''' </summary>
    Public Const DGV_COL_ID_SET As Integer = 6
    Public Const DGV_COL_SEL_SET As Integer = 5
    ''' <summary>
    ''' No initializer, so the three headings start as Nothing, not empty text. VB's = operator
    ''' treats Nothing and "" as equal, but calling .Length or any other member on them throws until
    ''' they are assigned.
    ''' </summary>
    Public GsKitchenHeading As String
    Public GsApplianceHeading As String
    Public GsAccessorieHeading As String

    '==========================================================================================
    '    OBJECT PRICE
    '==========================================================================================

    ' Point Values
    Public GsPointValueKit As String = "0"
    ''' <summary>
    ''' Each live point value has a Save twin that starts at the same "0". They are separate fields,
    ''' so assigning one does not change the other.
    ''' </summary>
    Public GsPointValueApp As String = "0"
    Public GsPointValueAcc As String = "0"
    Public GsPointValueKitSave As String = "0"
    Public GsPointValueAppSave As String = "0"
    Public GsPointValueAccSave As String = "0"

    '==========================================================================================
    '   COUNT POINTS
    '==========================================================================================

    Public GdKitchenPointSet As Double = 0
    ''' <summary>
    ''' These accumulators, like those in the following sections, are Doubles starting at 0, so sums
    ''' of decimal amounts can carry binary rounding; for example, 0.1 + 0.2 gives
    ''' 0.30000000000000004.
    ''' </summary>
    Public GdWorkTopPointSet As Double = 0
    Public GdAppliancePointSet As Double = 0
    Public GdAccessoriePointSet As Double = 0
    Public GdTotalPointSet As Double = 0
    Public GdEstimatePointSet As Double = 0

    '==========================================================================================
    '    COUNT AMOUNT HT
    '==========================================================================================

    Public GdEstimateHTSet As Double = 0
    Public GdKitchenHTSet As Double = 0
    Public GdWorkTopHTSet As Double = 0
    Public GdApplianceHTSet As Double = 0
    Public GdAccessorieHTSet As Double = 0

    '==========================================================================================
    '   NEW POINT AMOUNT
    '==========================================================================================

    Public GdCountKitchenPoint As Double = 0
    Public GdCountAppliancePoint As Double = 0
    Public GdCountOtherKitchenPoint As Double = 0
    Public GdCountAccessoriePoint As Double = 0
    Public GdCountWorkTopPoint As Double = 0
    Public GdCountKitchenHT As Double = 0
    Public GdCountApplianceHT As Double = 0
    Public GdCountOtherKitchenHT As Double = 0
    Public GdCountAccessorieHT As Double = 0
    Public GdCountWorkTopHT As Double = 0
    Public GdAmountHTKitchenSet As Double = 0     ' value of the count kitchen price
    Public GdAmountHTWorkTopSet As Double = 0     ' value of the count worktop price
    Public GdAmountHTApplianceSet As Double = 0    ' value of the count Appliance price
    Public GdAmountHTAccessorieSet As Double = 0    ' value of the count Accessorie price
    Public GdAmountPointKitchenSet As Double = 0     ' value of the count kitchen point
    Public GdAmountPointWorkTopSet As Double = 0     ' value of the count worktop point
    Public GdAmountPointApplianceSet As Double = 0    ' value of the count Appliance point
    Public GdAmountPointAccessorieSet As Double = 0    ' value of the count accessorie point

    ''' <summary>
    ''' The set reference and price start as "0", and the First pair starts with the same text.
    ''' </summary>
    Public GsSetRef As String = "0"
    Public GsSetPrice As String = "0"
    Public GsSetRefFirst As String = "0"
    Public GsSetPriceFirst As String = "0"

    Public GbMessageShowOneTime As Boolean = False

    '==========================================================================================
    '   Sets list
    '==========================================================================================

    Public GsSetListPrice(0 To 1) As String       ' Price list for sets
    ''' <summary>
    ''' Each of these arrays, GsSetListPrice above included, has exactly two elements, indices 0 and
    ''' 1, and both are Nothing until written. Storing at index 2 throws IndexOutOfRangeException
    ''' unless the array is first enlarged with ReDim Preserve.
    ''' </summary>
    Public GsSetListAmountPointKitchen(0 To 1) As String
    Public GsSetListAmountPointWorkTop(0 To 1) As String
    Public GsSetListAmountPointAppliance(0 To 1) As String
    Public GsSetListAmountPointAccessorie(0 To 1) As String
    Public GsSetListAmountKitchen(0 To 1) As String
    Public GsSetListAmountWorkTop(0 To 1) As String
    Public GsSetListAmountAppliance(0 To 1) As String
    Public GsSetListAmountAccessorie(0 To 1) As String

    '==========================================================================================
    '   NEW SET CATALOG NAME
    '==========================================================================================

    Public GsCatNameSet As String = ""    ' Set catalog name 

    '==========================================================================================
    '   Kitchen, WorkTop, Appliance, Electroménager, Paint
    '==========================================================================================

    Public GbPriceHT As Boolean = True
    ''' <summary>
    ''' Both flags start True, unlike most Boolean fields here; GbWTchb is the only other one that
    ''' starts True.
    ''' </summary>
    Public GbPurchasePrice As Boolean = True
    Public GiRowChg As Integer = 0    ' Line modified
    Public GiRowChgSel As Integer = 0    ' Line modified
    Public GiRowChgSelTmp As Integer = 0    ' Line modified
    Public GdSupplementKitchen As Double = 0        ' Value of the difference between kitchen-price/obj.-dimensions 
    Public GdSupplementWorkTop As Double = 0        ' Value of the difference between WorkTop-price/obj.-dimensions 
    Public GdSupplKitchen As Double = 0
    Public GdSupplWorkTop As Double = 0
    Public GdSupplementAppliance As Double = 0        ' Value of the difference between Appliance-price/obj.-dimensions 
    Public GdSupplementAccessorie As Double = 0        ' Value of the difference between Accessorie-price/obj.-dimensions 
    Public GdTotalHT As Double = 0        ' Total
    Public GdPurchasePrice As Double = 0    ' Difference between Purchase Price and Price in a Scene
    Public GdSetPriceInScnHT As Double = 0        ' Value of the price HT of the scene set
    Public GdSetPriceInScnTTC As Double = 0        ' Value of the price TTC of the scene set
    ''' <summary>
    ''' GdTotReelSaveDiff and GdDiffSave below start at 100000, while the other difference fields
    ''' start at 0. Resetting these two to 0 would therefore not reproduce the start-up state.
    ''' </summary>
    Public GdTotReelSaveDiff As Double = 100000

    '==========================================================================================
    '   COUNT POINT
    '==========================================================================================

    Public GdDiffSave As Double = 100000
    Public GdDiffKitSave As Double = 0
    Public GdDiffWtpSave As Double = 0
    Public GdDiffAppSave As Double = 0
    Public GdDiffAccSave As Double = 0

    '==========================================================================================
    '   COUNT REMISE
    '==========================================================================================

    Public GdPrixDuBloc As Double = 0
    Public GdRemBrut As Double = 0
    Public GdRemNet As Double = 0

    '==========================================================================================
    '   Set list variables
    '==========================================================================================

    Public GbSETisOK As Boolean = False
    Public GbWTchb As Boolean = True

    '==============================
    ' DALSAVO UPDATE 20160217
    '==============================
    Public GbLoadCsvFileInPriceListCbx As Boolean = False
    Public GbDonotOpenForm As Boolean = False
    ''' <summary>
    ''' The default of 1 equals COL_DGV_LNG_FRA, so that column is the one used until this is
    ''' changed.
    ''' </summary>
    Public GColForTranslate As Integer = 1

    '==============================
    ' DALSAVO UPDATE 20180308
    '==============================
    Public GsSupplierId As String = "0"
    Public GsSupplierName As String = ""

    Public GsFileNameSetCsv As String
    ''' <summary>
    ''' This starts as Nothing rather than an empty array, so reading .Length or looping over it
    ''' with For Each before it is assigned throws NullReferenceException.
    ''' </summary>
    Public GsCSVtextFile() As String = Nothing
    ''' <summary>
    ''' Like GsFileNameSetCsv above, these path and file name strings start as Nothing until
    ''' assigned.
    ''' </summary>
    Public GsPathFileName As String
    Public GsInSituPath As String
    Public GsInSituPathBlockSets As String
    Public GsCatFileName As String
    Public GsSupplierFileName As String
    ''' <summary>
    ''' The path starts and ends with a backslash, so it fits between a folder path that has no
    ''' trailing separator and a file name. Joining it to a folder path that already ends in a
    ''' backslash gives a doubled separator.
    ''' </summary>
    Public GsBlockSetsPath As String = "\BlockSets\"

    Public GsSupplierSetisOK As String

    Public GLanguage As String = ""

    ''' <summary>
    ''' The codes are strings, so comparisons against them are exact text matches: "00" differs from
    ''' "0", and "2" differs from "02". The default GsSupplierId of "0" matches none of them.
    ''' </summary>
    Public Const CODE_SUPPLIER_AL As String = "2"
    Public Const CODE_SUPPLIER_BF As String = "85"
    Public Const CODE_SUPPLIER_BG As String = "127"
    Public Const CODE_SUPPLIER_HC As String = "71"
    Public Const CODE_SUPPLIER_IM As String = "89"
    Public Const CODE_SUPPLIER_NB As String = "35"
    Public Const CODE_SUPPLIER_NO As String = "48"
    Public Const CODE_SUPPLIER_PI As String = "164"
    Public Const CODE_SUPPLIER_SC As String = "68"
    Public Const CODE_SUPPLIER_SD As String = "00"
    Public Const CODE_SUPPLIER_WE As String = "52"



    ''' <summary>
    ''' The language column indices run from 0 to 33 with no gaps, 34 columns in all. A grid
    ''' addressed with them needs at least that many columns, and a language added at the end would
    ''' take index 34.
    ''' </summary>
    Public Const COL_DGV_LNG_OTT As Integer = 0
    Public Const COL_DGV_LNG_FRA As Integer = 1
    Public Const COL_DGV_LNG_ENG As Integer = 2
    Public Const COL_DGV_LNG_DEU As Integer = 3
    Public Const COL_DGV_LNG_NLD As Integer = 4
    Public Const COL_DGV_LNG_ITA As Integer = 5
    Public Const COL_DGV_LNG_ESP As Integer = 6
    Public Const COL_DGV_LNG_SVE As Integer = 7
    Public Const COL_DGV_LNG_NOR As Integer = 8
    Public Const COL_DGV_LNG_CZE As Integer = 9
    Public Const COL_DGV_LNG_POL As Integer = 10
    Public Const COL_DGV_LNG_DEN As Integer = 11
    Public Const COL_DGV_LNG_FIN As Integer = 12
    Public Const COL_DGV_LNG_POR As Integer = 13
    Public Const COL_DGV_LNG_USA As Integer = 14
    Public Const COL_DGV_LNG_GRE As Integer = 15
    Public Const COL_DGV_LNG_CHT As Integer = 16
    Public Const COL_DGV_LNG_TRK As Integer = 17
    Public Const COL_DGV_LNG_LIT As Integer = 18
    Public Const COL_DGV_LNG_RUS As Integer = 19
    Public Const COL_DGV_LNG_HEB As Integer = 20
    Public Const COL_DGV_LNG_HUN As Integer = 21
    Public Const COL_DGV_LNG_CHS As Integer = 22
    Public Const COL_DGV_LNG_SKY As Integer = 23
    Public Const COL_DGV_LNG_ROM As Integer = 24
    Public Const COL_DGV_LNG_ESX As Integer = 25
    Public Const COL_DGV_LNG_ENA As Integer = 26
    Public Const COL_DGV_LNG_LVI As Integer = 27
    Public Const COL_DGV_LNG_SRL As Integer = 28
    Public Const COL_DGV_LNG_HRV As Integer = 29
    Public Const COL_DGV_LNG_ARA As Integer = 30
    Public Const COL_DGV_LNG_FAR As Integer = 31
    Public Const COL_DGV_LNG_JPN As Integer = 32
    Public Const COL_DGV_LNG_BGR As Integer = 33

    Public GdAccessoriesValueToSubstract As Double = 0
    ''' <summary>
    ''' The list is created empty at start-up and shared by all callers. Entries stay until some
    ''' code removes them or calls Clear, and List accepts duplicates, so the same id can appear
    ''' twice.
    ''' </summary>
    Public GListOfIdObj As New List(Of String)

End Module
