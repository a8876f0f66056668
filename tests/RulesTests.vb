Imports KDSDK
Imports DALSAVO

''' <summary>The rules that the jobs rest on.</summary>
Public Class RulesTests

    <Fact>
    Public Sub BestSetIsTheClosestAndATieGoesToTheLowerPrice()
        Ui.Run(Sub()
                   Install.Start()
                   Dim best As New List(Of String)
                   Install.OpenWindow(Sub(f)
                                          ' Scene: furniture 1500, appliances 400, accessories 100 points.
                                          For Each lines As String() In New String()() {
                                              New String() {"FAR_1;5;LAUX;1000;2100;400;100;0;0;0;0;0;68", "OTHER_1;6;LAUX;900;1500;400;100;0;0;0;0;0;68", "NEAR_1;5;LAUX;1400;1600;400;100;0;0;0;0;0;68"},
                                              New String() {"DEAR_1;5;LAUX;1800;2000;400;100;0;0;0;0;0;68", "CHEAP_1;5;LAUX;1200;1000;400;100;0;0;0;0;0;68"},
                                              New String() {"WORSE_1;5;LAUX;1000;1800;400;100;0;0;0;0;0;68", "BETTER_1;5;LAUX;1800;1600;400;100;0;0;0;0;0;68", "TIE_1;5;LAUX;1400;1400;400;100;0;0;0;0;0;68"}}
                                              ' GdDiffSave is reset before each list, so the best
                                              ' difference kept from an earlier list cannot shut
                                              ' out every line of the next one.
                                              GdDiffSave = 100000
                                              ' In the first list NEAR_1 is 100 from 1500 against
                                              ' FAR_1's 600, and OTHER_1, an exact 1500, is passed
                                              ' over because its second field is 6, not the 5
                                              ' asked for. In the second, DEAR_1 and CHEAP_1 are
                                              ' both 500 away, so the 1200 price wins. In the
                                              ' third, BETTER_1 and TIE_1 are both 100 away, and
                                              ' 1400 beats 1800.
                                              GetTheBestSetFromFile(lines, "5", "LAUX", 1, 0, 3, 1500, 4, 400, 5, 100, 6, 0, 7)
                                              best.Add(GsSetRef)
                                          Next
                                          f.NCancel_BTN.PerformClick()
                                      End Sub)
                   Assert.Equal({"NEAR_1", "CHEAP_1", "TIE_1"}, best)
               End Sub)
    End Sub

    <Fact>
    Public Sub NumbersWithADotAreReadWithTheCultureDecimalSeparator()
        Ui.Run(Sub()
                   Install.Start()
                   Dim points As Double
                   Install.OpenWindow(Sub(f)
                                          Dim french As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
                                          ' Under en-US the dot is the decimal separator, so the
                                          ' field 1500.5 must come back as 1500.5 points.
                                          Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-US")
                                          Try
                                              GdDiffSave = 100000
                                              GetTheBestSetFromFile({"DOT_1;5;LAUX;1400;1500.5;400;100;0;0;0;0;0;68"}, "5", "LAUX", 1, 0, 3, 1500, 4, 400, 5, 100, 6, 0, 7)
                                              points = GdAmountPointKitchenSet
                                          Finally
                                              ' The thread's earlier culture is restored in
                                              ' Finally, so the rest of the window run keeps its
                                              ' own number format even if the call throws.
                                              Threading.Thread.CurrentThread.CurrentCulture = french
                                          End Try
                                          f.NCancel_BTN.PerformClick()
                                      End Sub)
                   Assert.Equal(1500.5, points)
               End Sub)
    End Sub

    <Fact>
    Public Sub AccessorySetAboveTheSceneShowsUnusedDiscountAndNoSurcharge()
        Ui.Run(Sub()
                   Install.Start()
                   Dim row As Object() = Nothing
                   Install.OpenWindow(Sub(f)
                                          ' The scene has 100 accessory points; this set covers 150.
                                          GdAmountPointAccessorieSet = 150
                                          DisplayValue(GiSessionId, GsSetRef, GsSetPrice, GdDiffSave, GetCoefABrut(), GetCoefANetAcc(), GetCoefANetApp(), GetCoefCVente())
                                          row = {f.GDS_DGV.Item(3, 2).Value, f.GDS_DGV.Item(4, 2).Value, GdSupplementAccessorie}
                                          f.NCancel_BTN.PerformClick()
                                      End Sub)
                   Assert.Equal(New Object() {50.0, 0.0, -50.0}, row)
               End Sub)
    End Sub

    <Fact>
    Public Sub SetCodeIsCutAtTheFirstUnderscoreOrSpace()
        Ui.Run(Sub()
                   Install.Start()
                   Dim codes As New List(Of String)
                   For Each stored As String In {"AB-1_X Y", "AB-2 X_Y", "AB3"}
                       ' Call is needed to invoke a method on a New expression as a statement.
                       ' Each stored code is cut before its first underscore or space, so AB-1_X Y
                       ' gives AB-1 and AB-2 X_Y gives AB-2.
                       Call New Scene().SceneSetCustomInfo(0, stored, "KeySetCode")
                       codes.Add(Install.Entry("GetSetCode"))
                   Next
                   Assert.Equal({"AB-1", "AB-2", "AB3"}, codes)
               End Sub)
    End Sub

    <Fact>
    Public Sub GettersPassBlanksAndGiveNumbersInTheDanishFormat()
        Ui.Run(Sub()
                   Install.Start()
                   Dim scene As New Scene()
                   scene.SceneSetCustomInfo(0, "SC-SET1", "KeySetCode")
                   ' GetSetCode runs first because the value getters answer nothing until it has
                   ' found a placed set.
                   Install.Entry("GetSetCode")
                   Dim prices As New List(Of String)
                   For Each stored As String In {"", "-", " ", "1234,5"}
                       scene.SceneSetCustomInfo(0, stored, "KeySetPrice")
                       prices.Add(Install.Entry("GetSetPrice"))
                   Next
                   ' An empty string, a dash and a space pass through unchanged, while a number is
                   ' rewritten with two decimals after a comma.
                   Assert.Equal({"", "-", " ", "1234,50"}, prices)
                   scene.SceneSetCustomInfo(0, "7", "KeySetWorkTopPlusValue")
                   ' The worktop plus-value comes with a leading slash separator and the euro
                   ' sign.
                   Assert.Equal(" / 7,00 €", Install.Entry("GetSetWorkTopPlusValue"))
                   ' A value under the key's old name is moved to the new one.
                   scene.SceneSetCustomInfo(0, "12,5", "KeySetKitchenPlusValue")
                   ' The getter formats the moved value as 12,50 €, while the new key keeps the
                   ' stored text 12,5.
                   Assert.Equal("12,50 €", Install.Entry("GetSetKitchenPlusValue"))
                   Assert.Equal("12,5", Install.SceneKey("KeySetFurniturePlusValue"))
                   Assert.Equal("", Install.SceneKey("KeySetKitchenPlusValue"))
               End Sub)
    End Sub

    <Fact>
    Public Sub ReopeningRestoresThePlacedSetAndMovesLegacyKeys()
        Ui.Run(Sub()
                   Install.Start()
                   Install.OpenWindow(Sub(f) f.NOK_BTN.PerformClick())
                   ' A scene saved by an older version keeps the price group under its old name.
                   Dim scene As New Scene()
                   ' The group is copied to the legacy key GsGP, and the current key is blanked by
                   ' writing Nothing.
                   scene.SceneSetCustomInfo(0, Install.SceneKey("KeyScnSetPriceGroup"), "GsGP")
                   scene.SceneSetCustomInfo(0, Nothing, "KeyScnSetPriceGroup")
                   Dim restored As String = ""
                   Install.OpenWindow(Sub(f)
                                          restored = GsSetRef & " " & GsGP & " " & f.SETPRICE_TBX.Text
                                          f.NCancel_BTN.PerformClick()
                                      End Sub)
                   ' Reopening brings back the set, its price group 5 and its price 1300. It also
                   ' moves the group back to KeyScnSetPriceGroup and empties GsGP.
                   Assert.Equal("SC-SET2 5 1300", restored)
                   Assert.Equal("5", Install.SceneKey("KeyScnSetPriceGroup"))
                   Assert.Equal("", Install.SceneKey("GsGP"))
               End Sub)
    End Sub

    <Fact>
    Public Sub PriceListWithoutThirteenColumnsIsRefused()
        Ui.Run(Sub()
                   Install.Start()
                   UsefulFunction.INIWrite(Install.SpaceIni, "BlockSets", "Open", "Bad_Sets.csv")
                   ' The first open-file dialog is primed to return no file.
                   Ui.OnFileDialog(GfForm.OpenFileDialog1, Nothing)
                   Install.OpenWindow(Sub(f) f.NCancel_BTN.PerformClick())
                   Assert.Contains(Ui.Messages, Function(m) m.StartsWith("Information: Format du fichier incorrect."))
               End Sub)
    End Sub

    <Fact>
    Public Sub IniValuesAreWrittenReadAndDeletedByName()
        Ui.Run(Sub()
                   Dim file As String = Path.Combine(Install.Folder, "rules.ini")
                   ' The file is deleted first, so the test starts without rules.ini. IO.File is
                   ' spelled out because the local named file hides the File class in
                   ' case-insensitive VB.
                   IO.File.Delete(file)
                   UsefulFunction.INIWrite(file, "BlockSets", "Open", "Liste_é.csv")
                   UsefulFunction.INIWrite(file, "BlockSets", "Translate", "1")
                   ' Section and key match regardless of case, and the accented value comes back
                   ' unchanged.
                   Assert.Equal("Liste_é.csv", UsefulFunction.INIRead(file, "blocksets", "OPEN", Nothing))
                   ' A missing key returns the default passed in.
                   Assert.Equal("0", UsefulFunction.INIRead(file, "BlockSets", "Missing", "0"))
                   ' INIDel removes only the named key, so Translate keeps its value, and reading
                   ' the deleted key with a Nothing default gives an empty string.
                   UsefulFunction.INIDel(file, "BlockSets", "Open")
                   Assert.Equal("", UsefulFunction.INIRead(file, "BlockSets", "Open", Nothing))
                   Assert.Equal("1", UsefulFunction.INIRead(file, "BlockSets", "Translate", Nothing))
               End Sub)
    End Sub
End Class
