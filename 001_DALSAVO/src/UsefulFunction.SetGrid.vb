' Drives the set-selection form through shared globals. NDetectTheTarifIDMbyCatNameUsed picks the
' price-list combo item and shows or hides the worktop checkbox. ForceSetSelAndCoef finds the
' ticked row in NSETLIST_DGV and stores its index in GiRowChg. CalculateWithoutWorkTop then reads
' worktop points and price for that set from the CSV lines. OpenIdmFileCsv must fill GsCSVtextFile
' before either of these loops over it. The worktop checkbox state decides the form layout, how
' many rows NGDS_DGV has and which cell each value goes to.
Imports System.IO
Partial Module UsefulFunction


    '************Significance and goal of the function*******************''
    '   -the first word of the catalog name is compared to the items of NPriceListeChoice_CBX
    '     and the matching item is selected; the worktop checkbox is set according to the supplier
    '*******************************************************************
    Public Function NDetectTheTarifIDMbyCatNameUsed(ByVal sCatName As String) As Boolean
        ' Compares the catalog name's text before its first space with each combo item's text
        ' before its first underscore. For example, catalog "ABC Oak" matches item "ABC_2" because
        ' both give "ABC".
        Dim i As Integer = 0
        Dim sArray() As String
        For i = 0 To GfForm.NPriceListeChoice_CBX.Items.Count - 1
            Dim sItemCombo As String
            Dim aItemComboDivise() As String
            sItemCombo = GfForm.NPriceListeChoice_CBX.Items.Item(i).ToString
            aItemComboDivise = sItemCombo.Split("_".ToCharArray())
            sArray = sCatName.Split(" ".ToCharArray())
            ' This is a single-case equality test. The first matching item wins, because Return
            ' True ends the scan. An empty catalog name gives "" and matches only an item that
            ' begins with an underscore or is empty.
            Select Case sArray(0)
                Case aItemComboDivise(0)
                    GfForm.NPriceListeChoice_CBX.SelectedIndex = i
                    GfForm.NPriceListeChoice_CBX.Text = GfForm.NPriceListeChoice_CBX.SelectedItem
                    Dim sCSVTextFileLine As String

                    ' Only the first CSV line is examined because of the Exit For. Its supplier
                    ' id, which is also kept in GsSupplierId, decides the worktop checkbox. If the
                    ' file has no lines, the checkbox is left as it was.
                    For Each sCSVTextFileLine In GsCSVtextFile
                        GsSupplierId = GetStringFromListPosition(sCSVTextFileLine, CSV_COL_SUPPLIER_ID)
                        Select Case GsSupplierId
                            ' For suppliers IM and PI the worktop checkbox is shown, enabled and
                            ' ticked. Every other supplier gets it hidden, disabled and unticked.
                            Case CODE_SUPPLIER_IM, CODE_SUPPLIER_PI
                                GfForm.WTSet_CHB.Enabled = True
                                GfForm.WTSet_CHB.Checked = True
                                GfForm.WTSet_CHB.Visible = True
                            Case Else
                                GfForm.WTSet_CHB.Enabled = False
                                GfForm.WTSet_CHB.Checked = False
                                GfForm.WTSet_CHB.Visible = False
                        End Select
                        Exit For
                    Next
                    Return True
            End Select
        Next
        ' No item matched, so the combo selection and the checkbox are left unchanged.
        Return False
    End Function

    Public Sub ForceSetSelAndCoef()
        ' When the set is already placed and the grid has one row or none, nothing runs. When the
        ' set is not placed and RowCount is 0 or 1, the loop range 1 To 0 or less is empty, so
        ' nothing runs either.
        If GfForm.NSETLIST_DGV.RowCount > 1 Or Not GbSETisOK Then

            Dim i As Integer = 1
            ' Scanning starts at row 1, so row 0 is never tested. It stops at the first row whose
            ' selection cell is True, or after row 20, whichever comes first.
            For i = 1 To GfForm.NSETLIST_DGV.RowCount - 1
                '---* This code forces the recording of the change:
                ReadDisplayCalculateSetting()
                GsSupplierName = NFindSupplierNameInCSVFile()
                If GfForm.NSETLIST_DGV.Item(DGV_COL_SEL_SET, i).Value = True Then
                    ' GiRowChg keeps the grid row index, which CalculateWithoutWorkTop later uses.
                    ' GiRowChgSel keeps the set id read from that row's id column.
                    GiRowChg = i
                    GiRowChgSel = CInt(GfForm.NSETLIST_DGV.Item(DGV_COL_ID_SET, GiRowChg).Value)
                    '* changes the setting in the setList_DGV and updates the Kitchen Refs
                    NChangeSetRefAndValue(GsCSVtextFile)
                    NSetHeaderTitleRefSetInNGDSGrid(GsSetRef)
                    Exit For
                End If
                ' Caps the scan at row 20, even when the grid has more rows.
                If i = 20 Then
                    Exit For
                End If
            Next i
        End If
    End Sub

    Public Sub CalculateWithoutWorkTop()
        ' Reads the reference of row GiRowChg, so ForceSetSelAndCoef or other code must have set
        ' that index to an existing row.
        If (GfForm.NSETLIST_DGV.RowCount > 0) Then
            '  *****************Read Ref**************************
            Dim sKitchenRef As String
            Dim asKitchenRef() As String
            Dim aKitchenRefNoSuffix() As String
            sKitchenRef = CStr(GfForm.NSETLIST_DGV.Item(DGV_COL_REF_SET, GiRowChg).Value)
            ' Strips the reference down to the bare set ref. For example, "K12 (A)_X" splits on
            ' "_" to give "K12 (A)", and then on " (" to give "K12".
            asKitchenRef = Split(sKitchenRef, "_")
            '************Gets rid of the suffix:
            aKitchenRefNoSuffix = Split(asKitchenRef(0), " (") 'aKitchenRefNoSuffix(0) becomes only the ref of the Set
            Dim SKitSetRef As String = aKitchenRefNoSuffix(0)

            Dim sCSVTextFileLine As String
            Dim asRefOfaKit() As String
            Dim sRefOfaKit As String
            Dim sCMP As String
            Dim sGP As String


            ' A line matches when its group model equals GsGP, its model equals GsCMP, and its ref
            ' before the first underscore equals the bare set ref. There is no Exit For, so if
            ' several lines match, the last one's values stay. If none match, both worktop globals
            ' keep their previous values.
            For Each sCSVTextFileLine In GsCSVtextFile
                sRefOfaKit = GetStringFromListPosition(sCSVTextFileLine, CSV_COL_REF_SET)
                asRefOfaKit = Split(sRefOfaKit, "_")
                sGP = GetStringFromListPosition(sCSVTextFileLine, CSV_COL_GROUP_MODEL_SET)
                sCMP = GetStringFromListPosition(sCSVTextFileLine, CSV_COL_MODEL_SET)
                ' CDbl converts using the current culture's decimal separator. A non-numeric field
                ' throws an InvalidCastException.
                If (sGP = GsGP) And (sCMP = GsCMP) And (asRefOfaKit(0) = SKitSetRef) Then
                    ' This reads the row of the Set in the CSV file
                    GdAmountPointWorkTopSet = CDbl(GetStringFromListPosition(sCSVTextFileLine, CSV_COL_WORKTOP_POINT_SET))
                    ' This saves the amount of pt and euroHT of the WorkTop
                    GdAmountHTWorkTopSet = CDbl(GetStringFromListPosition(sCSVTextFileLine, CSV_COL_WORKTOP_PRICE_SET))

                End If
            Next
        End If
    End Sub
    '************Significance and goal of the function*******************''
    'To Open the CSV file where are all the Sets
    '*******************************************************************
    Public Sub OpenIdmFileCsv()
        '* This part is to open the CSV file in which the idm coef are.

        GsFileNameSetCsv = INIRead(SpaceIni.PathName.Dir, "BlockSets", "Open", Nothing)

        ' The file name read from the INI section "BlockSets", key "Open", is used both as the
        ' supplier file name and as the file to load.
        GsSupplierFileName = GsFileNameSetCsv
        ' A String compared with Nothing is also True when it is empty, so an empty path takes
        ' this branch too. The plain concatenation requires GsInSituPathBlockSets to end with a
        ' path separator.
        If GsPathFileName = Nothing Then
            GsPathFileName = GsInSituPathBlockSets & GsSupplierFileName
        Else
            ' Keeps the directory of the previously used file and replaces only the file name. For
            ' example, "C:\a\old.csv" plus "new.csv" gives "C:\a\new.csv".
            GsPathFileName = Path.GetDirectoryName(GsPathFileName) & "\" & GsSupplierFileName
        End If
        ' Loads the whole file into memory, decoding it as UTF-7. A missing file throws.
        ' Afterwards sCSVtextFile and GsCSVtextFile refer to the same array.
        sCSVtextFile = File.ReadAllLines(GsPathFileName, System.Text.Encoding.UTF7)
        GsCSVtextFile = sCSVtextFile
    End Sub
    '************Significance and goal of the function*******************''
    '   Depending on value of the checkbox NPurchase_CHB, the textbox Purchase_TBX is displayed or not.
    '*******************************************************************
    Public Sub EnablePurchaseTextBox()
        ' CheckState.Indeterminate matches neither case, so the textbox visibility stays as it
        ' was.
        Select Case GfForm.NPurchase_CHB.CheckState
            Case CheckState.Checked
                GfForm.Purchase_TBX.Visible = True
            Case CheckState.Unchecked
                GfForm.Purchase_TBX.Visible = False
        End Select
    End Sub
    '************Significance and goal of the function*******************''
    '   The worktop checkbox is checked when it is enabled, unchecked otherwise.
    '*******************************************************************
    Public Sub EnableWorkTopCHB()
        ' The checked state simply follows the enabled state. This matches the pairing that
        ' NDetectTheTarifIDMbyCatNameUsed sets.
        With GfForm.WTSet_CHB
            Select Case .Enabled
                Case False
                    .Checked = False
                Case True
                    .Checked = True
            End Select
        End With
    End Sub

    Public Sub NDisplayDGVSelectSet()
        Dim HForm As Integer
        Dim WForm As Integer
        Dim HScreen As Integer
        Dim WScreen As Integer
        Dim screenRatio As Double
        HScreen = My.Computer.Screen.Bounds.Height
        WScreen = My.Computer.Screen.Bounds.Width
        screenRatio = WScreen / HScreen
        HForm = GfForm.Size.Height
        WForm = GfForm.Size.Width
        With GfForm
            ' Checked grows and Unchecked shrinks by the same factors, so the method must run
            ' exactly once per state change. Two calls in the same state compound the scaling.
            ' CInt rounding can drift a pixel per toggle: height 113 × 1.06 = 119.78 rounds to
            ' 120, and 120 / 1.06 = 113.2 rounds back to 113.
            Select Case .WTSet_CHB.CheckState
                Case CheckState.Checked
                    .Size = New System.Drawing.Size(WForm, CInt(HForm * 1.05))
                    .CDS2_GBX.Size = New System.Drawing.Size(.CDS2_GBX.Size.Width, CInt(.CDS2_GBX.Size.Height * 1.06))
                    .Info_LAB.Location = New System.Drawing.Point(.Info_LAB.Location.X, CInt(.Info_LAB.Location.Y * 1.06))
                    .InfoPurchaseEuroOption_GBX.Location = New System.Drawing.Point(.InfoPurchaseEuroOption_GBX.Location.X, CInt(.InfoPurchaseEuroOption_GBX.Location.Y * 1.07))
                    .SelSetValue_GBX.Size = New System.Drawing.Size(.SelSetValue_GBX.Size.Width, CInt(.SelSetValue_GBX.Size.Height * 1.18))
                    .WTSet_CHB.Location = New System.Drawing.Point(.WTSet_CHB.Location.X, CInt(.WTSet_CHB.Location.Y * 1.2))
                    .NGDS_DGV.Size = New System.Drawing.Size(.NGDS_DGV.Size.Width, CInt(.NGDS_DGV.Size.Height * 1.2))
                    ' The fifth row holds the separate worktop line. NPlaceValueNDGVinGoodCell
                    ' receives this count and maps the cells to match.
                    .NGDS_DGV.RowCount = 5
                Case CheckState.Unchecked
                    .Size = New System.Drawing.Size(WForm, CInt(HForm / 1.05))
                    .CDS2_GBX.Size = New System.Drawing.Size(.CDS2_GBX.Size.Width, CInt(.CDS2_GBX.Size.Height / 1.06))
                    .Info_LAB.Location = New System.Drawing.Point(.Info_LAB.Location.X, CInt(.Info_LAB.Location.Y / 1.06))
                    .InfoPurchaseEuroOption_GBX.Location = New System.Drawing.Point(.InfoPurchaseEuroOption_GBX.Location.X, CInt(.InfoPurchaseEuroOption_GBX.Location.Y / 1.07))
                    .SelSetValue_GBX.Size = New System.Drawing.Size(.SelSetValue_GBX.Size.Width, CInt(.SelSetValue_GBX.Size.Height / 1.18))
                    .WTSet_CHB.Location = New System.Drawing.Point(.WTSet_CHB.Location.X, CInt(.WTSet_CHB.Location.Y / 1.2))
                    .NGDS_DGV.Size = New System.Drawing.Size(.NGDS_DGV.Size.Width, CInt(.NGDS_DGV.Size.Height / 1.2))
                    ' Four rows means the worktop is folded into the furniture row.
                    .NGDS_DGV.RowCount = 4

            End Select
            ' Cell coordinates are remapped after every call. In the Indeterminate state the row
            ' count is unchanged and the current layout is mapped again.
            NPlaceValueNDGVinGoodCell(.NGDS_DGV.RowCount)

        End With
    End Sub

    ''' <summary>
    ''' The columns are the same in both layouts: 0 name, 1 set, 2 scn, 3 NUSE and 4 SUP. With 4
    ''' rows, furniture, appliances, accessories and total sit in rows 0 to 3. With 5 rows, the
    ''' worktop takes row 1 and the others move down one. Any other count changes nothing. In the
    ''' 4-row case the worktop coordinates and GsGroupWorkTop keep their earlier values.
    ''' </summary>
    Public Sub NPlaceValueNDGVinGoodCell(ByVal iNbRow As Integer)
        Select Case iNbRow
            Case 4
                ' An unknown GLanguage code falls back to the English label.
                Select Case GLanguage
                    Case "FRA"
                        GsGroupKitchen = "Meuble / P.d.T."
                    Case "ESP"
                        GsGroupKitchen = " Mueble /Encim."
                    Case "ENG"
                        GsGroupKitchen = "Furnit./ Work."
                    Case "DEU"
                        GsGroupKitchen = "Möbel  / Arbeits."
                    Case "HUN"
                        GsGroupKitchen = "Bútor / munkalap"
                    Case "ROM"
                        GsGroupKitchen = "Mobilă / P.d.L."
                    Case Else
                        GsGroupKitchen = "Furnit./ Work."
                End Select

                ColNGDSKitName = 0
                RowNGDSKitName = 0
                ColNGDSKitSetValue = 1
                RowNGDSKitSetValue = 0
                ColNGDSKitScnValue = 2
                RowNGDSKitScnValue = 0
                ColNGDSKitNUSEValue = 3
                RowNGDSKitNUSEValue = 0
                ColNGDSKitSUPValue = 4
                RowNGDSKitSUPValue = 0


                ColNGDSAppName = 0
                RowNGDSAppName = 1
                ColNGDSAppSetValue = 1
                RowNGDSAppSetValue = 1
                ColNGDSAppScnValue = 2
                RowNGDSAppScnValue = 1
                ColNGDSAppNUSEValue = 3
                RowNGDSAppNUSEValue = 1
                ColNGDSAppSUPValue = 4
                RowNGDSAppSUPValue = 1

                ColNGDSAccName = 0
                RowNGDSAccName = 2
                ColNGDSAccSetValue = 1
                RowNGDSAccSetValue = 2
                ColNGDSAccScnValue = 2
                RowNGDSAccScnValue = 2
                ColNGDSAccNUSEValue = 3
                RowNGDSAccNUSEValue = 2
                ColNGDSAccSUPValue = 4
                RowNGDSAccSUPValue = 2

                ColNGDSTotName = 0
                RowNGDSTotName = 3
                ColNGDSTotSetValue = 1
                RowNGDSTotSetValue = 3
                ColNGDSTotScnValue = 2
                RowNGDSTotScnValue = 3
                ColNGDSTotNUSEValue = 3
                RowNGDSTotNUSEValue = 3
                ColNGDSTotSUPValue = 4
                RowNGDSTotSUPValue = 3


            Case 5
                Select Case GLanguage
                    Case "FRA"
                        GsGroupKitchen = "Meuble"
                    Case "ESP"
                        GsGroupKitchen = "Mueble"
                    Case "ENG"
                        GsGroupKitchen = "Furniture"
                    Case "DEU"
                        GsGroupKitchen = "Möbel"
                    Case "HUN"
                        GsGroupKitchen = "Bútor"
                    Case "ROM"
                        GsGroupKitchen = "Mobilă"
                    Case Else
                        GsGroupKitchen = "Furniture"
                End Select
                ColNGDSKitName = 0
                RowNGDSKitName = 0
                ColNGDSKitSetValue = 1
                RowNGDSKitSetValue = 0
                ColNGDSKitScnValue = 2
                RowNGDSKitScnValue = 0
                ColNGDSKitNUSEValue = 3
                RowNGDSKitNUSEValue = 0
                ColNGDSKitSUPValue = 4
                RowNGDSKitSUPValue = 0
                Select Case GLanguage
                    Case "FRA"
                        GsGroupWorkTop = "P.d.T."
                    Case "ESP"
                        GsGroupWorkTop = "Encimera"
                    Case "ENG"
                        GsGroupWorkTop = "WorkTop"
                    Case "DEU"
                        GsGroupWorkTop = "Arbeitsplatten"
                    Case "HUN"
                        GsGroupWorkTop = "Munkalap"
                    Case "ROM"
                        GsGroupWorkTop = "Plan de lucru"
                    Case Else
                        GsGroupWorkTop = "WorkTop"
                End Select
                ColNGDSWtpName = 0
                RowNGDSWtpName = 1
                ColNGDSWtpSetValue = 1
                RowNGDSWtpSetValue = 1
                ColNGDSWtpScnValue = 2
                RowNGDSWtpScnValue = 1
                ColNGDSWtpNUSEValue = 3
                RowNGDSWtpNUSEValue = 1
                ColNGDSWtpSUPValue = 4
                RowNGDSWtpSUPValue = 1

                ColNGDSAppName = 0
                RowNGDSAppName = 2
                ColNGDSAppSetValue = 1
                RowNGDSAppSetValue = 2
                ColNGDSAppScnValue = 2
                RowNGDSAppScnValue = 2
                ColNGDSAppNUSEValue = 3
                RowNGDSAppNUSEValue = 2
                ColNGDSAppSUPValue = 4
                RowNGDSAppSUPValue = 2

                ColNGDSAccName = 0
                RowNGDSAccName = 3
                ColNGDSAccSetValue = 1
                RowNGDSAccSetValue = 3
                ColNGDSAccScnValue = 2
                RowNGDSAccScnValue = 3
                ColNGDSAccNUSEValue = 3
                RowNGDSAccNUSEValue = 3
                ColNGDSAccSUPValue = 4
                RowNGDSAccSUPValue = 3

                ColNGDSTotName = 0
                RowNGDSTotName = 4
                ColNGDSTotSetValue = 1
                RowNGDSTotSetValue = 4
                ColNGDSTotScnValue = 2
                RowNGDSTotScnValue = 4
                ColNGDSTotNUSEValue = 3
                RowNGDSTotNUSEValue = 4
                ColNGDSTotSUPValue = 4
                RowNGDSTotSUPValue = 4

        End Select
    End Sub

    ''' <summary>
    ''' A ticked worktop checkbox gives the furniture-only label, because the worktop has its own
    ''' row. An unticked box gives the combined furniture/worktop label. In the Indeterminate state
    ''' GsGroupKitchen is not changed, and its previous value is returned.
    ''' </summary>
    Public Function NPlaceGoodTxtKitCell() As String
        Select Case GfForm.WTSet_CHB.CheckState
            Case CheckState.Checked
                Select Case GLanguage
                    Case "FRA"
                        GsGroupKitchen = "Meuble"
                    Case "ESP"
                        GsGroupKitchen = " Mueble"
                    Case "ENG"
                        GsGroupKitchen = "Furniture"
                    Case "DEU"
                        GsGroupKitchen = "Möbel"
                    Case "HUN"
                        GsGroupKitchen = "Bútor"
                    Case "ROM"
                        GsGroupKitchen = "Mobilă"
                    Case Else
                        GsGroupKitchen = "Furniture"
                End Select
            Case CheckState.Unchecked
                Select Case GLanguage
                    Case "FRA"
                        GsGroupKitchen = "Meuble / P.d.T."
                    Case "ESP"
                        GsGroupKitchen = " Mueble /Encim."
                    Case "ENG"
                        GsGroupKitchen = "Furnit./ Work."
                    Case "DEU"
                        GsGroupKitchen = "Möbel  / Arbeits."
                    Case "HUN"
                        GsGroupKitchen = "Bútor / munkalap"
                    Case "ROM"
                        GsGroupKitchen = "Mobilă / P.d.L."
                    Case Else
                        GsGroupKitchen = "Furnit./ Work."
                End Select
        End Select
        Return GsGroupKitchen
    End Function


    Public Sub IfSetIsOnPlaceDisableBnOkBtn()
        ' Both OK buttons are disabled while GbSETisOK is True and enabled otherwise.
        If GbSETisOK Then
            GfForm.NOK_BTN.Enabled = False
            GfForm.MF_OK_BTN.Enabled = False
        Else
            GfForm.NOK_BTN.Enabled = True
            GfForm.MF_OK_BTN.Enabled = True
        End If
    End Sub

    Public Sub DelSetOnPlace()
        ' Starts as 0, which is DialogResult.None, before the localized Yes/No prompt. Unknown
        ' languages get the English text.
        Dim IsSureFormDeleting As Windows.Forms.DialogResult = 0
        Select Case GLanguage
            Case "FRA"
                IsSureFormDeleting = MessageBox.Show("Le set va être définitivement supprimé !" & vbCrLf & "Voulez-vous continuer ?", "Attention", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            Case "ESP"
                IsSureFormDeleting = MessageBox.Show("¡El bloque se eliminará para siempre!" & vbCrLf & "¿Queres continuar?", "Atención", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            Case "ENG"
                IsSureFormDeleting = MessageBox.Show("The set will be permanently deleted!" + vbCrLf + "Do you want to continue?", "Warning", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            Case "DEU"
                IsSureFormDeleting = MessageBox.Show("Das Block wird dauerhaft gelöscht!" & vbCrLf & "Wollen Sie fortfahren?", "Achtung", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            Case "HUN"
                IsSureFormDeleting = MessageBox.Show("A blokk véglegesen törlésre kerül!" + vbCrLf + "Szeretné folytatni?", "Figyelem", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            Case "ROM"
                IsSureFormDeleting = MessageBox.Show("Setul va fi şters definitiv!" + vbCrLf + "Doriţi să continuaţi?", "Atenţie", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            Case Else
                IsSureFormDeleting = MessageBox.Show("The set will be permanently deleted!" & vbCrLf & "Do you want to continue?", "Warning", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        End Select

        ' Only an explicit No aborts. Yes continues to the deletion.
        If IsSureFormDeleting = DialogResult.No Then Exit Sub

        ' The flag is cleared first so that its string form, "False", is the value written to the
        ' scene under the key "KeyScnSetIsPlaced". GbOk holds the call's result.
        GbSETisOK = False
        GbOk = GoScene.SceneSetCustomInfo(GiSessionId, CStr(GbSETisOK), "KeyScnSetIsPlaced")
        GbAKit = False
        GbVKit = False
        GbAApp = False
        GbVApp = False
        GbAAcc = False
        GbVAcc = False
        ' Object and scene memory are cleared before the form closes.
        DelValueInObjMemory()
        DelValueInScnMemory()
        GfForm.Close()
    End Sub

    ''' <summary>
    ''' Overwrites the appliance label with the French text whatever GLanguage is. Sets row 2 to 22
    ''' pixels and the grid to 113 pixels, so NGDS_DGV must already have at least three rows, or
    ''' Rows(2) throws.
    ''' </summary>
    Public Sub DimTheLineDGVAndNameWG2()
        GsGroupAppliance = "Electroménager"
        GfForm.NGDS_DGV.Rows(2).Height = 22
        GfForm.NGDS_DGV.Height = 113
    End Sub

End Module
