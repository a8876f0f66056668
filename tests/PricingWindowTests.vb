Imports KDSDK
Imports DALSAVO

''' <summary>The user's actions in the pricing window, through its own controls and handlers.</summary>
Public Class PricingWindowTests

    <Fact>
    Public Sub ChoosingAPriceListShowsItsSets()
        Ui.Run(Sub()
                   Install.Start()
                   Install.OpenWindow(Sub(f)
                                          ' Setting SelectedIndex fires the combo box's own change
                                          ' handling, which reloads the grid with that list's
                                          ' sets. The choice is then found as the Open value in
                                          ' space.ini's BlockSets section.
                                          f.NPriceListeChoice_CBX.SelectedIndex = f.NPriceListeChoice_CBX.Items.IndexOf("Promo_Sets.csv")
                                          Assert.Equal("Promo_Sets.csv", f.NPriceListeChoice_CBX.Text)
                                          ' That list offers one set, proposed at once, under the
                                          ' Aucun row.
                                          Assert.Equal({"Aucun", "PR-SET1 (proposé)"}, SetNames(f))
                                          f.NCancel_BTN.PerformClick()
                                      End Sub)
                   Assert.Equal("Promo_Sets.csv", Install.SpaceValue("Open"))
               End Sub)
    End Sub

    <Fact>
    Public Sub AddingAPriceListFromTheDialog()
        Ui.Run(Sub()
                   Install.Start()
                   Install.OpenWindow(Sub(f)
                                          ' The file dialog is primed to return a list already
                                          ' copied into the BlockSets folder, so the Add button
                                          ' runs without a user.
                                          Ui.OnFileDialog(f.OpenFileDialog2, Path.Combine(Install.Folder, "BlockSets", "Extra_Sets.csv"))
                                          f.NPriceListeAdd_BTN.PerformClick()
                                          Assert.Equal("Extra_Sets.csv", f.NPriceListeChoice_CBX.Text)
                                          Assert.Contains("EX-SET1 (proposé)", SetNames(f))
                                          f.NCancel_BTN.PerformClick()
                                      End Sub)
                   ' The added list is stored under a key made from its file name without the
                   ' underscore or extension, and it also becomes the open list.
                   Assert.Equal("Extra_Sets.csv", Install.SpaceValue("ExtraSets"))
                   Assert.Equal("Extra_Sets.csv", Install.SpaceValue("Open"))
               End Sub)
    End Sub

    <Fact>
    Public Sub DeletingAPriceList()
        Ui.Run(Sub()
                   Install.Start()
                   ' An empty BadSets entry is written first, and the combo box below shows the
                   ' three lists without it.
                   UsefulFunction.INIWrite(Install.SpaceIni, "BlockSets", "BadSets", "")
                   Install.OpenWindow(Sub(f)
                                          Assert.Equal({"Impuls_Sets.csv", "Schuller_Test.csv", "Promo_Sets.csv"}, f.NPriceListeChoice_CBX.Items.Cast(Of String))
                                          ' Index 1 is the open list. Deleting it moves the
                                          ' selection to the next list, retitles the window after
                                          ' that list and records it as Open.
                                          f.NPriceListeChoice_CBX.SelectedIndex = 1
                                          f.NPriceListeDel_BTN.PerformClick()
                                          Assert.Equal("Promo_Sets.csv", f.NPriceListeChoice_CBX.Text)
                                          Assert.Equal("Calcul de set - Promo_Sets", f.Text)
                                          Assert.Equal({"Aucun", "PR-SET1 (proposé)"}, SetNames(f))
                                          Assert.Equal("Promo_Sets.csv", Install.SpaceValue("Open"))
                                          ' A second delete removes that list too, which leaves
                                          ' the first list as the only item and selects it.
                                          f.NPriceListeDel_BTN.PerformClick()
                                          Assert.Equal({"Impuls_Sets.csv"}, f.NPriceListeChoice_CBX.Items.Cast(Of String))
                                          Assert.Equal("Impuls_Sets.csv", f.NPriceListeChoice_CBX.Text)
                                          f.NCancel_BTN.PerformClick()
                                      End Sub)
                   ' The keys of both deleted lists now read empty, and the remaining list is the
                   ' open one.
                   Assert.Equal("", Install.SpaceValue("SchullerTest"))
                   Assert.Equal("", Install.SpaceValue("PromoSets"))
                   Assert.Equal("Impuls_Sets.csv", Install.SpaceValue("Open"))
               End Sub)
    End Sub

    <Fact>
    Public Sub PickingASetShowsItsFigures()
        Ui.Run(Sub()
                   Install.Start()
                   Install.OpenWindow(Sub(f)
                                          ' Column 5 of row 2 is SC-SET1's pick box. Calling the
                                          ' handler directly stands in for the user's click.
                                          f.NSETLIST_DGV_CellContentClick(f.NSETLIST_DGV, New DataGridViewCellEventArgs(5, 2))
                                          ' Only the clicked row's box stays ticked, GsSetRef
                                          ' becomes SC-SET1, and the furniture cell and price box
                                          ' take its 1500 points and 1400 price.
                                          Assert.Equal({False, False, True, False}, f.NSETLIST_DGV.Rows.Cast(Of DataGridViewRow).Select(Function(r) CBool(r.Cells(5).Value)))
                                          Assert.Equal("SC-SET1", GsSetRef)
                                          Assert.Equal(1500.0, CDbl(f.NGDS_DGV.Item(1, 0).Value))
                                          Assert.Equal("1400", f.SETPRICE_TBX.Text)
                                          f.NCancel_BTN.PerformClick()
                                      End Sub)
               End Sub)
    End Sub

    <Fact>
    Public Sub NoneRowRemovesThePlacedSet()
        Ui.Run(Sub()
                   Install.Start()
                   ' The first opening places the proposed set. In the second opening OK starts
                   ' disabled.
                   Install.OpenWindow(Sub(f) f.NOK_BTN.PerformClick())
                   Install.OpenWindow(Sub(f)
                                          Assert.False(f.NOK_BTN.Enabled)
                                          ' Yes is set as the answer before the click. Clicking
                                          ' the Aucun row then removes the placed set: the placed
                                          ' flag turns False and the set code is emptied.
                                          Ui.Answer = DialogResult.Yes
                                          f.NSETLIST_DGV_CellContentClick(f.NSETLIST_DGV, New DataGridViewCellEventArgs(5, 0))
                                      End Sub)
                   Assert.Contains(Ui.Messages, Function(m) m.StartsWith("Information: Un set a déjà été choisi"))
                   Assert.Equal("False", Install.SceneKey("KeyScnSetIsPlaced"))
                   Assert.Equal("", Install.SceneKey("KeySetCode"))
               End Sub)
    End Sub

    <Fact>
    Public Sub ObjectOfAnUnknownSupplierIsLeftOutAndAMissingCoefficientCountsAsOne()
        Ui.Run(Sub()
                   Install.Start()
                   Dim scene As New Scene()
                   ' Object 1 is given another supplier, and object 4 gets an empty value under
                   ' code 197. The test's name reads these as an unknown supplier and a missing
                   ' coefficient.
                   scene.ObjectSetInfo(0, 1, "Autre 2024", 1)
                   scene.ObjectSetInfo(0, 1, "XXCU", 2)
                   scene.ObjectSetInfo(0, 4, "", 197)
                   Dim kitchenPoints As Double
                   Install.OpenWindow(Sub(f)
                                          kitchenPoints = GdKitchenPointSet
                                          f.NCancel_BTN.PerformClick()
                                      End Sub)
                   ' Only object 2 (500 points) is Schuller furniture.
                   Assert.Equal(500.0, kitchenPoints)
                   ' The missing coefficient comes back as 1, not as an empty string or zero.
                   Assert.Equal("1", GsCoefAAccessorie)
               End Sub)
    End Sub

    <Fact>
    Public Sub OkWithProrataRepricesTheObjects()
        Ui.Run(Sub()
                   Install.Start()
                   Install.OpenWindow(Sub(f)
                                          ' With prorata each object is scaled by 1300 / 2000 =
                                          ' 0.65, so 1000 becomes 650, 500 becomes 325, 400
                                          ' becomes 260 and 100 becomes 65.
                                          f.NPlace_Prorata_RBN.Checked = True
                                          f.NOK_BTN.PerformClick()
                                      End Sub)
                   ' The four objects (1000, 500, 400 and 100 points) now add up to the set's 1300.
                   Assert.Equal({"650", "325", "260", "65"}, {1, 2, 3, 4}.Select(Function(id) Install.ObjectInfo(id, 43)))
                   ' The placed flag and the set price are kept in the scene's custom info, where
                   ' the getters and later openings read them.
                   Assert.Equal("True", Install.SceneKey("KeyScnSetIsPlaced"))
                   Assert.Equal("1300", Install.SceneKey("KeySetPrice"))
               End Sub)
    End Sub

    <Fact>
    Public Sub OkWithDiscountWritesTheQuoteDiscount()
        Ui.Run(Sub()
                   Install.Start()
                   Dim discount As String = ""
                   Install.OpenWindow(Sub(f)
                                          f.NPlace_Discount_RBN.Checked = True
                                          ' The discount box is read before OK. Its 700 equals the
                                          ' objects' 2000 points less the set's 1300.
                                          discount = f.NSETDISCOUNT_TBX.Text
                                          f.NOK_BTN.PerformClick()
                                      End Sub)
                   Assert.Equal("700", discount)
                   Host.SaveScene()
                   ' After saving, the discount is found as value 1 of section Heading0 in the
                   ' scene file, and object 1 keeps its 1000 points, unlike in the prorata case.
                   Assert.Equal(discount, UsefulFunction.INIRead(Install.ScenePath, "Heading0", "1", ""))
                   Assert.Equal("1000", Install.ObjectInfo(1, 43))
                   Assert.Equal("SC-SET2", Install.SceneKey("KeySetCode"))
               End Sub)
    End Sub

    <Fact>
    Public Sub WorktopBoxForImpulsTakesTheWorktopOutOfTheSet()
        Ui.Run(Sub()
                   Install.Start("impuls.ini")
                   ' The open list is switched in space.ini after Start and before the window
                   ' opens, so the window loads that list for this scene.
                   UsefulFunction.INIWrite(Install.SpaceIni, "BlockSets", "Open", "Impuls_Sets.csv")
                   Install.OpenWindow(Sub(f)
                                          Assert.True(f.WTSet_CHB.Visible)
                                          f.WTSet_CHB.Checked = True
                                          ' Ticking the worktop box adds a fifth row to the
                                          ' figures grid for the worktop, and unticking it brings
                                          ' the grid back to four rows.
                                          Assert.Equal(5, f.NGDS_DGV.RowCount)
                                          Assert.Contains("IM-SET1 (proposé)", SetNames(f))
                                          ' The worktop (200 points) is compared with the set's worktop column.
                                          Assert.Equal(1300.0, CDbl(f.NSETLIST_DGV.Item(2, 1).Value))
                                          f.WTSet_CHB.Checked = False
                                          Assert.Equal(4, f.NGDS_DGV.RowCount)
                                          ' Now it counts as furniture: 200 points over the set.
                                          Assert.Equal(1500.0, CDbl(f.NSETLIST_DGV.Item(2, 1).Value))
                                          f.NCancel_BTN.PerformClick()
                                      End Sub)
               End Sub)
    End Sub

    <Fact>
    Public Sub EuroPointsBoxSwitchesTheDisplay()
        Ui.Run(Sub()
                   Install.Start()
                   Install.OpenWindow(Sub(f)
                                          ' Showing points instead of euros formats the money
                                          ' column as points and disables OK. Switching back
                                          ' restores the two-decimal currency format and
                                          ' re-enables OK.
                                          f.EuroPtsDisplay_CHB.Checked = False
                                          Assert.Equal("##,0 Pts", f.NGDS_DGV.Columns("REFSET_COL2_RUB").DefaultCellStyle.Format)
                                          Assert.False(f.NOK_BTN.Enabled)
                                          f.EuroPtsDisplay_CHB.Checked = True
                                          Assert.Equal("C2", f.NGDS_DGV.Columns("REFSET_COL2_RUB").DefaultCellStyle.Format)
                                          Assert.True(f.NOK_BTN.Enabled)
                                          f.NCancel_BTN.PerformClick()
                                      End Sub)
               End Sub)
    End Sub

    <Fact>
    Public Sub PurchaseBoxShowsThePurchasePrice()
        Ui.Run(Sub()
                   Install.Start()
                   Install.OpenWindow(Sub(f)
                                          ' Ticking the purchase box fills Purchase_TBX, here with
                                          ' 1300. The box is unticked again before cancelling.
                                          f.NPurchase_CHB.Checked = True
                                          Assert.Equal("1300", f.Purchase_TBX.Text)
                                          f.NPurchase_CHB.Checked = False
                                          f.NCancel_BTN.PerformClick()
                                      End Sub)
               End Sub)
    End Sub

    <Fact>
    Public Sub OptionBoxWidensTheWindow()
        Ui.Run(Sub()
                   Install.Start()
                   Install.OpenWindow(Sub(f)
                                          Dim width As Integer = f.Width
                                          f.NOption_CHB.Checked = True
                                          ' The expected width is CInt(width * 1.33), so the
                                          ' form's own rounding of the widened size must agree
                                          ' with CInt's.
                                          Assert.Equal(CInt(width * 1.33), f.Width)
                                          f.NOption_CHB.Checked = False
                                          f.NCancel_BTN.PerformClick()
                                      End Sub)
               End Sub)
    End Sub
End Class
