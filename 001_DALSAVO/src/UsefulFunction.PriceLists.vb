' Manages supplier price lists, which are CSV block-set files, in the form's price-list combo box,
' and marks the proposed set in the set-list grid. Each price list is stored in the "BlockSets"
' section of the space INI file under a key built by SupplierKeyInSpace, so adding, deleting and
' reloading all rely on that same key. NLoadCsvFileInPriceListCbx rebuilds the combo box from the
' CSV files on disk that have a non-empty INI entry, after moving older keys to the current form.
' The two flagging routines tick a grid row, restoring the row stored in the scene custom info,
' and then ActualizeCoefficientFromConfiguration recalculates from the ticked row. Shared state
' lives in module globals such as GiId_PriceListeCBX, GiRowChg, GiRowChgSel and
' bMsgAlreadyDisplay.
Imports System.IO
Imports KDSDK
Partial Module UsefulFunction


#Region "Insert first proposed set in DGV setList"

    ''' <summary>
    ''' Sends the object to the kitchen, appliance or accessory point total according to its heading
    ''' rank. This only happens when the global sCatNameObj contains the matching reference supplier
    ''' name, compared without regard to case. Objects that match no branch add no points.
    ''' </summary>
    Sub NPointByHeading(ByVal iObjId As Integer, ByVal iCatHeadingObj As Integer)


        ' The parentheses group the four kitchen ranks so the supplier-name test applies to all of
        ' them; without them And would bind only to the last rank. Example: with
        ' sRefSupplierKitName "Acme", the name "acme kitchen" is tested as "ACME KITCHEN" Like
        ' "*ACME*" and matches.
        If (iCatHeadingObj = HEADINGRANK_KITCHEN_0 Or iCatHeadingObj = HEADINGRANK_KITCHEN_1 Or iCatHeadingObj = HEADINGRANK_KITCHEN_2 Or iCatHeadingObj = HEADINGRANK_KITCHEN_3) And sCatNameObj.ToUpper Like ("*" + sRefSupplierKitName + "*").ToUpper Then
            ValueOfTotalKitchenPoints(iObjId)

        ElseIf iCatHeadingObj = HEADINGRANK_APPLIANCE And sCatNameObj.ToUpper Like ("*" + sRefSupplierAppName + "*").ToUpper Then
            ValueOfTotalAppliancePoints(iObjId)

        ElseIf iCatHeadingObj = HEADINGRANK_ACCESSORIE And sCatNameObj.ToUpper Like ("*" + sRefSupplierAccName + "*").ToUpper Then
            ValueOfTotalAccessoriePoints(iObjId)

        End If

    End Sub

#End Region

#Region "buttons del enabled or not"

    ''' <summary>
    ''' Keeps the delete button in step with the combo selection. When nothing is selected the
    ''' button is disabled and the set list is reloaded from GsCSVtextFile using the current
    ''' coefficients.
    ''' </summary>
    Sub NBtnDelEnabledOrNot()
        GiId_PriceListeCBX = GfForm.NPriceListeChoice_CBX.SelectedIndex

        If GiId_PriceListeCBX = -1 Then
            GfForm.NPriceListeDel_BTN.Enabled = False
            NLoadSetListInForm(GsCSVtextFile, GetCoefABrut, GetCoefANetAcc, GetCoefANetApp, GetCoefCVente)

        Else
            GfForm.NPriceListeDel_BTN.Enabled = True

        End If

    End Sub

#End Region

#Region "Add New price list in NPriceListeChoix_CBX"

    ''' <summary>
    ''' Adds GsFileNameSetCsv to the combo box unless an equal, non-empty entry already exists, in
    ''' which case a localized notice is shown and nothing changes. The new entry is then recorded
    ''' in the INI file and selected.
    ''' </summary>
    Sub NAddPriceListInCBX()
        Dim KeySpace As String

        For Each item In GfForm.NPriceListeChoice_CBX.Items
            If item = GsFileNameSetCsv And item <> "" Then
                If GLanguage = "FRA" Then
                    MessageBox.Show("Ce fichier est déjà présent.", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)

                ElseIf GLanguage = "ESP" Then
                    MessageBox.Show("Este archivo ya está presente.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)

                ElseIf GLanguage = "ENG" Then
                    MessageBox.Show("This file is already present.", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)

                ElseIf GLanguage = "DEU" Then
                    MessageBox.Show("Diese Datei ist bereits vorhanden.", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)

                ElseIf GLanguage = "HUN" Then
                    MessageBox.Show("Ez a fájl már létezik.", "Információ", MessageBoxButtons.OK, MessageBoxIcon.Information)

                ElseIf GLanguage = "ROM" Then
                    MessageBox.Show("Acest fişier este deja prezent.", "Informaţii", MessageBoxButtons.OK, MessageBoxIcon.Information)

                Else
                    MessageBox.Show("This file is already present.", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)

                End If
                Exit Sub

            End If
        Next

        GfForm.NPriceListeChoice_CBX.Items.Add(GsFileNameSetCsv)

        ' IndexOf is used rather than assuming the last index, so the position stays correct if
        ' the combo box sorts its items.
        GiId_PriceListeCBX = GfForm.NPriceListeChoice_CBX.Items.IndexOf(GsFileNameSetCsv)

        KeySpace = SupplierKeyInSpace(GsFileNameSetCsv)

        ' Key and value example: "Acme_Kit.csv" is stored as key "AcmeKit" with the full file name
        ' "Acme_Kit.csv" as its value, which NLoadCsvFileInPriceListCbx reads back.
        INIWrite(SpaceIni.PathName.Dir, "BlockSets", KeySpace, GsFileNameSetCsv)

        ' If selecting the new entry throws, the combo text is cleared instead of passing the
        ' error on.
        Try
            GfForm.NPriceListeChoice_CBX.SelectedIndex = GiId_PriceListeCBX
        Catch ex As Exception
            GfForm.NPriceListeChoice_CBX.Text = ""
        End Try

    End Sub

#End Region

#Region "Del selected price list in NPriceListeChoix_CBX"
    ''' <summary>
    ''' Removes the selected price list and writes an empty INI value for its key, then selects the
    ''' item that moved into its place. If there is none, it selects the previous item. Example with
    ''' three items: removing index 2 makes selecting 2 throw, so index 1 is selected. Removing the
    ''' only item ends at -1 with the text cleared.
    ''' </summary>
    Sub NDelPriceListInCBX()

        ' The key and index are taken before removal, because removal changes the combo text and
        ' selection.
        Dim KeySpace As String = SupplierKeyInSpace(GfForm.NPriceListeChoice_CBX.Text)
        Dim IdRemoved As Integer = GfForm.NPriceListeChoice_CBX.SelectedIndex

        GfForm.NPriceListeChoice_CBX.Items.RemoveAt(IdRemoved)
        ' Mono raises SelectedIndexChanged (-1) on the removal, which stores -1 in the global.
        GiId_PriceListeCBX = IdRemoved

        ' The INI value is cleared only after a selection attempt has succeeded.
        Try

            GfForm.NPriceListeChoice_CBX.SelectedIndex = GiId_PriceListeCBX
            INIWrite(SpaceIni.PathName.Dir, "BlockSets", KeySpace, "")

        Catch ex As Exception

            Try
                GiId_PriceListeCBX = GiId_PriceListeCBX - 1
                GfForm.NPriceListeChoice_CBX.SelectedIndex = GiId_PriceListeCBX

                If GiId_PriceListeCBX = -1 Then
                    GfForm.NPriceListeChoice_CBX.Text = ""

                End If

                INIWrite(SpaceIni.PathName.Dir, "BlockSets", KeySpace, "")

            Catch ex_2 As Exception
                GfForm.NPriceListeChoice_CBX.Text = ""
            End Try
        End Try

    End Sub

#End Region

#Region " Name Supplier set with key Space "

    ''' <summary>
    ''' Drops the directory and extension, then joins the underscore-separated parts with no
    ''' separator, e.g. "Acme_Kit_V2.csv" gives "AcmeKitV2". A name without underscores is returned
    ''' unchanged apart from the extension.
    ''' </summary>
    Private Function SupplierKeyInSpace(sFileNameSetCsv As String) As String
        Dim tabSupplier() As String = Path.GetFileNameWithoutExtension(sFileNameSetCsv).Split("_")
        Dim KeySpace As String = String.Empty

        For Each supplier As String In tabSupplier
            KeySpace += supplier
        Next

        Return KeySpace

    End Function

#End Region

#Region "List of  database files in data base"

    ''' <summary>
    ''' Returns the distinct supplier keys of the .csv files in GsInSituPathBlockSets, matching the
    ''' extension in any case. "Acme_Kit.csv" and "AcmeKit.CSV" collapse into one "AcmeKit". An
    ''' empty folder gives an empty list.
    ''' </summary>
    Private Function DataBaseBDDList() As List(Of String)
        Dim existingCSVFile As New List(Of String)

        For Each file_Name As String In Directory.GetFiles(GsInSituPathBlockSets)
            Dim FileNameWithoutExt As String = Path.GetFileNameWithoutExtension(file_Name)

            If Path.GetExtension(file_Name).ToUpper = ".CSV" And Not existingCSVFile.Contains(SupplierKeyInSpace(FileNameWithoutExt)) Then

                existingCSVFile.Add(SupplierKeyInSpace(FileNameWithoutExt))
            End If

        Next

        Return existingCSVFile
    End Function

#End Region

#Region "Put the file Name of setCsv in NPriceList_CBX"

    ''' <summary>
    ''' Rebuilds the combo box in three steps. First, every key from AcceptToHaveBlockSetList that
    ''' has a stored value is moved, together with its RemBrutPourcent, RemNetPourcent and
    ''' CoeffVenteSet companions, to the key derived from the stored file name. Second, the file
    ''' name is listed for each CSV supplier key whose INI value is non-empty. Third, if the tariff
    ''' check for sCatNameObj fails, a localized warning is shown and InitialyseData runs; otherwise
    ''' GsFileNameSetCsv is shown.
    ''' </summary>
    Sub NLoadCsvFileInPriceListCbx()
        Dim bSetCsvExist As Boolean = False
        Dim PriceList As New List(Of String) ' list of price list
        Dim PriceBaseDataList As New List(Of String) ' list of price list
        Dim sResult, tabSupplier() As String

        PriceBaseDataList.AddRange(DataBaseBDDList)

        ' Clearing first stops repeated loads from duplicating entries.
        GfForm.NPriceListeChoice_CBX.Items.Clear()

        ' Copy key and value replacing "_" in space 
        Dim SupplierAnalysis As New SupplierAnalysis()
        PriceList = SupplierAnalysis.AcceptToHaveBlockSetList
        For i As Integer = 0 To PriceList.Count - 1
            sResult = INIRead(SpaceIni.PathName.Dir, "BlockSets", PriceList(i), Nothing)     'Default Present (key price list, value price list)
            ' Comparing a string with Nothing using <> treats Nothing as "", so both missing and
            ' empty values skip the move.
            If sResult <> Nothing Then
                ReplaceKeyInINIfile(PriceList(i), SupplierKeyInSpace(sResult), sResult)

                ' keep Rem Brut
                Dim sRemBrutPer As String = INIRead(SpaceIni.PathName.Dir, "BlockSets", PriceList(i) + "RemBrutPourcent", Nothing)     'Default Present (key price list, value Rem Brut)
                ReplaceKeyInINIfile(PriceList(i) + "RemBrutPourcent", SupplierKeyInSpace(sResult) + "RemBrutPourcent", sRemBrutPer)

                ' keep Rem Net
                Dim sRemNetPer As String = INIRead(SpaceIni.PathName.Dir, "BlockSets", PriceList(i) + "RemNetPourcent", Nothing)     'Default Present (key price list, value Rem net)
                ReplaceKeyInINIfile(PriceList(i) + "RemNetPourcent", SupplierKeyInSpace(sResult) + "RemNetPourcent", sRemNetPer)

                ' keep Coeff Vente
                Dim sCoeffVente As String = INIRead(SpaceIni.PathName.Dir, "BlockSets", PriceList(i) + "CoeffVenteSet", Nothing)     'Default Present (key price list, value price list)
                ReplaceKeyInINIfile(PriceList(i) + "CoeffVenteSet", SupplierKeyInSpace(sResult) + "CoeffVenteSet", sCoeffVente)

            End If
        Next

        'Filling of list comboBox
        For i As Integer = 0 To PriceBaseDataList.Count - 1

            ' check if the supplier as already added in setList conbobox
            If INIRead(SpaceIni.PathName.Dir, "BlockSets", PriceBaseDataList(i), Nothing) <> Nothing Then

                'List of set present in comboBox
                GfForm.NPriceListeChoice_CBX.Items.Add(INIRead(SpaceIni.PathName.Dir, "BlockSets", PriceBaseDataList(i), Nothing))
            End If

        Next

        bSetCsvExist = NDetectTheTarifIDMbyCatNameUsed(sCatNameObj)
        If bSetCsvExist = False Then
            ' The first space-separated word is shown as the manufacturer, e.g. "Acme Kitchens"
            ' gives "Acme".
            tabSupplier = sCatNameObj.Split(" ")  'Separates the words by spaces to recover the name of the manufacturer

            If GLanguage = "FRA" Then
                Windows.Forms.MessageBox.Show("Le fichier de base du fabricant " + tabSupplier(0) + " n'est pas présent." & vbNewLine + "Veuillez l'ajouter à la liste de choix de tarif.", "Attention", MessageBoxButtons.OK, MessageBoxIcon.Information)

            ElseIf GLanguage = "ESP" Then
                Windows.Forms.MessageBox.Show("El archivo base del fabricante " + tabSupplier(0) + " no está presente." & vbNewLine + "Por favor, agregar a la lista de opciones de trarifa.", "Atención", MessageBoxButtons.OK, MessageBoxIcon.Information)

            ElseIf GLanguage = "ENG" Then
                Windows.Forms.MessageBox.Show("The supplier of the base file " + tabSupplier(0) + " is not present." & vbNewLine + "Please add it to the price list of choices.", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Information)

            ElseIf GLanguage = "DEU" Then
                Windows.Forms.MessageBox.Show("Der Hersteller des Basisdatei " + tabSupplier(0) + " ist nicht vorhanden." & vbNewLine + "Bitte fügen Sie der Preisliste von Entscheidungen.", "Achtung", MessageBoxButtons.OK, MessageBoxIcon.Information)

            ElseIf GLanguage = "HUN" Then
                Windows.Forms.MessageBox.Show("A " + tabSupplier(0) + " alap fájl nem létezik." & vbNewLine + "Kérem adja meg a kiválasztott árlistát.", "Figyelem", MessageBoxButtons.OK, MessageBoxIcon.Information)

            ElseIf GLanguage = "ROM" Then
                Windows.Forms.MessageBox.Show("Fişierul de bază al producătorului " + tabSupplier(0) + " nu este prezent." & vbNewLine + "Vă rugăm să-l adăugaţi la lista de alegere a tarifului.", "Atenţie", MessageBoxButtons.OK, MessageBoxIcon.Information)

            Else
                Windows.Forms.MessageBox.Show("The supplier of the base file " + tabSupplier(0) + " is not present." & vbNewLine + "Please add it to the price list of choices.", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Information)

            End If

            InitialyseData()

        ElseIf bSetCsvExist = True Then
            ' An empty GsFileNameSetCsv also counts as Nothing here, so the combo text is left as
            ' it is.
            If GsFileNameSetCsv <> Nothing Then GfForm.NPriceListeChoice_CBX.Text = GsFileNameSetCsv
        End If
    End Sub

#End Region

#Region "Replace key in INI file"
    ''' <summary>
    ''' Writes the value under the new key before deleting the old key.
    ''' </summary>
    Private Sub ReplaceKeyInINIfile(oldKey As String, newKey As String, newValue As String)
        INIWrite(SpaceIni.PathName.Dir, "BlockSets", newKey, newValue)
        INIDel(SpaceIni.PathName.Dir, "BlockSets", oldKey)
    End Sub
#End Region

#Region "Display/Flag Best or cheapest set in setlist DGV"

    ''' <summary>
    ''' Ticks the selection cell of the row saved under "KeyScnSetRowChange" in the scene, using row
    ''' 1 when nothing is stored or the stored value is 0. The proposed label always goes on row 1,
    ''' and GiRowChg and GiRowChgSel are then reset to row 1. Any exception inside the Try, such as
    ''' a row index beyond the grid, is ignored.
    ''' </summary>
    Public Sub NFlagCheapestSetInDGV(ByVal iSessionId As Integer, sSetCode As String)
        Dim RowChgParameter As New Parameter("GiRowChg", "KeyScnSetRowChange")
        Dim sStoredRowChg As String = GoScene.SceneGetCustomInfo(iSessionId, "KeyScnSetRowChange")

        If sStoredRowChg = Nothing Then sStoredRowChg = "0"
        GiRowChg = sStoredRowChg

        If GiRowChg = 0 Then
            GiRowChg = 1
        End If

        Try
            GfForm.NSETLIST_DGV.Item(DGV_COL_SEL_SET, GiRowChg).Value = True
            AddSetReferenceWithProposed(1, sSetCode)
            DisplayScrollingDGV(GiRowChg)

            ActualizeCoefficientFromConfiguration()

            GiRowChg = 1
            GiRowChgSel = GfForm.NSETLIST_DGV.Item(DGV_COL_ID_SET, GiRowChg).Value

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Handles only the first row whose reference cell exactly equals the part of sSetCodeFirst
    ''' before the first underscore, e.g. "S12_3" gives "S12". An empty or "0" code falls back to
    ''' GsSetRef and is treated as a set already chosen: the row is not labelled as proposed, and a
    ''' localized notice appears once. Otherwise the row is labelled, scrolled into view and
    ''' recalculated.
    ''' </summary>
    Public Sub NFlagBestSetInDGV(ByVal iSessionId As Integer, ByVal sSetCodeFirst As String, ByVal sSetPriceFirst As String, ByVal dSetDiff As Double, ByVal sSetCode As String, ByVal sSetPrice As String)
        Dim IsFirstProposedSetChange As Boolean = False

        If sSetCodeFirst = "0" Or sSetCodeFirst = "" Then
            sSetCodeFirst = GsSetRef
            IsFirstProposedSetChange = True
        End If

        'Compare RefSet with each CodeSet present in column Code of DGV and put a value True for the selected Set
        For k As Integer = 0 To GfForm.NSETLIST_DGV.RowCount - 1

            Dim CodeSet As String = GfForm.NSETLIST_DGV.Item(DGV_COL_REF_SET, k).Value
            Dim sCodeSet() As String = Split(sSetCodeFirst, "_")

            If CodeSet = sCodeSet(0) Then

                Dim RowChgParameter As New Parameter("GiRowChg", "KeyScnSetRowChange")
                Dim sStoredRowChg As String = GoScene.SceneGetCustomInfo(iSessionId, "KeyScnSetRowChange")

                If sStoredRowChg = Nothing Then sStoredRowChg = "0"
                GiRowChg = sStoredRowChg

                ' A stored row other than 0 wins over the matched row k for the tick. GiRowChg is
                ' still set to k afterwards.
                If GiRowChg = 0 Then
                    GiRowChg = k
                End If

                GfForm.NSETLIST_DGV.Item(DGV_COL_SEL_SET, GiRowChg).Value = True

                If IsFirstProposedSetChange = True Then
                    GfForm.NSETLIST_DGV.Item(DGV_COL_REF_SET, k).Value = sCodeSet(0)

                    ' Message Information => 1 time (as many setchange as selected setref)
                    If bMsgAlreadyDisplay = False Then

                        If GLanguage = "FRA" Then

                            MessageBox.Show("Nouvelle version du calcul de set." + vbNewLine +
                            "Un set à déjà été sélectionné pour cette scène," + vbNewLine +
                        "il n'y aura pas de set proposé dans la liste.", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)

                        ElseIf GLanguage = "ESP" Then
                            MessageBox.Show("Nueva versión para cálculo de bloques." & vbNewLine +
                                                    "Un bloque ya ha sido seleccionado para esta escena," & vbNewLine +
                                                    "no habrá ningún bloque propuesto en la lista.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)

                        ElseIf GLanguage = "ENG" Then
                            MessageBox.Show("New version of the calculation set." + vbNewLine +
                            "A set has already been selected for this scene," + vbNewLine +
                        "there will be no set proposed in the list.", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)

                        ElseIf GLanguage = "DEU" Then
                            MessageBox.Show("Neue Version der Berechnungssatz." + vbNewLine +
                            "Ein Satz hat bereits für diese Szene ausgewählt wurde," + vbNewLine +
                        "es wird kein Satz in der Liste vorgeschlagen werden.", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)

                        ElseIf GLanguage = "HUN" Then
                            MessageBox.Show("Új kalkulált blokk verzió." + vbNewLine +
                            "Egy blokk már kiválasztásra került ehhez a tervhez," + vbNewLine +
                        "ezért nem lesz blokk javaslat a listában.", "Információ", MessageBoxButtons.OK, MessageBoxIcon.Information)

                        ElseIf GLanguage = "ROM" Then
                            MessageBox.Show("Noua versiune de calcul a setului." + vbNewLine +
                            "A fost deja selectat un set pentru această imagine," + vbNewLine +
                        "în listă nu se vor mai propune seturi.", "Informaţii", MessageBoxButtons.OK, MessageBoxIcon.Information)

                        Else
                            MessageBox.Show("New version of the calculation set." + vbNewLine +
                            "A set has already been selected for this scene," + vbNewLine +
                        "there will be no set proposed in the list.", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)

                        End If
                        ' The flag is only set here, so later calls skip the notice.
                        bMsgAlreadyDisplay = True

                    End If

                Else
                    AddSetReferenceWithProposed(k, sCodeSet(0))

                    DisplayScrollingDGV(k)

                    ActualizeCoefficientFromConfiguration()

                End If

                GiRowChg = k
                GiRowChgSel = GfForm.NSETLIST_DGV.Item(DGV_COL_ID_SET, GiRowChg).Value

                Exit For

            End If
        Next

    End Sub

    ''' <summary>
    ''' Appends a localized "(proposed)" suffix to the reference cell, e.g. "S12" becomes "S12
    ''' (proposed)". Once the suffix is there, the exact comparison in NFlagBestSetInDGV no longer
    ''' matches that row.
    ''' </summary>
    Public Sub AddSetReferenceWithProposed(line As Integer, refSet As String)
        If GLanguage = "FRA" Then
            GfForm.NSETLIST_DGV.Item(DGV_COL_REF_SET, line).Value = refSet + " " + "(proposé)"

        ElseIf GLanguage = "ESP" Then
            GfForm.NSETLIST_DGV.Item(DGV_COL_REF_SET, line).Value = refSet + " " + "(propuesto)"

        ElseIf GLanguage = "ENG" Then
            GfForm.NSETLIST_DGV.Item(DGV_COL_REF_SET, line).Value = refSet + " " + "(proposed)"

        ElseIf GLanguage = "DEU" Then
            GfForm.NSETLIST_DGV.Item(DGV_COL_REF_SET, line).Value = refSet + " " + "(vorgeschlagen)"

        ElseIf GLanguage = "HUN" Then
            GfForm.NSETLIST_DGV.Item(DGV_COL_REF_SET, line).Value = refSet + " " + "(ajánlatok)"

        ElseIf GLanguage = "ROM" Then
            GfForm.NSETLIST_DGV.Item(DGV_COL_REF_SET, line).Value = refSet + " " + "(propus)"

        Else
            GfForm.NSETLIST_DGV.Item(DGV_COL_REF_SET, line).Value = refSet + " " + "(proposed)"

        End If

    End Sub

    ''' <summary>
    ''' Finds the first ticked row, starting at row 1, and recalculates the set reference and values
    ''' for it before updating the grid header. ReadDisplayCalculateSetting runs for each row
    ''' visited, up to and including the ticked one. When GbSETisOK is false but the grid has one
    ''' row or none, the loop runs zero times.
    ''' </summary>
    Public Sub ActualizeCoefficientFromConfiguration()

        If GfForm.NSETLIST_DGV.RowCount > 1 Or Not GbSETisOK = True Then

            For k As Integer = 1 To GfForm.NSETLIST_DGV.RowCount - 1
                ReadDisplayCalculateSetting()

                If GfForm.NSETLIST_DGV.Item(DGV_COL_SEL_SET, k).Value = True Then
                    GiRowChg = k
                    GiRowChgSel = GfForm.NSETLIST_DGV.Item(DGV_COL_ID_SET, GiRowChg).Value
                    NChangeSetRefAndValue(GsCSVtextFile)

                    NSetHeaderTitleRefSetInNGDSGrid(GsSetRef)

                    Exit For
                End If
            Next

        End If

    End Sub

    Sub DisplayScrollingDGV(line As Integer)
        If line > 1 Then
            GfForm.NSETLIST_DGV.FirstDisplayedScrollingRowIndex = line - 2
        End If
    End Sub

#End Region

#Region "Sub to read de default selection between the cheapest set or the best set from space"

    ''' <summary>
    ''' Defaults to the cheapest option, with best unchecked, when the keys are missing or empty.
    ''' Convert.ToBoolean accepts "True" or "False" in any case and throws FormatException for other
    ''' text.
    ''' </summary>
    Public Sub ReadDefaultSelectionSetFromSpace()
        Dim INIDefaultSelectionCheapestSet, INIDefaultSelectionBestSet As String

        Dim defaultSelectionCheapestSet As Boolean = True
        Dim defaultSelectionBestSet As Boolean = False

        INIDefaultSelectionCheapestSet = INIRead(SpaceIni.PathName.Dir, "BlockSets", "DefaultSelectionCheapestSet", Nothing)

        If Not String.IsNullOrEmpty(INIDefaultSelectionCheapestSet) Then
            defaultSelectionCheapestSet = Convert.ToBoolean(INIDefaultSelectionCheapestSet)
        End If

        INIDefaultSelectionBestSet = INIRead(SpaceIni.PathName.Dir, "BlockSets", "DefaultSelectionBestSet", Nothing)

        If Not String.IsNullOrEmpty(INIDefaultSelectionBestSet) Then
            defaultSelectionBestSet = Convert.ToBoolean(INIDefaultSelectionBestSet)
        End If

        GfSGForm.SetCheapest_RBN.Checked = defaultSelectionCheapestSet
        GfSGForm.SetBest_RBN.Checked = defaultSelectionBestSet

    End Sub

#End Region

#Region "Sub to write de default selection between the cheapest set or the best set under space"

    ''' <summary>
    ''' Writes the two flags as an opposite pair using CStr, which gives "True" and "False", the
    ''' values ReadDefaultSelectionSetFromSpace reads back. If neither radio button is checked,
    ''' nothing is written and the earlier values stay.
    ''' </summary>
    Public Sub WriteDefaultSelectionSetInSpace()

        If GfSGForm.SetCheapest_RBN.Checked = True Then
            INIWrite(SpaceIni.PathName.Dir, "BlockSets", "DefaultSelectionCheapestSet", CStr(True))
            INIWrite(SpaceIni.PathName.Dir, "BlockSets", "DefaultSelectionBestSet", CStr(False))

        End If

        If GfSGForm.SetBest_RBN.Checked = True Then
            INIWrite(SpaceIni.PathName.Dir, "BlockSets", "DefaultSelectionCheapestSet", CStr(False))
            INIWrite(SpaceIni.PathName.Dir, "BlockSets", "DefaultSelectionBestSet", CStr(True))
        End If

    End Sub

#End Region

#Region "Sub to display SetRef in header DGV"

    ''' <summary>
    ''' Shows the reference up to its first underscore, e.g. "S12_3" gives "S12". An empty reference
    ''' gives an empty header, since Split then returns one empty element.
    ''' </summary>
    Public Sub NSetHeaderTitleRefSetInNGDSGrid(SetRef As String)

        Dim SRef() As String = Split(SetRef, "_")

        GfForm.REFSET_COL2_RUB.HeaderText = SRef(0)

    End Sub

#End Region

#Region "Display (or not) the purchase price in the form according to the CheckBoxState"

    ''' <summary>
    ''' When the box is checked, shows the purchase price of row GiRowChg, so GiRowChg must already
    ''' point at a valid row. An indeterminate check state leaves the text box unchanged.
    ''' </summary>
    Sub NDisplayPurchasePrice()
        With GfForm
            Select Case .NPurchase_CHB.CheckState
                Case CheckState.Checked
                    .Purchase_TBX.Visible = True
                    .Purchase_TBX.Text = .NSETLIST_DGV.Item(DGV_COL_PA_SET, GiRowChg).Value

                Case CheckState.Unchecked
                    .Purchase_TBX.Visible = False
            End Select
        End With
    End Sub


#End Region

End Module
