' Works on a set chosen in a grid: it copies that row's reference, price, point and pre-tax
' amounts into globals and measures point differences against matching rows of a set CSV. It also
' writes the set discount into the estimate heading, and keeps per-supplier gross discount, net
' discount and sale coefficient in an INI file. The methods share state only through module-level
' globals and form controls, not through return values. The settings flow runs in a fixed order:
' read from the INI, show on the settings form, then compute totals from those same text boxes.
' Clearing the "KeySetCode" info on every factorized object is a separate reset step.
Imports System.Runtime.InteropServices
Imports System.Drawing.Printing
Imports System.Windows.Forms

Partial Module UsefulFunction
#Region "Public Function"
    ''' <summary>
    ''' Uses two selection indices: the reference comes from SETLIST_DGV at row GiRowChg, while
    ''' price, points and amounts come from the parallel GsSetList arrays at GiRowChgSel. Each
    ''' difference is the CSV points minus the current Gd*PointSet value. The input is scanned until
    ''' the first non-matching line after a match, so matching rows must be contiguous, and the last
    ''' of them sets the saved differences. If nothing matches, GdDiffKitSave, GdDiffAppSave and
    ''' GdDiffAccSave keep their previous values.
    ''' </summary>
    Public Sub ChangeSetRefAndValue(sInputFile() As String)
        Dim inputLine As String
        Dim sSetRefNoActive As String = ""
        Dim sSetPriceNoActive As String = ""
        Dim bLoop As Boolean = False
        Dim dDiffK, dDiffA, dDiffAcc As Double

        ' Column 0 of the grid holds the reference; CDbl below throws if an array entry is not
        ' numeric.
        sSetRefNoActive = GfSLFForm.SETLIST_DGV.Item(0, GiRowChg).Value

        sSetPriceNoActive = GsSetListPrice(GiRowChgSel)

        'point garniture
        GdAmountPointKitchenSet = CDbl(GsSetListAmountPointKitchen(GiRowChgSel))
        GdAmountPointApplianceSet = CDbl(GsSetListAmountPointAppliance(GiRowChgSel))
        GdAmountPointAccessorieSet = CDbl(GsSetListAmountPointAccessorie(GiRowChgSel))

        'Montant HT
        GdAmountHTKitchenSet = CDbl(GsSetListAmountKitchen(GiRowChgSel))
        GdAmountHTApplianceSet = CDbl(GsSetListAmountAppliance(GiRowChgSel))
        GdAmountHTAccessorieSet = CDbl(GsSetListAmountAccessorie(GiRowChgSel))

        'release the variable
        GsSetRef = sSetRefNoActive
        GsSetPrice = sSetPriceNoActive

        ' A line matches only when both the reference and the group code equal the current GsGP.
        For Each inputLine In sInputFile
            If sSetRefNoActive = GetStringFromListPosition(inputLine, CSV_COL_REF_SET) And
                GsGP = GetStringFromListPosition(inputLine, CSV_COL_GROUP_MODEL_SET) Then

                bLoop = True
                Dim sKitchenPoints As String = GetStringFromListPosition(inputLine, CSV_COL_KITCHEN_POINT_SET)
                Dim sAppliancePoints As String = GetStringFromListPosition(inputLine, CSV_COL_APPLIANCE_POINT_SET)
                Dim sAccessoriePoints As String = GetStringFromListPosition(inputLine, CSV_COL_ACCESSORIE_POINT_SET)

                dDiffK = Convert.ToDouble(sKitchenPoints) - GdKitchenPointSet
                dDiffA = Convert.ToDouble(sAppliancePoints) - GdAppliancePointSet
                dDiffAcc = Convert.ToDouble(sAccessoriePoints) - GdAccessoriePointSet

                GdDiffKitSave = dDiffK
                GdDiffAppSave = dDiffA
                GdDiffAccSave = dDiffAcc

            Else
                ' Once the matching block has been seen, the first different line ends the scan,
                ' so later duplicates elsewhere in the file are ignored.
                If bLoop Then
                    Exit For
                End If

            End If
        Next

        ' GdDiffSave is passed unchanged; the three per-category differences just set are not
        ' passed to DisplayValue.
        DisplayValue(GiSessionId, GsSetRef, GsSetPrice, GdDiffSave, GetCoefABrut(), GetCoefANetAcc(), GetCoefANetApp(), GetCoefCVente())
        GfForm.Refresh()

    End Sub
    ''' <summary>
    ''' Same as ChangeSetRefAndValue for the N grid, but the reference is trimmed first and the
    ''' model code must also match.
    ''' </summary>
    Public Sub NChangeSetRefAndValue(sInputFile() As String)
        Dim inputLine As String

        Dim sSetRefNoActive As String = ""
        Dim sSetPriceNoActive As String = ""
        Dim bLoop As Boolean = False
        Dim dDiffK, dDiffA, dDiffAcc As Double

        ' The reference column is read by index DGV_COL_REF_SET rather than a fixed 0.
        sSetRefNoActive = GfForm.NSETLIST_DGV.Item(DGV_COL_REF_SET, GiRowChg).Value

        sSetPriceNoActive = GsSetListPrice(GiRowChgSel)

        'point garniture
        GdAmountPointKitchenSet = CDbl(GsSetListAmountPointKitchen(GiRowChgSel))
        GdAmountPointApplianceSet = CDbl(GsSetListAmountPointAppliance(GiRowChgSel))
        GdAmountPointAccessorieSet = CDbl(GsSetListAmountPointAccessorie(GiRowChgSel))

        'Montant HT
        GdAmountHTKitchenSet = CDbl(GsSetListAmountKitchen(GiRowChgSel))
        GdAmountHTApplianceSet = CDbl(GsSetListAmountAppliance(GiRowChgSel))
        GdAmountHTAccessorieSet = CDbl(GsSetListAmountAccessorie(GiRowChgSel))


        Dim sSplitKeyHead() As String
        Dim sSetref() As String

        ' For a cell such as "K12 (2)_A", splitting on "_" gives "K12 (2)" and splitting that on "
        ' (" gives "K12". Split always returns at least one element, so index 0 exists even when
        ' neither separator occurs.
        sSplitKeyHead = Split(sSetRefNoActive, "_")

        sSetref = Split(sSplitKeyHead(0), " (")

        'release the variable
        GsSetRef = sSetref(0)
        GsSetPrice = sSetPriceNoActive


        ' Matching rows must be contiguous, as in ChangeSetRefAndValue. Only the part of the
        ' column 0 key before the first "_" is compared, and range and model code must match too.
        For Each inputLine In sInputFile
            Dim sSplitKeyCSV() As String
            ' The CSV key is only cut at "_", so a CSV value still carrying " (...)" before the
            ' underscore will not equal the trimmed GsSetRef.
            sSplitKeyCSV = Split(GetStringFromListPosition(inputLine, CSV_COL_REF_SET), "_")
            Dim sGamme As String = GetStringFromListPosition(inputLine, CSV_COL_GROUP_MODEL_SET)
            Dim sCMP As String = GetStringFromListPosition(inputLine, CSV_COL_MODEL_SET)

            If GsSetRef = sSplitKeyCSV(0) And
                    GsGP = sGamme And
                    GsCMP = sCMP Then

                bLoop = True
                Dim sKitchenPoints As String = GetStringFromListPosition(inputLine, CSV_COL_KITCHEN_POINT_SET)
                Dim sAppliancePoints As String = GetStringFromListPosition(inputLine, CSV_COL_APPLIANCE_POINT_SET)
                Dim sAccessoriePoints As String = GetStringFromListPosition(inputLine, CSV_COL_ACCESSORIE_POINT_SET)

                dDiffK = Convert.ToDouble(sKitchenPoints) - GdKitchenPointSet
                dDiffA = Convert.ToDouble(sAppliancePoints) - GdAppliancePointSet
                dDiffAcc = Convert.ToDouble(sAccessoriePoints) - GdAccessoriePointSet

                GdDiffKitSave = dDiffK
                GdDiffAppSave = dDiffA
                GdDiffAccSave = dDiffAcc

            Else
                If bLoop Then
                    Exit For
                End If

            End If
        Next

        ' The worktop-free recalculation runs before the displays, so they show its results when
        ' the check box is ticked.
        If GfForm.WTSet_CHB.CheckState = CheckState.Checked Then
            CalculateWithoutWorkTop()
        End If
        ' Both the standard and the N displays are refreshed, followed by the N purchase price, so
        ' the two views stay aligned after a selection change.
        DisplayValue(GiSessionId, GsSetRef, GsSetPrice, GdDiffSave, GetCoefABrut(), GetCoefANetAcc(), GetCoefANetApp(), GetCoefCVente())
        NDisplayValue(GiSessionId, GsSetRef, GsSetPrice, GdDiffSave, GetCoefABrut(), GetCoefANetAcc(), GetCoefANetApp(), GetCoefCVente())
        NDisplayPurchasePrice()
        GfForm.Refresh()
    End Sub
    ''' <summary>
    ''' Turns the displayed totals and discounts into heading info for the session. In
    ''' purchase-price mode values are used as shown; otherwise they are multiplied by the sale
    ''' coefficient read from the settings form. Conversions before the Try block are not caught, so
    ''' an empty or non-numeric text box there raises to the caller.
    ''' </summary>
    Public Sub PlaceSetToEstimate(iSessionId As Integer, sSetCode As String, sSetPriceDiscount As String, dSetDiff As Double,
                                  sKitchenHeading As String, sApplianceHeading As String, sAccessorieHeading As String)
        Dim bCheckLoop As Boolean = True
        Dim iPriceMode As Integer

        ' The sale coefficient is parsed with CDec, so it follows the current culture's decimal
        ' separator.
        decCvente = CDec(GfSGForm.CoefVenteSet_TBX.Text)

        If GbPurchasePrice Then
            dTotalAmountEstimate = Math.Round(Convert.ToDouble(GfForm.TOTALAMOUNTESTIMATE_TBX.Text), 2)

        Else
            ' Example: a total of 1000 with coefficient 1.5 gives 1500.00 after rounding to two
            ' places.
            dTotalAmountEstimate = Math.Round(Convert.ToDouble(GfForm.TOTALAMOUNTESTIMATE_TBX.Text) * CDbl(decCvente), 2)

        End If

        ' Whatever branch ran above, dTotalAmountEstimate holds the unscaled N total from here on,
        ' and that is the value present when CalculatePurchasePrice runs.
        dTotalAmountEstimate = Math.Round(Convert.ToDouble(GfForm.NTOTALAMOUNTESTIMATE_TBX.Text), 2)


        CalculatePurchasePrice()

        Select Case GbPriceHT

            Case False
                iPriceMode = 0

            ' bCheckLoop is always True, so this case matches when GbPriceHT is True.
            Case bCheckLoop
                iPriceMode = 1

        End Select
        Dim sRemisenet As String = Convert.ToString(1 - Convert.ToDouble(GfSGForm.RemNet_TBX.Text) * 0.01)

        Dim dTotalNet As Double
        If GbPurchasePrice Then
            dTotalNet = Math.Round((Convert.ToDouble(GfSGForm.TotalNet_TBX.Text) / Convert.ToDouble(sPointValueKitchen)), 2)
        Else
            dTotalNet = Math.Round((Convert.ToDouble(GfSGForm.TotalVenteSet_TBX.Text) / Convert.ToDouble(sPointValueKitchen)) / CDbl(decCvente), 2)
        End If


        Try
            ' Example outside purchase mode: a discount of 200 with coefficient 1.25 is sent as
            ' "250".
            Dim dSetDiscount As Double = CDbl(GfForm.SETDISCOUNT_TBX.Text)
            If GbPurchasePrice Then
                dSetDiscount = Math.Round(CDbl(GfForm.SETDISCOUNT_TBX.Text), 2)
            Else
                dSetDiscount = Math.Round(CDbl(GfForm.SETDISCOUNT_TBX.Text) * CDbl(decCvente), 2)
            End If

            GbOk = GoScene.HeadingSetInfo(iSessionId, 0, CStr(dSetDiscount), HDRINFO_DISCOUNTVALUE)

            Dim dSetDiscountN As Double = CDbl(GfForm.NSETDISCOUNT_TBX.Text)
            If GbPurchasePrice Then
                dSetDiscountN = Math.Round(CDbl(GfForm.NSETDISCOUNT_TBX.Text), 2)
            Else
                dSetDiscountN = Math.Round(CDbl(GfForm.NSETDISCOUNT_TBX.Text), 2)
            End If

            ' Both calls use heading 0 and the same HDRINFO_DISCOUNTVALUE key, so the N discount
            ' is the value left in the heading.
            GbOk = GoScene.HeadingSetInfo(iSessionId, 0, CStr(dSetDiscountN), HDRINFO_DISCOUNTVALUE)

            '******************* Debbug option
        Catch ex As Exception
            ' Conversion failures inside the Try are reported in the interface language, with
            ' English for "ENG" and for any unlisted code; the method then continues to the debug
            ' output.
            If GLanguage = "FRA" Then
                MessageBox.Show("Un problème est survenu." & vbNewLine & ex.Message & vbNewLine & _
                                "Le calcul est impossible.", "Information", _
                                    MessageBoxButtons.OK, MessageBoxIcon.Information)

            ElseIf GLanguage = "ESP" Then
                MessageBox.Show("Ha ocurrido un error." & vbNewLine & ex.Message & vbNewLine & _
                                "El cálculo es imposible.", "Información", _
                                    MessageBoxButtons.OK, MessageBoxIcon.Information)

            ElseIf GLanguage = "ENG" Then
                MessageBox.Show("A problem occurred." & vbNewLine & ex.Message & vbNewLine & _
                                "The calculation is impossible.", "Information", _
                                    MessageBoxButtons.OK, MessageBoxIcon.Information)

            ElseIf GLanguage = "DEU" Then
                MessageBox.Show("Ein Fehler ist aufgetreten." & vbNewLine & ex.Message & vbNewLine & _
                                "Die Berechnung ist.", "Information", _
                                    MessageBoxButtons.OK, MessageBoxIcon.Information)

            ElseIf GLanguage = "HUN" Then
                MessageBox.Show("Hiba történt." & vbNewLine & ex.Message & vbNewLine & _
                                "A számítás nem lehetséges.", "Információ", _
                                    MessageBoxButtons.OK, MessageBoxIcon.Information)

            ElseIf GLanguage = "ROM" Then
                MessageBox.Show("S-a produs o eroare." & vbNewLine & ex.Message & vbNewLine & _
                                "Nu este posibil calcululo.", "Informaţii", _
                                    MessageBoxButtons.OK, MessageBoxIcon.Information)

            Else
                MessageBox.Show("A problem occurred." & vbNewLine & ex.Message & vbNewLine & _
                                "The calculation is impossible.", "Information", _
                                    MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        End Try

        ' Debug-only message boxes listing module-level amounts, each shown only when its flag is
        ' set.
        If GbDebugPlaceObjPA Then
            Dim sDebug As String = "dGoodAmountSetKitchenA:+ " & dGoodAmountSetKitchenA & vbNewLine &
                "dGoodAmountSetApplianceA:+ " & dGoodAmountSetApplianceA & vbNewLine &
                "dGoodAmountSetAccessorieA:- " & dGoodAmountSetAccessorieA & vbNewLine &
                "dGoodSupplementKitchenA:+ " & dGoodSupplementKitchenA & vbNewLine &
                "dGoodSupplementApplianceA:+ " & dGoodSupplementApplianceA & vbNewLine &
                "dGoodUnusedAccessorieA: " & dGoodUnusedAccessorieA
            MsgBox(sDebug, MsgBoxStyle.OkOnly, "GbDebugPlaceObjPA")
        End If

        If GbDebugPlaceObjPV Then
            Dim sDebug As String = "dGoodAmountSetKitchenV:+ " & dGoodAmountSetKitchenV & vbNewLine &
                "dGoodAmountSetApplianceV:+ " & dGoodAmountSetApplianceV & vbNewLine &
                "dGoodAmountSetAccessorieV:- " & dGoodAmountSetAccessorieV & vbNewLine &
                "dGoodSupplementKitchenV:+ " & dGoodSupplementKitchenV & vbNewLine &
                "dGoodSupplementApplianceV:+ " & dGoodSupplementApplianceV & vbNewLine &
                "dGoodUnusedAccessorieV: " & dGoodUnusedAccessorieV
            MsgBox(sDebug, MsgBoxStyle.OkOnly, "GbDebugPlaceObjPV")
        End If
    End Sub
    Public Sub DisplayValueSetting(sRemBrut As String, sRemNet As String, sCoeffVSet As String)
        GfForm.GDS_DGV.RowCount = 4
        Dim dSetTotalVente, dSetTotalBrut, dSetTotalNet As Double
        dSetTotalBrut = Convert.ToDouble(GfForm.GDS_DGV.Item(4, 0).Value)
        dSetTotalNet = Convert.ToDouble(GfForm.GDS_DGV.Item(4, 1).Value)
        dSetTotalVente = Convert.ToDouble(GfForm.GDS_DGV.Item(4, 2).Value)

        ' A gross total of zero or less is shown as "0", so the gross figure never displays
        ' negative.
        Select Case dSetTotalBrut
            Case Is > 0
                GfSGForm.Brut_TBX.Text = Convert.ToString(dSetTotalBrut)
            Case Is <= 0
                GfSGForm.Brut_TBX.Text = "0"

        End Select

        Select Case dSetTotalNet

            Case Is > 0
                dSetTotalNet = dSetTotalNet
            Case Is <= 0
                dSetTotalNet = 0

        End Select

        ' The three settings strings are written as given; ReadDisplayCalculateSetting has already
        ' replaced empty ones with defaults.
        GfSGForm.RemBrut_TBX.Text = sRemBrut
        GfSGForm.RemNet_TBX.Text = sRemNet
        GfSGForm.CoefVenteSet_TBX.Text = sCoeffVSet
    End Sub


    ''' <summary>
    ''' Keys are prefixed with a supplier key derived from the current set CSV file name, so each
    ''' set file keeps its own three values in the "BlockSets" section.
    ''' </summary>
    Public Sub WriteSettingInSpace(sRemBrutPourcent As String, sRemNetPourcent As String, sCoefVenteSet As String)
        INIWrite(SpaceIni.PathName.Dir, "BlockSets", SupplierKeyInSpace(GsFileNameSetCsv) & "RemBrutPourcent", sRemBrutPourcent)
        INIWrite(SpaceIni.PathName.Dir, "BlockSets", SupplierKeyInSpace(GsFileNameSetCsv) & "RemNetPourcent", sRemNetPourcent)
        INIWrite(SpaceIni.PathName.Dir, "BlockSets", SupplierKeyInSpace(GsFileNameSetCsv) & "CoeffVenteSet", sCoefVenteSet)
    End Sub
    Public Function ReadSettingInSpace(sRemKey As String) As String
        ' Nothing is the default, so a missing key comes back empty and the caller chooses the
        ' fallback.
        Return INIRead(SpaceIni.PathName.Dir, "BlockSets", SupplierKeyInSpace(GsFileNameSetCsv) & sRemKey, Nothing)
    End Function
    ''' <summary>
    ''' Computes the three totals on the settings form from its text boxes. The net base is read
    ''' from Net_TBX, which is not written anywhere in this module.
    ''' </summary>
    Public Sub CalculateSetting()
        Dim dBrut, dRemBrut, dNet, dRemNet As Double
        Dim decTVSET As Decimal

        dBrut = Convert.ToDouble(GfSGForm.Brut_TBX.Text)
        dRemBrut = Convert.ToDouble(GfSGForm.RemBrut_TBX.Text)
        dNet = Convert.ToDouble(GfSGForm.Net_TBX.Text)
        dRemNet = Convert.ToDouble(GfSGForm.RemNet_TBX.Text)
        Try
            ' Convert.ToDecimal and CDec both parse with the current culture; if the fallback also
            ' fails, the exception leaves the method.
            decTVSET = Convert.ToDecimal(GfSGForm.CoefVenteSet_TBX.Text)
        Catch ex As Exception
            decTVSET = CDec(GfSGForm.CoefVenteSet_TBX.Text)
        End Try

        ' Gross total is brut less its percentage: 1000 with 20 gives 800.
        GfSGForm.TotalBrut_TBX.Text = Convert.ToString(Math.Round((dBrut - ((dBrut * dRemBrut) / 100)), 2))
        GfSGForm.TotalNet_TBX.Text = Convert.ToString(Math.Round((dNet - ((dNet * dRemNet) / 100)), 2))
        ' Sale total applies the coefficient to the net base before the net discount: net 500,
        ' coefficient 2 and 10 percent give 500 × 2 × 0.9 = 900.
        GfSGForm.TotalVenteSet_TBX.Text = Convert.ToString(Math.Round((dNet * CDbl(decTVSET)) * (1 - (Convert.ToDouble(GfSGForm.RemNet_TBX.Text) * 0.01)), 2))
    End Sub
    ''' <summary>
    ''' Order matters: DisplayValueSetting must fill the discount and coefficient boxes before
    ''' CalculateSetting parses them.
    ''' </summary>
    Public Sub ReadDisplayCalculateSetting()
        Dim sRemBrutPourcent As String = "0"
        Dim sRemNetPourcent As String = "0"
        Dim sCoefVenteSet As String = "1"
        sRemBrutPourcent = ReadSettingInSpace("RemBrutPourcent")
        ' An absent or empty setting falls back to no discount ("0") and a neutral coefficient
        ' ("1"), so the totals still compute on first use.
        If String.IsNullOrEmpty(sRemBrutPourcent) Then
            sRemBrutPourcent = "0"
        End If
        sRemNetPourcent = ReadSettingInSpace("RemNetPourcent")
        If String.IsNullOrEmpty(sRemNetPourcent) Then
            sRemNetPourcent = "0"
        End If
        sCoefVenteSet = ReadSettingInSpace("CoeffVenteSet")
        If String.IsNullOrEmpty(sCoefVenteSet) Then
            sCoefVenteSet = "1"
        End If

        DisplayValueSetting(sRemBrutPourcent, sRemNetPourcent, sCoefVenteSet)
        CalculateSetting()
    End Sub
    ''' <summary>
    ''' Clears the "KeySetCode" custom info on every factorized object across all headings by
    ''' writing an empty string.
    ''' </summary>
    Public Sub DelValueInObjMemory()
        Dim iGetObjectsNb, iCount, iGetObjectId As Integer

        'get the number of objects in block
        iGetObjectsNb = GoScene.HeadingGetObjectsNb(GiSessionId, OBJLIST_ALLHEADINGS, OBJLIST_FACTORIZED)
        ' Object positions are read from 1 to the count, so an empty heading list skips the loop.
        For iCount = 1 To iGetObjectsNb
            iGetObjectId = GoScene.HeadingGetObjectId(GiSessionId, OBJLIST_ALLHEADINGS, OBJLIST_FACTORIZED, iCount)
            GbOk = GoScene.ObjectSetCustomInfo(GiSessionId, iGetObjectId, String.Empty, "KeySetCode")
        Next
    End Sub
#End Region
End Module
