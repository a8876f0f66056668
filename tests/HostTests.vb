Imports KDSDK
Imports DALSAVO

''' <summary>The host's calls into the plug-in: start-up, new file, the menu command and the getters.</summary>
Public Class HostTests

    ''' <summary>
    ''' Install.Start runs OnAppStartAfter with a block from the host. Single() fails unless exactly
    ''' one menu item was registered, and that item must send the host to Plugin.Main in
    ''' DALSAVO.dll.
    ''' </summary>
    <Fact>
    Public Sub OnAppStartAfterRegistersTheMenuItem()
        Ui.Run(Sub()
                   Install.Start()
                   Dim item As HostMenuItem = Host.MenuItems.Single()
                   Assert.Equal("Calcul de prix des sets", item.Caption)
                   Assert.Equal({"DALSAVO.dll", "Plugin", "Main"}, {item.Dll, item.ClassName, item.Method})
               End Sub)
    End Sub

    <Fact>
    Public Sub OnAppStartAfterWithoutSessionShowsTheMessage()
        Ui.Run(Sub()
                   Install.Start()
                   ' Clearing the items left by the first start means any item seen afterwards
                   ' could only come from the second call.
                   Host.MenuItems.Clear()
                   ' A block that the host never handed out gives no session.
                   Assert.True(New Plugin().OnAppStartAfter(12345))
                   ' The plug-in still answers True to the host but registers no menu command, and
                   ' it tells the user through a message that mentions the dongle.
                   Assert.Empty(Host.MenuItems)
                   Assert.Contains(Ui.Messages, Function(m) m.Contains("dongle"))
               End Sub)
    End Sub

    <Fact>
    Public Sub MainFillsThePricingWindowAndCancelWritesNothing()
        Ui.Run(Sub()
                   Install.Start()
                   Dim sets As New List(Of String)
                   Dim furniture As String = ""
                   ' The action runs once the window is shown, and OpenWindow hands back Main's
                   ' own result, which is True here even though the user cancels.
                   Assert.True(Install.OpenWindow(Sub(f)
                                                      Assert.Equal("Schuller_Test.csv", f.NPriceListeChoice_CBX.Text)
                                                      sets.AddRange(SetNames(f))
                                                      ' Column 1 of the first row follows the proposed set
                                                      ' (2000 for SC-SET2) and column 2 holds the scene's
                                                      ' 1500 furniture points. CDbl reads the raw cell
                                                      ' values as numbers, so the grid's display format
                                                      ' plays no part.
                                                      furniture = CDbl(f.NGDS_DGV.Item(1, 0).Value) & " / " & CDbl(f.NGDS_DGV.Item(2, 0).Value)
                                                      f.NCancel_BTN.PerformClick()
                                                  End Sub))
                   ' Sorted by quote; the cheapest quote is proposed.
                   Assert.Equal({"Aucun", "SC-SET2 (proposé)", "SC-SET1", "SC-SET0"}, sets)
                   Assert.Equal("2000 / 1500", furniture)
                   Assert.Empty(Ui.Messages)
                   ' Cancel writes nothing: the placed flag is still empty and object 1 keeps its
                   ' 1000, where the prorata test sees 650 after OK.
                   Assert.Equal("", Install.SceneKey("KeyScnSetIsPlaced"))
                   Assert.Equal("1000", Install.ObjectInfo(1, 43))
               End Sub)
    End Sub

    <Fact>
    Public Sub MainWithoutObjectsShowsTheMessage()
        Ui.Run(Sub()
                   Install.Start("empty.ini")
                   ' Starting from True means the False below can only come from Main reporting
                   ' failure for a scene without objects.
                   Dim result As Boolean = True
                   Install.Entry("Main", result)
                   Assert.False(result)
                   Assert.Contains("Attention: Il n'y a pas d'objet dans la scène.", Ui.Messages)
               End Sub)
    End Sub

    <Fact>
    Public Sub OnFileNewAfterClearsThePlacedSet()
        Ui.Run(Sub()
                   Install.Start()
                   ' Pressing OK at once places the proposed set, which gives the new-file call a
                   ' code and a price to clear.
                   Install.OpenWindow(Sub(f) f.NOK_BTN.PerformClick())
                   Assert.Equal("SC-SET2", Install.SceneKey("KeySetCode"))
                   Dim result As Boolean
                   Install.Entry("OnFileNewAfter", result)
                   Assert.True(result)
                   Assert.Equal("", Install.SceneKey("KeySetCode"))
                   Assert.Equal("", Install.SceneKey("KeySetPrice"))
               End Sub)
    End Sub

    <Fact>
    Public Sub GetSetCodeReportsThePlacedSet()
        Ui.Run(Sub()
                   Install.Start()
                   Assert.Equal("", Install.Entry("GetSetCode"))
                   Install.OpenWindow(Sub(f) f.NOK_BTN.PerformClick())
                   Dim result As Boolean
                   Assert.Equal("SC-SET2", Install.Entry("GetSetCode", result))
                   Assert.True(result)
                   ' The same catalogue under a two-word brand of the accepted list.
                   Host.SaveScene()
                   ' The scene is saved, its text is edited on disk and it is loaded again, so the
                   ' plug-in meets the changed supplier name as the host hands it over.
                   File.WriteAllText(Install.ScenePath, File.ReadAllText(Install.ScenePath).Replace("=Schuller 2024", "=Studio Design 2024"))
                   Host.LoadScene(Install.ScenePath)
                   Assert.Equal("SC-SET2", Install.Entry("GetSetCode"))
               End Sub)
    End Sub

    <Fact>
    Public Sub ValueGettersReportTheSetFigures()
        Ui.Run(Sub()
                   Install.Start()
                   Dim result As Boolean = True
                   ' Before GetSetCode has found a placed set, the getters answer nothing.
                   Assert.Equal("", Install.Entry("GetSetPrice", result))
                   Assert.False(result)
                   ' SC-SET0 has less furniture than the scene: 500 points of plus-value.
                   Install.OpenWindow(Sub(f)
                                          ' Row 3 is SC-SET0 in the quote order, where row 0 is
                                          ' Aucun, and column 5 holds each row's pick box.
                                          f.NSETLIST_DGV_CellContentClick(f.NSETLIST_DGV, New DataGridViewCellEventArgs(5, 3))
                                          f.NOK_BTN.PerformClick()
                                      End Sub)
                   Assert.Equal("SC-SET0", Install.Entry("GetSetCode"))
                   ' Figures come back with a comma and two decimals. The scene's 1500 furniture
                   ' points less the 500 plus-value show that SC-SET0 covers 1000.
                   Assert.Equal("1200,00", Install.Entry("GetSetPrice"))
                   Assert.Equal("1500,00", Install.Entry("GetSetScnKitchenValuePoint"))
                   Assert.Equal("500,00", Install.Entry("GetSetKitchenPlusValuePrice"))
                   ' The kitchen plus-value is given twice, bare and with the euro sign, while the
                   ' appliance getter answers a dash for this set.
                   Assert.Equal("500,00 €", Install.Entry("GetSetKitchenPlusValue"))
                   Assert.Equal("-", Install.Entry("GetSetAppliancePlusValue"))
                   Assert.Equal("Set SC-SET0", Install.Entry("GetSetDiscountText"))
                   Assert.Equal("Set", Install.Entry("GetNameSet"))
               End Sub)
    End Sub
End Class
