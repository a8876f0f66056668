Imports KDSDK
Imports DALSAVO

''' <summary>The configuration dialog (Sg_Form) and the translation editor, opened from the pricing window.</summary>
Public Class SettingsTests

    ''' <summary>
    ''' Returns the third cell of the first set-list row whose first cell starts with the name.
    ''' First throws when no row matches, which fails the test. Because the match is a prefix,
    ''' "SC-SET1" would also match a row labelled "SC-SET1 (proposé)".
    ''' </summary>
    Private Shared Function SetQuote(f As M_Form, name As String) As Double
        Return CDbl(f.NSETLIST_DGV.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(0).Value).StartsWith(name)).Cells(2).Value)
    End Function

    <Fact>
    Public Sub ConfigurationOkSavesTheSettingsAndRepricesTheList()
        ' The whole test body runs on the window thread through Ui.Run, which rethrows any failure
        ' caught inside a shown window.
        Ui.Run(Sub()
                   Install.Start()
                   Dim reopened As String = ""
                   Install.OpenWindow(Sub(f)
                                          ' The handler is registered before the click that shows
                                          ' the dialog because showing it is modal: the typed
                                          ' values and the OK click run once it is shown, and the
                                          ' click below returns only after OK closes it.
                                          Ui.OnShown(GfSGForm, Sub(s)
                                                                   s.CoefVenteSet_TBX.Text = "1,5"
                                                                   s.RemNet_TBX.Text = "10"
                                                                   s.SetBest_RBN.Checked = True
                                                                   s.OkSetting_BTN.PerformClick()
                                                               End Sub)
                                          f.NConfig_BTN.PerformClick()
                                          ' 1300 x (1,5 - 10 % of 1,5)
                                          Assert.Equal(1755.0, SetQuote(f, "SC-SET2"))
                                          ' Choosing the best-set option marks SC-SET1 as proposed
                                          ' in the third row of the list.
                                          Assert.Equal("SC-SET1 (proposé)", f.NSETLIST_DGV.Item(0, 2).Value)
                                          ' The dialog is opened a second time only to read back
                                          ' what it loads from the saved settings, then cancelled
                                          ' so nothing more is written.
                                          Ui.OnShown(GfSGForm, Sub(s)
                                                                   ' Concatenating the Boolean Checked value gives
                                                                   ' "True", which the assertion after the window
                                                                   ' closes compares against.
                                                                   reopened = s.CoefVenteSet_TBX.Text & " " & s.RemNet_TBX.Text & " " & s.SetBest_RBN.Checked
                                                                   s.CancelSetting_BTN.PerformClick()
                                                               End Sub)
                                          f.NConfig_BTN.PerformClick()
                                          f.NCancel_BTN.PerformClick()
                                      End Sub)
                   Assert.Equal("1,5 10 True", reopened)
                   ' The stored values keep the text as typed, with a decimal comma, and the radio
                   ' button is stored as "True".
                   Assert.Equal("1,5", Install.SpaceValue("SchullerTestCoeffVenteSet"))
                   Assert.Equal("10", Install.SpaceValue("SchullerTestRemNetPourcent"))
                   Assert.Equal("True", Install.SpaceValue("DefaultSelectionBestSet"))
               End Sub)
    End Sub

    <Fact>
    Public Sub ConfigurationCancelKeepsTheSettings()
        Ui.Run(Sub()
                   Install.Start()
                   Install.OpenWindow(Sub(f)
                                          Ui.OnShown(GfSGForm, Sub(s)
                                                                   s.CoefVenteSet_TBX.Text = "2"
                                                                   s.CancelSetting_BTN.PerformClick()
                                                               End Sub)
                                          f.NConfig_BTN.PerformClick()
                                          ' Cancel brings the coefficient box back to "1". The
                                          ' price stays at 1300, the base that the 1755 in the
                                          ' other test is computed from.
                                          Assert.Equal("1", GfSGForm.CoefVenteSet_TBX.Text)
                                          Assert.Equal(1300.0, SetQuote(f, "SC-SET2"))
                                          f.NCancel_BTN.PerformClick()
                                      End Sub)
                   ' After Cancel the stored coefficient is still the empty value it had when the
                   ' test started.
                   Assert.Equal("", Install.SpaceValue("SchullerTestCoeffVenteSet"))
               End Sub)
    End Sub

    <Fact>
    Public Sub TranslationEditorSavesATranslationThatTheWindowThenShows()
        Dim translations As String = Path.Combine(Install.Folder, "DALSAVO_Translate.csv")
        ' The shipped file is kept so the Finally block can restore it even when an assertion
        ' fails.
        Dim shipped As String = File.ReadAllText(translations)
        ' A last line with fewer fields than the others.
        File.AppendAllText(translations, "Short_LAB;Court" & Environment.NewLine)
        Try
            Ui.Run(Sub()
                       Install.Start()
                       Dim sources As String = Path.GetFullPath(Path.Combine(Install.Folder, "..", "..", "..", "..", "001_DALSAVO", "src"))
                       ' These INI entries are written before the window opens so that it shows
                       ' the translate button. They point the editor at both designer files, which
                       ' is why rows of both forms, NConfig_BTN and CoefVenteSet_LAB, are
                       ' expected.
                       UsefulFunction.INIWrite(Install.SpaceIni, "BlockSets", "Translate", "1")
                       UsefulFunction.INIWrite(Install.SpaceIni, "BlockSets", "TranslateMainForm", Path.Combine(sources, "M_Form.Designer.vb"))
                       UsefulFunction.INIWrite(Install.SpaceIni, "BlockSets", "TranslateSettingForm", Path.Combine(sources, "Sg_Form.Designer.vb"))
                       Install.OpenWindow(Sub(f)
                                              Assert.True(f.Translate_BTN.Visible)
                                              Ui.OnShown(GfTslForm, Sub(t)
                                                                        Dim row As DataGridViewRow = t.Translate_DGV.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(0).Value) = "NConfig_BTN")
                                                                        Assert.Equal("Configuration", row.Cells(COL_DGV_LNG_FRA).Value)
                                                                        Assert.Contains(t.Translate_DGV.Rows.Cast(Of DataGridViewRow), Function(r) CStr(r.Cells(0).Value) = "CoefVenteSet_LAB")
                                                                        ' Only the English cell is edited. The French text
                                                                        ' must survive the save, as the check on the CSV
                                                                        ' line "NConfig_BTN;Configuration;Settings;" shows.
                                                                        row.Cells(COL_DGV_LNG_ENG).Value = "Settings"
                                                                        t.SaveTranslate_BTN.PerformClick()
                                                                        t.CloseTranslate_BTN.PerformClick()
                                                                    End Sub)
                                              f.Translate_BTN.PerformClick()
                                              f.NCancel_BTN.PerformClick()
                                          End Sub)
                       Assert.Contains(File.ReadAllLines(translations), Function(l) l.StartsWith("NConfig_BTN;Configuration;Settings;"))

                       ' The host's language is now English.
                       File.WriteAllText(Install.ScenePath, File.ReadAllText(Install.ScenePath).Replace("Language=FRA", "Language=ENG"))
                       ' Reloading the scene and rerunning the start-up callback makes the plug-in
                       ' read the new language. Only then does a newly opened window show the
                       ' English caption from the saved CSV.
                       Host.LoadScene(Install.ScenePath)
                       Install.Plugin.OnAppStartAfter(Host.NewCallBlock())
                       Dim caption As String = ""
                       Install.OpenWindow(Sub(f)
                                              caption = f.NConfig_BTN.Text
                                              f.NCancel_BTN.PerformClick()
                                          End Sub)
                       Assert.Equal("Settings", caption)
                   End Sub)
        Finally
            ' Restoring the shipped text also removes the short line appended before the test.
            File.WriteAllText(translations, shipped)
        End Try
    End Sub
End Class
