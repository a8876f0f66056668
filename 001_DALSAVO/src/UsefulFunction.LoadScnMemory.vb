' Restores a placed set's supplier, pricing and point data into GlobalVariables from text values
' stored in the current scene's custom info. The stored "placed" flag is read first, and nothing
' else is read unless it is true. The first Try copies text values into string globals and holds
' the numeric ones as local strings. The second Try converts those strings to Double, after a dot
' is swapped for the decimal separator. A failure in either Try shows a numbered message, marks
' the set as not placed in the scene and calls DelValueInObjMemory and DelValueInScnMemory, but
' the remaining steps still run.
Option Explicit On
Imports System.Data.OleDb
Imports KD.Modeler.Application
Imports KD.SDK
Partial Module UsefulFunction

    ''' <summary>
    ''' Every value comes from SceneGetCustomInfo on GoScene for the session GiSessionId, so
    ''' GoScene, GiSessionId, GsDecimalSeparator and GLanguage must be set before the call. Numeric
    ''' values go into local strings first, and all of their CDbl conversions run together in one
    ''' guarded block. Neither catch ends the method, so the point value strings and row indices are
    ''' stored even after a failure.
    ''' </summary>
    Public Sub LoadValueInScnMemory()
        Dim Param As Parameter = New Parameter("GbSETisOK", "KeyScnSetIsPlaced")
        ' Scene custom info comes back as text. An empty result means the key was never written,
        ' and that is read as a set that is not placed.
        Dim sSetIsPlaced As String = GlobalVariables.GoScene.SceneGetCustomInfo(GlobalVariables.GiSessionId, "KeyScnSetIsPlaced")
        If sSetIsPlaced = "" Then sSetIsPlaced = "False"
        ' Option Strict is not set, so the text is converted implicitly. The catches below write
        ' the flag back with CStr, so that text converts back cleanly on the next call.
        GlobalVariables.GbSETisOK = sSetIsPlaced
        ' When the set is not placed nothing more is read, and every other global keeps the value
        ' it had before this call.
        If GlobalVariables.GbSETisOK Then
            Param = New Parameter("WTSet_CHB", "KeyScnSetWorkTopCheckBox")
            Dim sWorkTopChecked As String = GlobalVariables.GoScene.SceneGetCustomInfo(GlobalVariables.GiSessionId, "KeyScnSetWorkTopCheckBox")
            ' A missing worktop checkbox key defaults to checked, while a missing placed flag
            ' defaults to False.
            If sWorkTopChecked = "" Then sWorkTopChecked = "True"
            GlobalVariables.GbWTchb = sWorkTopChecked

            ' These "0" defaults matter only when the first Try stops early, because a value that
            ' was never read stays "0" and still parses in the second Try. For example, if the
            ' difference-save conversion throws, no local below has been read yet, so after the
            ' set is deleted the second Try sets all these Double globals to 0.
            Dim valueGdKitchenPointSet As String = "0"
            Dim valueGdKitchenHTSet As String = "0"
            Dim valueGdWorkTopPointSet As String = "0"
            Dim valueGdWorkTopHTSet As String = "0"
            Dim valueGdAppliancePointSet As String = "0"
            Dim valueGdApplianceHTSet As String = "0"
            Dim valueGdAccessoriePointSet As String = "0"
            Dim valueGdAccessorieHTSet As String = "0"
            Dim valueGdAmountHTKitchenSet As String = "0"
            Dim valueGdAmountHTWorkTopSet As String = "0"
            Dim valueGdAmountHTApplianceSet As String = "0"
            Dim valueGdAmountHTAccessorieSet As String = "0"
            Dim valueGdAmountPointKitchenSet As String = "0"
            Dim valueGdAmountPointWorkTopSet As String = "0"
            Dim valueGdAmountPointApplianceSet As String = "0"
            Dim valueGdAmountPointAccessorieSet As String = "0"
            Dim valueGsPointValueKit As String = "0"
            Dim valueGsPointValueAcc As String = "0"
            Dim valueGsPointValueApp As String = "0"
            Dim valueGsPointValueKitSave As String = "0"
            Dim valueGsPointValueAccSave As String = "0"
            Dim valueGsPointValueAppSave As String = "0"
            ' The row change locals are read again after both Try blocks, where a missing or empty
            ' value is also turned into "0".
            Dim valueGiRowChg As String = "0"
            Dim valueGiRowChgSel As String = "0"
            Try
                'SUPPLIER
                Param = New Parameter("GsSupplierName", "KeyScnSetSupplierName")
                GlobalVariables.GsSupplierName = GlobalVariables.GoScene.SceneGetCustomInfo(GlobalVariables.GiSessionId, "KeyScnSetSupplierName")
                Param = New Parameter("GsSupplierFileName", "KeyScnSetSupplierFileName")
                GlobalVariables.GsSupplierFileName = GlobalVariables.GoScene.SceneGetCustomInfo(GlobalVariables.GiSessionId, "KeyScnSetSupplierFileName")
                Param = New Parameter("GsSupplierSetisOK", "KeyScnSetSupplierIsPlaced")
                GlobalVariables.GsSupplierSetisOK = GlobalVariables.GoScene.SceneGetCustomInfo(GlobalVariables.GiSessionId, "KeyScnSetSupplierIsPlaced")
                ' When no supplier placed flag was stored, the supplier file name is used in its
                ' place, so this global can hold a file name rather than True or False text.
                If GlobalVariables.GsSupplierSetisOK = "" Then GlobalVariables.GsSupplierSetisOK = GlobalVariables.GsSupplierFileName

                Param = New Parameter("GdDiffSave", "KeyScnSetDifferenceSave")
                Dim DiffSaveStr As String = CStr(GlobalVariables.GoScene.SceneGetCustomInfo(GlobalVariables.GiSessionId, "KeyScnSetDifferenceSave"))
                GlobalVariables.GdDiffSave = Convert.ToDouble(DiffSaveStr.Replace(".", GsDecimalSeparator))
                Param = New Parameter("GdDiffKitSave", "KeyScnSetDifferenceFurnitureSave")
                ' The value is held as Object, so Replace is bound late at run time, which the
                ' missing Option Strict allows. The same dot swap and parse then apply to the
                ' furniture, appliance, accessory and total differences.
                Dim DiffKitSave As Object = GlobalVariables.GoScene.SceneGetCustomInfo(GlobalVariables.GiSessionId, "KeyScnSetDifferenceFurnitureSave")
                GlobalVariables.GdDiffKitSave = Convert.ToDouble(DiffKitSave.Replace(".", GsDecimalSeparator))
                Param = New Parameter("GdDiffAppSave", "KeyScnSetDifferenceApplianceSave")
                Dim DiffAppSave As Object = GlobalVariables.GoScene.SceneGetCustomInfo(GlobalVariables.GiSessionId, "KeyScnSetDifferenceApplianceSave")
                GlobalVariables.GdDiffAppSave = Convert.ToDouble(DiffAppSave.Replace(".", GsDecimalSeparator))
                Param = New Parameter("GdDiffAccSave", "KeyScnSetDifferenceAccessorieSave")
                Dim DiffAccSave As Object = GlobalVariables.GoScene.SceneGetCustomInfo(GlobalVariables.GiSessionId, "KeyScnSetDifferenceAccessorieSave")
                GlobalVariables.GdDiffAccSave = Convert.ToDouble(DiffAccSave.Replace(".", GsDecimalSeparator))
                Param = New Parameter("GdTotReelSaveDiff", "KeyScnSetTotalRealSaveDifference")
                Dim TotReelSaveDiff As Object = GlobalVariables.GoScene.SceneGetCustomInfo(GlobalVariables.GiSessionId, "KeyScnSetTotalRealSaveDifference")
                GlobalVariables.GdTotReelSaveDiff = Convert.ToDouble(TotReelSaveDiff.Replace(".", GsDecimalSeparator))

                Param = New Parameter("GsSetRef", "KeyScnSetReference")
                GlobalVariables.GsSetRef = GlobalVariables.GoScene.SceneGetCustomInfo(GlobalVariables.GiSessionId, "KeyScnSetReference")
                ' A reference of "0" marks the set as removed. The flag is cleared and written to
                ' the scene as "False", so the next call skips the whole block. The method returns
                ' at once, so prices, amounts, point values and row indices are not read.
                If GlobalVariables.GsSetRef = "0" Then
                    GlobalVariables.GbSETisOK = False
                    ' SceneSetCustomInfo takes the session, then the value, then the key. Its
                    ' result goes to GbOk and is not checked here.
                    GlobalVariables.GbOk = GlobalVariables.GoScene.SceneSetCustomInfo(GlobalVariables.GiSessionId, CStr(GlobalVariables.GbSETisOK), "KeyScnSetIsPlaced")
                    Exit Sub
                End If
                Param = New Parameter("GsSetPrice", "KeyScnSetPrice")
                ' The current and first set reference and price are all kept as text. Only the
                ' reference is tested, and only against "0".
                GlobalVariables.GsSetPrice = GlobalVariables.GoScene.SceneGetCustomInfo(GlobalVariables.GiSessionId, "KeyScnSetPrice")
                Param = New Parameter("GsSetRefFirst", "KeyScnSetReferenceFirst")
                GlobalVariables.GsSetRefFirst = GlobalVariables.GoScene.SceneGetCustomInfo(GlobalVariables.GiSessionId, "KeyScnSetReferenceFirst")
                Param = New Parameter("GsSetPriceFirst", "KeyScnSetPriceFirst")
                GlobalVariables.GsSetPriceFirst = GlobalVariables.GoScene.SceneGetCustomInfo(GlobalVariables.GiSessionId, "KeyScnSetPriceFirst")
                Param = New Parameter("GbSETisOK", "KeyScnSetIsPlaced")
                ' This reads the same key as at the start. It cannot be empty here, because an
                ' empty value became False and would have skipped this block.
                GlobalVariables.GbSETisOK = GlobalVariables.GoScene.SceneGetCustomInfo(GlobalVariables.GiSessionId, "KeyScnSetIsPlaced")
                'Global price
                Param = New Parameter("GsGP", "KeyScnSetPriceGroup")
                GlobalVariables.GsGP = GlobalVariables.GoScene.SceneGetCustomInfo(GlobalVariables.GiSessionId, "KeyScnSetPriceGroup")
                Param = New Parameter("GsCMP", "KeyScnSetCodeModel")
                GlobalVariables.GsCMP = GlobalVariables.GoScene.SceneGetCustomInfo(GlobalVariables.GiSessionId, "KeyScnSetCodeModel")
                'Kitchen Point      
                Param = New Parameter("GdKitchenPointSet", "KeyScnSetFurniturePointSet")
                ' Point and HT values for each category stay as strings until the second Try,
                ' where they become the Double globals.
                valueGdKitchenPointSet = GlobalVariables.GoScene.SceneGetCustomInfo(GlobalVariables.GiSessionId, "KeyScnSetFurniturePointSet")
                Param = New Parameter("GdKitchenHTSet", "KeyScnSetFurnitureHT")
                valueGdKitchenHTSet = GlobalVariables.GoScene.SceneGetCustomInfo(GlobalVariables.GiSessionId, "KeyScnSetFurnitureHT")
                'WorkTop Point      
                Param = New Parameter("GdWorkTopPointSet", "KeyScnSetWorkTopPointSet")
                ' The worktop point and HT values are read like the other categories, but they are
                ' the only point set and HT pair that is defaulted to "0" when blank.
                valueGdWorkTopPointSet = GlobalVariables.GoScene.SceneGetCustomInfo(GlobalVariables.GiSessionId, "KeyScnSetWorkTopPointSet")
                Param = New Parameter("GdWorkTopHTSet", "KeyScnSetWorkTopHT")
                valueGdWorkTopHTSet = GlobalVariables.GoScene.SceneGetCustomInfo(GlobalVariables.GiSessionId, "KeyScnSetWorkTopHT")
                'Kitchen      
                Param = New Parameter("GsKitchenHeading", "KeyScnSetFurnitureHeading")
                ' Headings and the purchase and sell coefficients go straight into string globals,
                ' with no empty check and no parsing.
                GlobalVariables.GsKitchenHeading = GlobalVariables.GoScene.SceneGetCustomInfo(GlobalVariables.GiSessionId, "KeyScnSetFurnitureHeading")
                Param = New Parameter("GsCoefAKitchen", "KeyScnSetPurchaseCoefficientFurniture")
                GlobalVariables.GsCoefAKitchen = GlobalVariables.GoScene.SceneGetCustomInfo(GlobalVariables.GiSessionId, "KeyScnSetPurchaseCoefficientFurniture")
                Param = New Parameter("GsCoefVKitchen", "KeyScnSetSellCoefficientFurniture")
                GlobalVariables.GsCoefVKitchen = GlobalVariables.GoScene.SceneGetCustomInfo(GlobalVariables.GiSessionId, "KeyScnSetSellCoefficientFurniture")
                'Appliance Point      
                Param = New Parameter("GdAppliancePointSet", "KeyScnSetAppliancePointSet")
                valueGdAppliancePointSet = GlobalVariables.GoScene.SceneGetCustomInfo(GlobalVariables.GiSessionId, "KeyScnSetAppliancePointSet")
                Param = New Parameter("GdApplianceHTSet", "KeyScnSetApplianceHT")
                valueGdApplianceHTSet = GlobalVariables.GoScene.SceneGetCustomInfo(GlobalVariables.GiSessionId, "KeyScnSetApplianceHT")
                'Appliance      
                Param = New Parameter("GsApplianceHeading", "KeyScnSetApplianceHeading")
                GlobalVariables.GsApplianceHeading = GlobalVariables.GoScene.SceneGetCustomInfo(GlobalVariables.GiSessionId, "KeyScnSetApplianceHeading")
                Param = New Parameter("GsCoefAAppliance", "KeyScnSetPurchaseCoefficientAppliance")
                GlobalVariables.GsCoefAAppliance = GlobalVariables.GoScene.SceneGetCustomInfo(GlobalVariables.GiSessionId, "KeyScnSetPurchaseCoefficientAppliance")
                Param = New Parameter("GsCoefVAppliance", "KeyScnSetSellCoefficientAppliance")
                GlobalVariables.GsCoefVAppliance = GlobalVariables.GoScene.SceneGetCustomInfo(GlobalVariables.GiSessionId, "KeyScnSetSellCoefficientAppliance")
                'Accessorie Point      
                Param = New Parameter("GdAccessoriePointSet", "KeyScnSetAccessoriePointSet")
                valueGdAccessoriePointSet = GlobalVariables.GoScene.SceneGetCustomInfo(GlobalVariables.GiSessionId, "KeyScnSetAccessoriePointSet")
                Param = New Parameter("GdAccessorieHTSet", "KeyScnSetAccessorieHT")
                valueGdAccessorieHTSet = GlobalVariables.GoScene.SceneGetCustomInfo(GlobalVariables.GiSessionId, "KeyScnSetAccessorieHT")
                'Accessorie      
                Param = New Parameter("GsAccessorieHeading", "KeyScnSetAccessorieHeading")
                GlobalVariables.GsAccessorieHeading = GlobalVariables.GoScene.SceneGetCustomInfo(GlobalVariables.GiSessionId, "KeyScnSetAccessorieHeading")
                Param = New Parameter("GsCoefAAccessorie", "KeyScnSetPurchaseCoefficientAccessorie")
                GlobalVariables.GsCoefAAccessorie = GlobalVariables.GoScene.SceneGetCustomInfo(GlobalVariables.GiSessionId, "KeyScnSetPurchaseCoefficientAccessorie")
                Param = New Parameter("GsCoefVAccessorie", "KeyScnSetSellCoefficientAccessorie")
                GlobalVariables.GsCoefVAccessorie = GlobalVariables.GoScene.SceneGetCustomInfo(GlobalVariables.GiSessionId, "KeyScnSetSellCoefficientAccessorie")

                'Kitchen Amount    
                Param = New Parameter("GdAmountHTKitchenSet", "KeyScnSetAmountFurnitureHT")
                ' The HT amounts per category are read as text here and converted in the second
                ' Try. Only the worktop amount gets a blank-to-"0" default.
                valueGdAmountHTKitchenSet = GlobalVariables.GoScene.SceneGetCustomInfo(GlobalVariables.GiSessionId, "KeyScnSetAmountFurnitureHT")
                'WorkTop Amount    
                Param = New Parameter("GdAmountHTWorkTopSet", "KeyScnSetAmountWorkTopHT")
                valueGdAmountHTWorkTopSet = GlobalVariables.GoScene.SceneGetCustomInfo(GlobalVariables.GiSessionId, "KeyScnSetAmountWorkTopHT")
                'Appliance Amount   
                Param = New Parameter("GdAmountHTApplianceSet", "KeyScnSetAmountApplianceHT")
                valueGdAmountHTApplianceSet = GlobalVariables.GoScene.SceneGetCustomInfo(GlobalVariables.GiSessionId, "KeyScnSetAmountApplianceHT")
                'Accessorie Amount   
                Param = New Parameter("GdAmountHTAccessorieSet", "KeyScnSetAmountAccessorieHT")
                valueGdAmountHTAccessorieSet = GlobalVariables.GoScene.SceneGetCustomInfo(GlobalVariables.GiSessionId, "KeyScnSetAmountAccessorieHT")
                'Kitchen Amount Point    
                Param = New Parameter("GdAmountPointKitchenSet", "KeyScnSetAmountFurniturePoint")
                valueGdAmountPointKitchenSet = GlobalVariables.GoScene.SceneGetCustomInfo(GlobalVariables.GiSessionId, "KeyScnSetAmountFurniturePoint")
                'WorkTop Amount Point    
                Param = New Parameter("GdAmountPointWorkTopSet", "KeyScnSetAmountWorkTopPoint")
                valueGdAmountPointWorkTopSet = GlobalVariables.GoScene.SceneGetCustomInfo(GlobalVariables.GiSessionId, "KeyScnSetAmountWorkTopPoint")
                'Appliance Amount Point   
                Param = New Parameter("GdAmountPointApplianceSet", "KeyScnSetAmountAppliancePoint")
                valueGdAmountPointApplianceSet = GlobalVariables.GoScene.SceneGetCustomInfo(GlobalVariables.GiSessionId, "KeyScnSetAmountAppliancePoint")
                'Accessorie Amount Point   
                Param = New Parameter("GdAmountPointAccessorieSet", "KeyScnSetAmountAccessoriePoint")
                valueGdAmountPointAccessorieSet = GlobalVariables.GoScene.SceneGetCustomInfo(GlobalVariables.GiSessionId, "KeyScnSetAmountAccessoriePoint")
                'Point Value    
                Param = New Parameter("GsPointValueKit", "KeyScnSetPointValueFurniture")
                ' Furniture, accessory and appliance point values have no worktop entry. Each has
                ' a save copy, read from its own key just below.
                valueGsPointValueKit = GlobalVariables.GoScene.SceneGetCustomInfo(GlobalVariables.GiSessionId, "KeyScnSetPointValueFurniture")
                Param = New Parameter("GsPointValueAcc", "KeyScnSetPointValueAccessorie")
                valueGsPointValueAcc = GlobalVariables.GoScene.SceneGetCustomInfo(GlobalVariables.GiSessionId, "KeyScnSetPointValueAccessorie")
                Param = New Parameter("GsPointValueApp", "KeyScnSetPointValueAppliance")
                valueGsPointValueApp = GlobalVariables.GoScene.SceneGetCustomInfo(GlobalVariables.GiSessionId, "KeyScnSetPointValueAppliance")
                'Point Value Save  
                Param = New Parameter("GsPointValueKitSave", "KeyScnSetPointValueFurnitureSave")
                valueGsPointValueKitSave = GlobalVariables.GoScene.SceneGetCustomInfo(GlobalVariables.GiSessionId, "KeyScnSetPointValueFurnitureSave")
                Param = New Parameter("GsPointValueAccSave", "KeyScnSetPointValueAccessorieSave")
                valueGsPointValueAccSave = GlobalVariables.GoScene.SceneGetCustomInfo(GlobalVariables.GiSessionId, "KeyScnSetPointValueAccessorieSave")
                Param = New Parameter("GsPointValueAppSave", "KeyScnSetPointValueApplianceSave")
                valueGsPointValueAppSave = GlobalVariables.GoScene.SceneGetCustomInfo(GlobalVariables.GiSessionId, "KeyScnSetPointValueApplianceSave")

                ' A blank in any of these nine values shows message (0), which asks the user to
                ' remove the set. Nothing is deleted, and loading goes on with the blanks replaced
                ' by "0" below. The worktop values are not in this check, so blank worktop values
                ' are defaulted without a message.
                If valueGdAmountPointKitchenSet = "" Or _
                   valueGdAmountPointApplianceSet = "" Or _
                   valueGdAmountPointAccessorieSet = "" Or _
                   valueGsPointValueKit = "" Or _
                   valueGsPointValueAcc = "" Or _
                   valueGsPointValueApp = "" Or _
                   valueGsPointValueKitSave = "" Or _
                   valueGsPointValueAccSave = "" Or _
                   valueGsPointValueAppSave = "" _
                Then
                    ' Each language code picks a translated text, and any other code falls back to
                    ' English. The "(0)" prefix sets this case apart from the failure messages (1)
                    ' and (2), and the running assembly version is shown with it.
                    If GlobalVariables.GLanguage = "FRA" Then
                        MessageBox.Show("(0) Nouvelle version : " & My.Application.Info.Version.ToString & vbNewLine & "Veuillez supprimer le Set.", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ElseIf GlobalVariables.GLanguage = "ESP" Then
                        MessageBox.Show("(0) Nueva versión : " & My.Application.Info.Version.ToString & vbNewLine & "Por favor, elimine el bloque.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ElseIf GlobalVariables.GLanguage = "ENG" Then
                        MessageBox.Show("(0) New version : " & My.Application.Info.Version.ToString & vbNewLine & "Please remove the Set.", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ElseIf GlobalVariables.GLanguage = "DEU" Then
                        MessageBox.Show("(0) Neue version : " & My.Application.Info.Version.ToString & vbNewLine & "Bitte entfernen Sie die Block.", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ElseIf GlobalVariables.GLanguage = "HUN" Then
                        MessageBox.Show("(0) Új verzió: " & My.Application.Info.Version.ToString & vbNewLine & "Kérem törölje a blokkot.", "Információ", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ElseIf GlobalVariables.GLanguage = "ROM" Then
                        MessageBox.Show("(0) Versiunea nouă: " & My.Application.Info.Version.ToString & vbNewLine & "Vă rugăm să ştergeţi setul.", "Informaţii", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        MessageBox.Show("(0) New version : " & My.Application.Info.Version.ToString & vbNewLine & "Please remove the Set.", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                End If
                ' Blanks become "0" so the CDbl calls below read them as 0, and so the point value
                ' strings stored after the second Try are never empty.
                If valueGdAmountPointKitchenSet = "" Then valueGdAmountPointKitchenSet = "0"
                If valueGdAmountPointWorkTopSet = "" Then valueGdAmountPointWorkTopSet = "0"
                If valueGdAmountPointApplianceSet = "" Then valueGdAmountPointApplianceSet = "0"
                If valueGdAmountPointAccessorieSet = "" Then valueGdAmountPointAccessorieSet = "0"
                If valueGsPointValueKit = "" Then valueGsPointValueKit = "0"
                If valueGsPointValueAcc = "" Then valueGsPointValueAcc = "0"
                If valueGsPointValueApp = "" Then valueGsPointValueApp = "0"
                If valueGsPointValueKitSave = "" Then valueGsPointValueKitSave = "0"
                If valueGsPointValueAccSave = "" Then valueGsPointValueAccSave = "0"
                If valueGsPointValueAppSave = "" Then valueGsPointValueAppSave = "0"
                If valueGdWorkTopPointSet = "" Then valueGdWorkTopPointSet = "0"
                If valueGdWorkTopHTSet = "" Then valueGdWorkTopHTSet = "0"
                If valueGdAmountHTWorkTopSet = "" Then valueGdAmountHTWorkTopSet = "0"
                If valueGdAmountPointWorkTopSet = "" Then valueGdAmountPointWorkTopSet = "0"


            Catch ex As Exception
                ' Any exception in the first Try lands here, and ex.Message is appended to the
                ' translated text. The set is then treated as gone: the flag is cleared and
                ' written to the scene as "False", and both removal routines are called.
                If GlobalVariables.GLanguage = "FRA" Then
                    MessageBox.Show("(1) Nouvelle version : " & My.Application.Info.Version.ToString & vbNewLine & "Le Set va être supprimé." & vbNewLine & ex.Message, "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                ElseIf GlobalVariables.GLanguage = "ESP" Then
                    MessageBox.Show("(1) Nueva versión : " & My.Application.Info.Version.ToString & vbNewLine & "El Bloque se eliminará." & vbNewLine & ex.Message, "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                ElseIf GlobalVariables.GLanguage = "ENG" Then
                    MessageBox.Show("(1) New version : " & My.Application.Info.Version.ToString & vbNewLine & "The set will be deleted." & vbNewLine & ex.Message, "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                ElseIf GlobalVariables.GLanguage = "DEU" Then
                    MessageBox.Show("(1) Neue version : " & My.Application.Info.Version.ToString & vbNewLine & "Das Block wird gelöscht." & vbNewLine & ex.Message, "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                ElseIf GlobalVariables.GLanguage = "HUN" Then
                    MessageBox.Show("(1) Új verzió: " & My.Application.Info.Version.ToString & vbNewLine & "A blokk törölve lesz." & vbNewLine & ex.Message, "Információ", MessageBoxButtons.OK, MessageBoxIcon.Information)
                ElseIf GlobalVariables.GLanguage = "ROM" Then
                    MessageBox.Show("(1) Versiunea nouă: " & My.Application.Info.Version.ToString & vbNewLine & "Setul va fi şters." & vbNewLine & ex.Message, "Informaţii", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    MessageBox.Show("(1) New version : " & My.Application.Info.Version.ToString & vbNewLine & "The set will be deleted." & vbNewLine & ex.Message, "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
                GlobalVariables.GbSETisOK = False
                GlobalVariables.GbOk = GlobalVariables.GoScene.SceneSetCustomInfo(GlobalVariables.GiSessionId, CStr(GlobalVariables.GbSETisOK), "KeyScnSetIsPlaced")
                DelValueInObjMemory()
                ' Execution carries on after this catch. Values read before the failure stay in
                ' the locals, the rest keep their "0" defaults, and the second Try still converts
                ' them into the globals.
                DelValueInScnMemory()
            End Try
            Try
                ' CDbl also parses with the current culture, after the same dot swap. Only the
                ' point and HT values that were blanked to "0" above are protected. An empty
                ' kitchen, appliance or accessory point set, HT set or HT amount makes CDbl
                ' throw, which shows message (2) and deletes the set.
                GlobalVariables.GdKitchenPointSet = CDbl(valueGdKitchenPointSet.Replace(".", GsDecimalSeparator)) 'Point      
                GlobalVariables.GdKitchenHTSet = CDbl(valueGdKitchenHTSet.Replace(".", GsDecimalSeparator)) 'HT      
                GlobalVariables.GdWorkTopPointSet = CDbl(valueGdWorkTopPointSet.Replace(".", GsDecimalSeparator)) 'Point      
                GlobalVariables.GdWorkTopHTSet = CDbl(valueGdWorkTopHTSet.Replace(".", GsDecimalSeparator)) 'HT      
                GlobalVariables.GdAppliancePointSet = CDbl(valueGdAppliancePointSet.Replace(".", GsDecimalSeparator)) 'Point      
                GlobalVariables.GdApplianceHTSet = CDbl(valueGdApplianceHTSet.Replace(".", GsDecimalSeparator)) 'HT      
                GlobalVariables.GdAccessoriePointSet = CDbl(valueGdAccessoriePointSet.Replace(".", GsDecimalSeparator)) 'Point      
                GlobalVariables.GdAccessorieHTSet = CDbl(valueGdAccessorieHTSet.Replace(".", GsDecimalSeparator)) 'HT      
                GlobalVariables.GdAmountHTKitchenSet = CDbl(valueGdAmountHTKitchenSet.Replace(".", GsDecimalSeparator)) 'HT      
                GlobalVariables.GdAmountHTWorkTopSet = CDbl(valueGdAmountHTWorkTopSet.Replace(".", GsDecimalSeparator)) 'HT      
                GlobalVariables.GdAmountHTApplianceSet = CDbl(valueGdAmountHTApplianceSet.Replace(".", GsDecimalSeparator)) 'HT      
                GlobalVariables.GdAmountHTAccessorieSet = CDbl(valueGdAmountHTAccessorieSet.Replace(".", GsDecimalSeparator)) 'HT      
                GlobalVariables.GdAmountHTAccessorieSet = CDbl(valueGdAmountHTAccessorieSet.Replace(".", GsDecimalSeparator)) 'HT      
                ' The four amount points were all defaulted above, so these lines fail only on
                ' text that is not a number in the current culture.
                GlobalVariables.GdAmountPointKitchenSet = CDbl(valueGdAmountPointKitchenSet.Replace(".", GsDecimalSeparator)) 'Point      
                GlobalVariables.GdAmountPointWorkTopSet = CDbl(valueGdAmountPointWorkTopSet.Replace(".", GsDecimalSeparator)) 'Point      
                GlobalVariables.GdAmountPointApplianceSet = CDbl(valueGdAmountPointApplianceSet.Replace(".", GsDecimalSeparator)) 'Point      
                GlobalVariables.GdAmountPointAccessorieSet = CDbl(valueGdAmountPointAccessorieSet.Replace(".", GsDecimalSeparator)) 'Point      
            Catch ex As Exception
                ' A conversion failure shows the same texts as catch (1) with the prefix (2), so
                ' the message tells which stage failed. The clean-up matches catch (1). Globals
                ' assigned before the failing line keep their new values.
                If GlobalVariables.GLanguage = "FRA" Then
                    MessageBox.Show("(2) Nouvelle version : " & My.Application.Info.Version.ToString & vbNewLine & "Le Set va être supprimé." & vbNewLine & ex.Message, "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                ElseIf GlobalVariables.GLanguage = "ESP" Then
                    MessageBox.Show("(2) Nueva versión : " & My.Application.Info.Version.ToString & vbNewLine & "El Bloque se eliminará." & vbNewLine & ex.Message, "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                ElseIf GlobalVariables.GLanguage = "ENG" Then
                    MessageBox.Show("(2) New version : " & My.Application.Info.Version.ToString & vbNewLine & "The set will be deleted." & vbNewLine & ex.Message, "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                ElseIf GlobalVariables.GLanguage = "DEU" Then
                    MessageBox.Show("(2) Neue version : " & My.Application.Info.Version.ToString & vbNewLine & "Das Block wird gelöscht." & vbNewLine & ex.Message, "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                ElseIf GlobalVariables.GLanguage = "HUN" Then
                    MessageBox.Show("(2) Új verzió: " & My.Application.Info.Version.ToString & vbNewLine & "A blokk törölve lesz." & vbNewLine & ex.Message, "Információ", MessageBoxButtons.OK, MessageBoxIcon.Information)
                ElseIf GlobalVariables.GLanguage = "ROM" Then
                    MessageBox.Show("(2) Versiunea nouă: " & My.Application.Info.Version.ToString & vbNewLine & "Setul va fi şters." & vbNewLine & ex.Message, "Informaţii", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    MessageBox.Show("(2) New version : " & My.Application.Info.Version.ToString & vbNewLine & "The set will be deleted." & vbNewLine & ex.Message, "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
                GlobalVariables.GbSETisOK = False
                GlobalVariables.GbOk = GlobalVariables.GoScene.SceneSetCustomInfo(GlobalVariables.GiSessionId, CStr(GlobalVariables.GbSETisOK), "KeyScnSetIsPlaced")
                DelValueInObjMemory()
                ' Execution again carries on, so the point value strings and row indices below are
                ' still stored after the set has been deleted.
                DelValueInScnMemory()
            End Try
            ' Point values and their save copies are stored as text and are not parsed here. After
            ' the defaults above, they hold "0" instead of an empty string.
            GlobalVariables.GsPointValueKit = valueGsPointValueKit 'Point Value      
            GlobalVariables.GsPointValueAcc = valueGsPointValueAcc 'Point Value      
            GlobalVariables.GsPointValueApp = valueGsPointValueApp 'Point Value      
            GlobalVariables.GsPointValueKitSave = valueGsPointValueKitSave 'Point Value Save      
            GlobalVariables.GsPointValueAccSave = valueGsPointValueAccSave 'Point Value Save      
            GlobalVariables.GsPointValueAppSave = valueGsPointValueAppSave 'Point Value Save      
            Param = New Parameter("GiRowChg", "KeyScnSetRowChange")
            valueGiRowChg = GlobalVariables.GoScene.SceneGetCustomInfo(GlobalVariables.GiSessionId, "KeyScnSetRowChange")
            ' In VB, comparing a String with Nothing is also true for an empty string. So a
            ' missing key and an empty key both default the row change index to 0.
            If valueGiRowChg = Nothing Then valueGiRowChg = "0"
            ' CInt rounds a fraction to the nearest integer, halves to even, and parses with the
            ' current culture. Text that is not a number throws here, outside both Try blocks, so
            ' the exception reaches the caller with no message and no clean-up.
            GlobalVariables.GiRowChg = CInt(valueGiRowChg)
            ' The selected row index follows the same rules: a missing or empty value reads as 0,
            ' and text that is not a number throws to the caller.
            Param = New Parameter("GiRowChgSel", "KeyScnSetRowChangeSelection")
            valueGiRowChgSel = GlobalVariables.GoScene.SceneGetCustomInfo(GlobalVariables.GiSessionId, "KeyScnSetRowChangeSelection")
            If valueGiRowChgSel = Nothing Then valueGiRowChgSel = "0"
            GlobalVariables.GiRowChgSel = CInt(valueGiRowChgSel)
        End If
    End Sub

End Module
