' Drives the set-selection window: it picks a price-list CSV, scans the scene objects, works out
' set prices and lets the user place the chosen set into the estimate. Nearly all state is shared
' through global G-prefixed variables and the INI key BlockSets/Open, which every file choice
' rewrites and which then becomes the window title. Load picks the icon from the host executable's
' version, localises headings, reads the scene total and fills the price-list combo. Choosing a
' list in that combo runs the object scan, the price calculation and the grid display, in that
' order. NOK_BTN places the set, marks the scene as done and saves before closing, and Shown
' blocks placing again while that mark is set.
Partial Public Class M_Form
    ''' <summary>
    ''' Both of these are passed as the first two arguments of GoScene.HeadingGetObjectId, with the
    ''' 1-based object index as the third.
    ''' </summary>
    Private Const OBJLIST_ALLHEADINGS As Integer = 0
    Private Const OBJLIST_FACTORIZED As Integer = 0

    Private Const OBJINFO_NUMBER As Integer = 34

    ''' <summary>
    ''' Field position of the supplier id inside one CSV line, read through
    ''' GetStringFromListPosition.
    ''' </summary>
    Private Const CSV_COL_SUPPLIER_ID As Integer = 12

    Private sCSVtextFile() As String = Nothing
    Private bDontClose As Boolean = False
    ''' <summary>
    ''' Holds the INI value BlockSets/Open (the current CSV file name) and is passed to
    ''' SetNameAndVersion to build the title.
    ''' </summary>
    Private sWindowTitle As String

    Public Sub SETLIST_BTN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SETLIST_BTN.Click

        GfSLFForm.ShowDialog()

    End Sub

    Public Sub MF_Import_BTN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MF_Import_BTN.Click

        ' FileOk fires before ShowDialog returns, so by the time DelSetOnPlace runs, the file
        ' name, supplier name and INI entry have already been updated by OpenFileDialog1_FileOk.
        Dim Res As DialogResult = OpenFileDialog1.ShowDialog()

        If Res = DialogResult.Cancel Then

            ' Cancelling leaves GbCancel set, which the price-list change handler later checks to
            ' skip the scan and price calculation.
            GbCancel = True

            Return
        End If

        DelSetOnPlace()

    End Sub
    Public Sub OpenFileDialog1_FileOk(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles OpenFileDialog1.FileOk
        ' Only the file name after the last backslash or slash is kept and written to the INI,
        ' e.g. "...\Lists\Tarif.csv" or ".../Lists/Tarif.csv" gives "Tarif.csv".
        Dim res() As String = OpenFileDialog1.FileName.Split("\"c, "/"c)
        GsFileNameSetCsv = res(res.Length - 1)
        ' The supplier lookup runs after GsFileNameSetCsv is set and before the INI write, so it
        ' sees the newly chosen file name.
        GsSupplierName = FindSupplierNameInCSVFile()
        INIWrite(PathName.Dir, "BlockSets", "Open", GsFileNameSetCsv)

        NAddPriceListInCBX()

    End Sub
    Public Sub MF_Setting_BTN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MF_Setting_BTN.Click
        GfSGForm.ShowDialog()
    End Sub

    Public Sub M_Form_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        GDS_DGV.RowCount = 0
        NGDS_DGV.RowCount = 0
        ' Every close, whether from Cancel or OK, empties both grids and runs InitialyseData, so
        ' anything to keep must be saved before Me.Close.
        InitialyseData()

    End Sub

    Public Sub M_Form_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load


        ' The last opened CSV name from the INI is used as the window title.
        sWindowTitle = INIRead(PathName.Dir, "BlockSets", "Open", Nothing)
        Dim sVersion As String = ""
        Dim sProgramm As String = ""
        Try
            ' The host is identified by which executable reads: insitu.exe gives "cp", otherwise
            ' kd.exe gives "kd"; the version string comes from the file's version resource.
            sVersion = FileVersionInfo.GetVersionInfo(GsInSituPath & "\insitu.exe").FileVersion
            sProgramm = "cp"
        Catch ex As Exception
            Try
                sVersion = FileVersionInfo.GetVersionInfo(GsInSituPath & "\kd.exe").FileVersion
                sProgramm = "kd"
            Catch Excep As Exception
                MessageBox.Show("Ce n'est pas la bonne application !" & vbCrLf & Excep.Message, "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                sProgramm = ""
            End Try
        End Try

        sVersion = Replace(sVersion, ".", "", 1)

        Dim iTmpVersion As Integer
        iTmpVersion = CInt(sVersion)

        ' Worked case: version 7103 with "cp" gives icon cp2, while 6500 with "cp" gives cp1. The
        ' "kd" program gets kd1 whatever the version.
        If (iTmpVersion >= 7000 And sProgramm = "cp") Then
            Me.Icon = My.Resources.cp2
        ElseIf (iTmpVersion < 7000 And sProgramm = "cp") Then
            Me.Icon = My.Resources.cp1
        ElseIf (iTmpVersion >= 7000 And sProgramm = "kd") Then
            Me.Icon = My.Resources.kd1

        ElseIf (iTmpVersion < 7000 And sProgramm = "kd") Then
            Me.Icon = My.Resources.kd1
        End If

        ' The default selection set is read from the scene space and then written back before the
        ' title and groups are set up.
        ReadDefaultSelectionSetFromSpace()
        WriteDefaultSelectionSetInSpace()
        SetNameAndVersion(sWindowTitle)
        GsGroupKitchen = NPlaceGoodTxtKitCell()
        ' Each language sets the two set-column headers and the group names used by the grids; any
        ' unknown code falls back to the English texts.
        If GLanguage = "FRA" Then

            DM_COL4_SET.HeaderText = "Meuble" & vbCrLf & "(Set - Devis)"
            DE_COL5_SET.HeaderText = "Electro" & vbCrLf & "(Set - Devis)"
            GsGroupWorkTop = "P.d.T."
            GsGroupAccessorie = "Accessoires"
            GsGroupTotaux = "Totaux"

            DimTheLineDGVAndNameWG2()

        ElseIf GLanguage = "ESP" Then

            DM_COL4_SET.HeaderText = "Muebles" & vbCrLf & "(Bloque - Presupuesto)"
            DE_COL5_SET.HeaderText = "Electro" & vbCrLf & "(Bloque - Presupuesto)"
            GsGroupWorkTop = "Encimera"
            GsGroupAppliance = "Electrodomésticos"
            GsGroupAccessorie = "Accesorios"
            GsGroupTotaux = "Totales"

        ElseIf GLanguage = "ENG" Then

            DM_COL4_SET.HeaderText = "Furniture" & vbCrLf & "(Set - Quotation)"
            DE_COL5_SET.HeaderText = "Electro" & vbCrLf & "(Set - Quotation)"
            GsGroupWorkTop = "Worktop"
            GsGroupAppliance = "Appliances"
            GsGroupAccessorie = "Accessories"
            GsGroupTotaux = "Totals"

        ElseIf GLanguage = "DEU" Then

            DM_COL4_SET.HeaderText = "Möbel" & vbCrLf & "(Block - Quotation)"
            DE_COL5_SET.HeaderText = "Electro" & vbCrLf & "(Block - Quotation)"
            GsGroupWorkTop = "Arbeitsplatten"
            GsGroupAppliance = "Elektrogeräte"
            GsGroupAccessorie = "Zubehör"
            GsGroupTotaux = "Total"

        ElseIf GLanguage = "HUN" Then

            DM_COL4_SET.HeaderText = "Bútor" & vbCrLf & "(Blokk - ajánlat)"
            DE_COL5_SET.HeaderText = "Készülék" & vbCrLf & "(Blokk - ajánlat)"
            GsGroupWorkTop = "Munkalap"
            GsGroupAppliance = "Készülékek"
            GsGroupAccessorie = "Tartozékok"
            GsGroupTotaux = "Összesítés"

        ElseIf GLanguage = "ROM" Then

            DM_COL4_SET.HeaderText = "Mobilă" & vbCrLf & "(set - deviz)"
            DE_COL5_SET.HeaderText = "Electrocascnice" & vbCrLf & "(set - deviz)"
            GsGroupWorkTop = "Plan de lucru"
            GsGroupAppliance = "Electrocascnice"
            GsGroupAccessorie = "Accesorii"
            GsGroupTotaux = "Totaluri"

        Else

            DM_COL4_SET.HeaderText = "Furniture" & vbCrLf & "(Set - Quotation)"
            DE_COL5_SET.HeaderText = "Electro" & vbCrLf & "(Set - Quotation)"
            GsGroupWorkTop = "Worktop"
            GsGroupAppliance = "Appliances"
            GsGroupAccessorie = "Accessories"
            GsGroupTotaux = "Totals"
        End If
        ' le 01/02/2015
        GdTotalHT = Math.Round(Convert.ToDouble(GoScene.SceneGetKeywordInfo(GiSessionId, "@Rubrique.TotalVenteHT(1,5,2)")) + Convert.ToDouble(GoScene.SceneGetKeywordInfo(GiSessionId, "@Rubrique.TotalVenteHT(7,7,2)")), 2)

        ' The price-list combo is filled here only while GbLoadCsvFileInPriceListCbx is false.
        If Not GbLoadCsvFileInPriceListCbx Then
            NLoadCsvFileInPriceListCbx()
            NBtnDelEnabledOrNot()
        End If

        EnablePurchaseTextBox()
        EnableWorkTopCHB()
        ' Starting in the currency display restores the saved point values and the real
        ' coefficients if the box was unchecked before.
        EuroPtsDisplay_CHB.CheckState = CheckState.Checked

        ' Only the suppliers CODE_SUPPLIER_IM and CODE_SUPPLIER_PI take the worktop checkbox state
        ' from GbWTchb.
        Select Case GsSupplierId
            Case CODE_SUPPLIER_IM, CODE_SUPPLIER_PI
                WTSet_CHB.Checked = GbWTchb
        End Select


        Dim iHeight As Integer
        Dim iWidht As Integer
        Dim dScreenRelation As Double

        iHeight = My.Computer.Screen.Bounds.Height
        iWidht = My.Computer.Screen.Bounds.Width
        dScreenRelation = iWidht / iHeight

        With Me
            Dim iTmpVertical As Integer
            Dim iTmpHorizontal As Integer
            iTmpVertical = .Size.Height
            iTmpHorizontal = .Size.Width
            .Size = New System.Drawing.Size(iTmpHorizontal, iTmpVertical)

        End With

        ' The translate button is shown only when the INI key BlockSets/Translate is exactly "1".
        If INIRead(PathName.Dir, "BlockSets", "Translate", Nothing) = "1" Then
            Translate_BTN.Enabled = True
            Translate_BTN.Visible = True
        Else
            Translate_BTN.Enabled = False
            Translate_BTN.Visible = False
        End If

        LoadTextInDGV()

    End Sub


    Private Sub PurchasePrice_CHB_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles PurchasePrice_CHB.CheckedChanged

        ' The flag is the inverse of the checkbox: checked means GbPurchasePrice is False.
        If PurchasePrice_CHB.Checked = True Then
            GbPurchasePrice = False
        Else
            GbPurchasePrice = True
        End If

        DisplayValue(GiSessionId, GsSetRef, GsSetPrice, GdDiffSave, GetCoefABrut(), GetCoefANetAcc(), GetCoefANetApp(), GetCoefCVente())

        Me.Refresh()
    End Sub
    Private Sub Place_Prorata_CHB_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles Place_Prorata_CHB.CheckedChanged

        ' With the matching Click handler this pair acts like radio buttons. Clicking Prorata
        ' while Discount is on: Prorata turns on and clears Discount, whose handler clears Prorata
        ' again; the Click handler then sets Prorata back on, so Prorata ends checked and Discount
        ' unchecked.
        Place_Discount_CHB.CheckState = CheckState.Unchecked

    End Sub

    Private Sub Place_Discount_CHB_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles Place_Discount_CHB.CheckedChanged

        Place_Prorata_CHB.CheckState = CheckState.Unchecked
    End Sub

    Private Sub Place_Prorata_CHB_Click(sender As Object, e As EventArgs) Handles Place_Prorata_CHB.Click

        ' Click is raised after CheckedChanged, so this re-checks the box after the chain of
        ' mutual clears, and clicking an already checked box cannot leave both off.
        Place_Prorata_CHB.Checked = True

    End Sub

    Private Sub Place_Discount_CHB_Click(sender As Object, e As EventArgs) Handles Place_Discount_CHB.Click

        Place_Discount_CHB.Checked = True

    End Sub
    Private Sub NPriceListeChoice_CBX_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles NPriceListeChoice_CBX.SelectedIndexChanged

        Dim iObjectId As Integer = 0

        GiId_PriceListeCBX = NPriceListeChoice_CBX.SelectedIndex

        ' No selection (index -1) does nothing, which also covers a failed IndexOf lookup from the
        ' Shown handler.
        If GiId_PriceListeCBX = -1 Then

            Exit Sub

        Else

            NBtnDelEnabledOrNot()

            GsFileNameSetCsv = NPriceListeChoice_CBX.Text

            NPriceListeChoice_CBX.SelectedIndex = NPriceListeChoice_CBX.Items.IndexOf(GsFileNameSetCsv)

            ' The chosen list becomes the INI "Open" entry and is read back below as the window
            ' title.
            INIWrite(PathName.Dir, "BlockSets", "Open", GsFileNameSetCsv)

            InitialyseData()

            LoadValueInScnMemory()

            IsTheFileCSVIsInTheSpace()

            ' When the dialog was cancelled or a set is already placed (GbSETisOK), the scan and
            ' price calculation are skipped, but the grids are still redisplayed below.
            If GbCancel Then

            Else

                If GbSETisOK Then

                Else


                    GiNbObjHeading = CountObjectScene(GiSessionId)

                    ' With no objects in the scene the handler returns here, before the grids,
                    ' title and settings are refreshed.
                    If GiNbObjHeading < 1 Then

                        Return

                    End If

                    ' Each object, at 1-based index i, goes through ModelScene in both branches;
                    ' the second branch also reloads the CSV and rechecks the supplier.
                    If ObjectsBelongToGoodSupplier(GiSessionId, GiNbObjHeading) Then
                        For i As Integer = 1 To GiNbObjHeading

                            iObjectId = GoScene.HeadingGetObjectId(GiSessionId, OBJLIST_ALLHEADINGS, OBJLIST_FACTORIZED, i)

                            ModelScene(GiSessionId, iObjectId, GiNbObjHeading)

                        Next
                    Else

                        For i As Integer = 1 To GiNbObjHeading

                            iObjectId = GoScene.HeadingGetObjectId(GiSessionId, OBJLIST_ALLHEADINGS, OBJLIST_FACTORIZED, i)

                            ModelScene(GiSessionId, iObjectId, GiNbObjHeading)

                        Next

                        ' After this ReDim both arrays are empty, so OpenIdmFileCsv is called
                        ' every time this branch runs.
                        ReDim GsCSVtextFile(-1)
                        ReDim sCSVtextFile(-1)

                        If GsCSVtextFile.Length = 0 Then
                            OpenIdmFileCsv()
                        End If

                        ' Only the first CSV line is used: its supplier id field replaces
                        ' GsSupplierId and the supplier check runs once with it. An empty file
                        ' leaves GsSupplierId unchanged.
                        For Each sLine As String In GsCSVtextFile

                            GsSupplierId = GetStringFromListPosition(sLine, CSV_COL_SUPPLIER_ID)

                            ObjectsBelongToGoodSupplier(GiSessionId, GiNbObjHeading)

                            Exit For

                        Next

                    End If

                    ' Catalog membership is checked per object after the supplier decision, and
                    ' PriceCalculation runs only once all objects have been visited.
                    For i As Integer = 1 To GiNbObjHeading

                        iObjectId = GoScene.HeadingGetObjectId(GiSessionId, OBJLIST_ALLHEADINGS, OBJLIST_FACTORIZED, i)

                        ObjectsBelongToGoodCatalog(GiSessionId, iObjectId)

                    Next

                    If GbDebugValue Then
                        MsgBox("GdKitchenPointSet : " & GdKitchenPointSet & vbCrLf &
                               "GdAppliancePointSet : " & GdAppliancePointSet & vbCrLf &
                               "GdKitchenHTSet : " & GdKitchenHTSet & vbCrLf &
                               "GdApplianceHTSet : " & GdApplianceHTSet, , "GbDebugValue")
                    End If

                    PriceCalculation()

                End If
            End If

            GfForm.GDS_DGV.RowCount = 4

            DisplayValue(GiSessionId, GsSetRef, GsSetPrice, GdDiffSave, GetCoefABrut(), GetCoefANetAcc(), GetCoefANetApp(), GetCoefCVente())

            ' The second grid gets a fifth row only when the worktop box is checked; an
            ' indeterminate state leaves its row count as it was.
            If GfForm.WTSet_CHB.CheckState = CheckState.Checked Then
                GfForm.NGDS_DGV.RowCount = 5
            ElseIf GfForm.WTSet_CHB.CheckState = CheckState.Unchecked Then
                GfForm.NGDS_DGV.RowCount = 4
            End If
            NDisplayValue(GiSessionId, GsSetRef, GsSetPrice, GdDiffSave, GetCoefABrut(), GetCoefANetAcc(), GetCoefANetApp(), GetCoefCVente())

            sWindowTitle = INIRead(PathName.Dir, "BlockSets", "Open", Nothing)

            SetNameAndVersion(sWindowTitle)

            ReadDisplayCalculateSetting()
            ' The supplier name, settings and forced selection are refreshed after the displays so
            ' they match the newly chosen file.
            GsSupplierName = NFindSupplierNameInCSVFile()

            ForceSetSelAndCoef()

        End If

    End Sub
    Private Sub NPriceListeAdd_BTN_Click(sender As Object, e As System.EventArgs) Handles NPriceListeAdd_BTN.Click

        OpenFileDialog2.InitialDirectory = GsInSituPathBlockSets

        Dim Res As DialogResult = OpenFileDialog2.ShowDialog()

        If Res = DialogResult.Cancel Then

            GbCancel = True

            Return
        End If

        ' OpenFileDialog2_FileOk has already stored the chosen path and name, so the supplier
        ' lookup and combo add work on the new file.
        GsSupplierName = NFindSupplierNameInCSVFile()
        NAddPriceListInCBX()
    End Sub

    Private Sub NPriceListeDel_BTN_Click(sender As Object, e As System.EventArgs) Handles NPriceListeDel_BTN.Click
        NDelPriceListInCBX()

    End Sub

    Public Sub OpenFileDialog2_FileOk(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles OpenFileDialog2.FileOk

        ' The full path is kept in GsPathFileName, while only the part after the last slash or
        ' backslash goes into GsFileNameSetCsv and the INI.
        GsPathFileName = OpenFileDialog2.FileName

        Dim res() As String = GsPathFileName.Split("\"c, "/"c)
        GsFileNameSetCsv = res(res.Length - 1)

        INIWrite(PathName.Dir, "BlockSets", "Open", GsFileNameSetCsv)
    End Sub


    Public Sub NSETLIST_DGV_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles NSETLIST_DGV.CellContentClick

        Dim TmpValue As Object
        Dim ResetSelection As Boolean = False

        ' A click on the header row (index -1) is ignored.
        If e.RowIndex = -1 Then
            Exit Sub

        End If
        With NSETLIST_DGV.Item(DGV_COL_SEL_SET, e.RowIndex)
            TmpValue = .Value
            If TmpValue = True Then
                .Value = False

            ElseIf TmpValue = False Then
                .Value = True

            End If
        End With

        ' Whatever the toggle above did, this loop leaves exactly one checked row: the clicked
        ' one.
        For j As Integer = 0 To NSETLIST_DGV.RowCount - 1


            ' Row 0 is the "None" line named in the Shown message; choosing it removes the placed
            ' set and returns without changing the set reference.
            If e.RowIndex = 0 Then
                ResetSelection = True

            End If

            If j = e.RowIndex Then
                NSETLIST_DGV.Item(DGV_COL_SEL_SET, j).Value = True

            Else
                NSETLIST_DGV.Item(DGV_COL_SEL_SET, j).Value = False
            End If
        Next

        Refresh()

        If ResetSelection = True Then

            NSETLIST_DGV.Item(DGV_COL_SEL_SET, e.RowIndex).Value = True

            Refresh()

            DelSetOnPlace()

            Exit Sub
        Else

            GiRowChg = e.RowIndex
            ' GiRowChgSel takes the set id from the id column of the clicked row, not the row
            ' index.
            GiRowChgSel = CInt(NSETLIST_DGV.Item(DGV_COL_ID_SET, GiRowChg).Value)
            GiRowChgSelTmp = e.RowIndex

        End If

        ' The set reference and values are rebuilt from the loaded CSV lines, and the second
        ' grid's header then shows the new GsSetRef.
        NChangeSetRefAndValue(GsCSVtextFile)

        NSetHeaderTitleRefSetInNGDSGrid(GsSetRef)

    End Sub

    Private Sub NPurchase_CHB_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles NPurchase_CHB.CheckedChanged
        ' Same inverse mapping as PurchasePrice_CHB: checked means GbPurchasePrice is False.
        If NPurchase_CHB.Checked = True Then
            GbPurchasePrice = False
        Else
            GbPurchasePrice = True
        End If

        NDisplayPurchasePrice()
        NChangeSetRefAndValue(GsCSVtextFile)
        GfForm.Refresh()
    End Sub
    Private Sub EuroPtsDisplay_CHB_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles EuroPtsDisplay_CHB.CheckedChanged

        Select Case EuroPtsDisplay_CHB.CheckState

            ' Currency mode: "C2" shows two decimals with the current culture's currency sign, and
            ' the point values are restored from their saved copies before both grids are
            ' redisplayed with the real coefficients.
            Case CheckState.Checked

                NSETLIST_DGV.Columns("PV_COL3_SET").DefaultCellStyle.Format = "C2"
                NSETLIST_DGV.Columns("DM_COL4_SET").DefaultCellStyle.Format = "C2"
                NSETLIST_DGV.Columns("DE_COL5_SET").DefaultCellStyle.Format = "C2"
                NGDS_DGV.Columns("REFSET_COL2_RUB").DefaultCellStyle.Format = "C2"
                NGDS_DGV.Columns("DEVISINSITU_COL3_RUB").DefaultCellStyle.Format = "C2"
                NGDS_DGV.Columns("DIF_COL4_RUB").DefaultCellStyle.Format = "C2"
                NGDS_DGV.Columns("SUPPL_COL5_RUB").DefaultCellStyle.Format = "C2"

                GsPointValueKit = GsPointValueKitSave
                GsPointValueAcc = GsPointValueAccSave
                GsPointValueApp = GsPointValueAppSave

                DisplayValue(GiSessionId, GsSetRef, GsSetPrice, GdDiffSave, GetCoefABrut(), GetCoefANetAcc(), GetCoefANetApp(), GetCoefCVente())
                NDisplayValue(GiSessionId, GsSetRef, GsSetPrice, GdDiffSave, GetCoefABrut(), GetCoefANetAcc(), GetCoefANetApp(), GetCoefCVente())

                IfSetIsOnPlaceDisableBnOkBtn()


            ' Points mode: e.g. 12345.6 shows as "12,346 Pts" with the culture's group separator.
            ' All point values and coefficients become 1, and only the second grid's formats
            ' change, so the set list keeps its currency format.
            Case CheckState.Unchecked

                NGDS_DGV.Columns("REFSET_COL2_RUB").DefaultCellStyle.Format = "##,0 Pts"
                NGDS_DGV.Columns("DEVISINSITU_COL3_RUB").DefaultCellStyle.Format = "##,0 Pts"
                NGDS_DGV.Columns("DIF_COL4_RUB").DefaultCellStyle.Format = "##,0 Pts"
                NGDS_DGV.Columns("SUPPL_COL5_RUB").DefaultCellStyle.Format = "##,0 Pts"

                GsPointValueKit = "1"
                GsPointValueAcc = "1"
                GsPointValueApp = "1"

                DisplayValue(GiSessionId, GsSetRef, GsSetPrice, GdDiffSave, 1, 1, 1, 1)
                NDisplayValue(GiSessionId, GsSetRef, GsSetPrice, GdDiffSave, 1, 1, 1, 1)
                ' Placing a set is blocked while values are shown in points.
                NOK_BTN.Enabled = False


        End Select

        GfForm.Refresh()


    End Sub

    Private Sub NConfig_BTN_Click(sender As System.Object, e As System.EventArgs) Handles NConfig_BTN.Click
        GfSGForm.ShowDialog()
    End Sub

    Private Sub NCancel_BTN_Click(sender As System.Object, e As System.EventArgs) Handles NCancel_BTN.Click

        Me.Close()

    End Sub

    Private Sub NOK_BTN_Click(sender As System.Object, e As System.EventArgs) Handles NOK_BTN.Click

        Dim SetDiscount As String = GfForm.NSETDISCOUNT_TBX.Text

        ' The discount radio places the set with the text-box discount; the prorata radio spreads
        ' it through CalculateSetToEstimate. If neither is checked nothing is placed, but the
        ' scene is still marked as done.
        If NPlace_Discount_RBN.Checked = True Then

            PlaceSetToEstimate(GiSessionId, GsSetRef, SetDiscount, GdDiffSave, GsKitchenHeading, GsApplianceHeading, GsAccessorieHeading)

        ElseIf NPlace_Prorata_RBN.Checked = True Then

            CalculateSetToEstimate(GiSessionId, GoAppli, GoScene)

        End If

        GbSETisOK = True
        ' GsSupplierSetisOK records the file of the placed set; Shown uses it to reselect that
        ' list next time.
        GsSupplierSetisOK = GsSupplierFileName

        ' Object and scene memory are saved before closing because FormClosing clears the grids
        ' and runs InitialyseData.
        SaveValueInObjMemory()

        SaveValueInScnMemory()

        Me.Close()
    End Sub
    Private Sub NOption_CHB_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles NOption_CHB.CheckedChanged
        Dim iSetWidth As Integer
        Dim iSetHeight As Integer
        Dim iHeight As Integer
        Dim iWidht As Integer
        Dim dScreenRelation As Double

        iHeight = My.Computer.Screen.Bounds.Height
        iWidht = My.Computer.Screen.Bounds.Width
        dScreenRelation = iWidht / iHeight

        With Me
            iSetHeight = .Size.Height
            iSetWidth = .Size.Width

            If NOption_CHB.CheckState = CheckState.Checked Then

                ' The width grows or shrinks by 1.33 with CInt rounding, e.g. 900 becomes 1197 and
                ' 1197 becomes 900 again; some widths can drift by a pixel after a round trip.
                .Size = New System.Drawing.Size(CInt(iSetWidth * 1.33), iSetHeight)


            ElseIf NOption_CHB.CheckState = CheckState.Unchecked Then

                .Size = New System.Drawing.Size(CInt(iSetWidth / 1.33), iSetHeight)

            End If

        End With

    End Sub
    Private Sub NSETDISCOUNT_TBX_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles NSETDISCOUNT_TBX.KeyPress

        'numbers and one comma

        Dim accept As Integer
        Dim decimal_char As String = ""

        With NSETDISCOUNT_TBX
            ' The key is checked by its character code: 44 comma, 46 period, 48 zero, 8 backspace,
            ' 49-57 digits 1 to 9.
            Select Case Asc(e.KeyChar)
                ' this says "if the key is a comma or a period"
                Case 44, 46
                    If .Text = "" Then
                        accept = 0
                        .Text = "0" & decimal_char
                        .SelectionStart = 2
                    ElseIf InStr(1, .Text, decimal_char, vbTextCompare) <> 0 Then
                        accept = 0
                    Else
                        accept = Asc(decimal_char)
                    End If

                    ' A period is turned into a comma: the queued backspace removes the inserted
                    ' period after "," has been appended and the caret moved to the end.
                    If e.KeyChar = "." Then
                        accept = 0
                        SendKeys.Send(vbBack)
                        .Text = .Text & ","
                        .SelectionStart = .Text.Length
                    End If

                Case 48

                    ' A zero typed onto a lone "0" clears it first, so after the new zero goes in
                    ' the box reads "0" instead of "00".
                    If .Text = "0" Then
                        ' you can't do that
                        .Text = ""
                        accept = 0
                    End If

                Case 8 ' Case is intended for backspace
                Case 49 To 57 ' For numbers 1 through 9

                Case Else
                    accept = 0
                    ' e.Handled is never set, so the character is first inserted and then deleted
                    ' by the queued backspace.
                    SendKeys.Send(vbBack) ' If the pressed key is not a number then reject
            End Select
        End With

    End Sub
    Private Sub M_Form_Shown(sender As System.Object, e As System.EventArgs) Handles MyBase.Shown
        If GbWTchb Then
            ' When the worktop flag is set, the second grid is made 20% taller for its fifth row,
            ' e.g. 150 px becomes 180 px.
            NGDS_DGV.Size = New Drawing.Size(NGDS_DGV.Size.Width, CInt(NGDS_DGV.Size.Height * 1.2))

            Me.Refresh()
        End If

        If GbSETisOK Then

            If GsSupplierSetisOK = "" Then
                ' With no recorded supplier file, the current CSV name is used so the combo can
                ' still be matched.
                GsSupplierSetisOK = GsFileNameSetCsv

            End If
            ' Changing the selection here raises SelectedIndexChanged, which reloads that list; a
            ' name not in the combo gives -1 and the handler exits.
            GfForm.NPriceListeChoice_CBX.SelectedIndex = GfForm.NPriceListeChoice_CBX.Items.IndexOf(GsSupplierSetisOK)

            ' Both OK buttons stay disabled while a set is placed; the message tells the user to
            ' pick the first row, which calls DelSetOnPlace.
            MF_OK_BTN.Enabled = False
            NOK_BTN.Enabled = False

            If GLanguage = "FRA" Then
                MessageBox.Show("Un set a déjà été choisi pour cette scène !" & vbCrLf & "Sélectionnez la première ligne, 'Aucun', pour en choisir un autre.", "Information", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            ElseIf GLanguage = "ESP" Then
                MessageBox.Show("¡Un bloque ya ha sido seleccionado para esta escena!" & vbCrLf & "Seleccione la primera línea, 'No' para elegir otra.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            ElseIf GLanguage = "ENG" Then
                MessageBox.Show("A set has already been selected for this scene!" & vbCrLf & "Select the first line, 'None' to choose another.", "Information", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            ElseIf GLanguage = "DEU" Then
                MessageBox.Show("Ein Block ist bereits für diese Szene ausgewählt wurde!" & vbCrLf & "Wählen Sie die erste Zeile, 'Keiner' zu einem anderen zu wählen.", "Information", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            ElseIf GLanguage = "HUN" Then
                MessageBox.Show("Egy blokk ki van választva a terven!" & vbCrLf & "Válassza ki az első sort (Semmi), hogy egy másik blokkot választhasson!", "Információ", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            ElseIf GLanguage = "ROM" Then
                MessageBox.Show("A fost deja ales un set!" & vbCrLf & "Selectaţi primul rând ‘Niciunul’ pentru a alege altul.", "Information", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            Else
                MessageBox.Show("A set has already been selected for this scene!" & vbCrLf & "Select the first line, 'None' to choose another.", "Informaţii", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            End If

        Else

            MF_OK_BTN.Enabled = True
            NOK_BTN.Enabled = True

        End If

    End Sub

    Private Sub WTSet_CHB_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles WTSet_CHB.CheckedChanged

        ' The set-list grid is redrawn before the worktop amounts change and is then reloaded
        ' after the new prices are worked out.
        NDisplayDGVSelectSet()

        Select Case WTSet_CHB.CheckState

            Case CheckState.Unchecked

                ' Unchecking zeroes the worktop point and price amounts before recalculating;
                ' checking calls CalculateWithoutWorkTop instead. Both then recalculate, reload
                ' the set list and redisplay both grids.
                GdAmountPointWorkTopSet = 0
                GdAmountHTWorkTopSet = 0

                PriceCalculation()
                NLoadSetListInForm(GsCSVtextFile, GetCoefABrut(), GetCoefANetAcc(), GetCoefANetApp(), GetCoefCVente())

                DisplayValue(GiSessionId, GsSetRef, GsSetPrice, GdDiffSave, GetCoefABrut(), GetCoefANetAcc(), GetCoefANetApp(), GetCoefCVente())
                NDisplayValue(GiSessionId, GsSetRef, GsSetPrice, GdDiffSave, GetCoefABrut(), GetCoefANetAcc(), GetCoefANetApp(), GetCoefCVente())

            Case CheckState.Checked

                CalculateWithoutWorkTop()

                PriceCalculation()
                NLoadSetListInForm(GsCSVtextFile, GetCoefABrut(), GetCoefANetAcc(), GetCoefANetApp(), GetCoefCVente())

                DisplayValue(GiSessionId, GsSetRef, GsSetPrice, GdDiffSave, GetCoefABrut(), GetCoefANetAcc(), GetCoefANetApp(), GetCoefCVente())
                NDisplayValue(GiSessionId, GsSetRef, GsSetPrice, GdDiffSave, GetCoefABrut(), GetCoefANetAcc(), GetCoefANetApp(), GetCoefCVente())

        End Select
    End Sub

    Private Sub Translate_BTN_Click(sender As System.Object, e As System.EventArgs) Handles Translate_BTN.Click

        GfTslForm.ShowDialog()

    End Sub

End Class
