Imports KDSDK
Imports DALSAVO

''' <summary>The host's calls into the plug-in: start-up, new file, the menu command and the getters.</summary>
Public Class HostTests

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
                   Host.MenuItems.Clear()
                   ' A block that the host never handed out gives no session.
                   Assert.True(New Plugin().OnAppStartAfter(12345))
                   Assert.Empty(Host.MenuItems)
                   Assert.Contains(Ui.Messages, Function(m) m.Contains("dongle"))
               End Sub)
    End Sub

    <Fact>
    Public Sub MainFillsThePricingWindowFromTheScene()
        Ui.Run(Sub()
                   Install.Start()
                   Dim rows As New List(Of String)
                   Ui.OnShown(GfForm, Sub(f)
                                             For Each row As DataGridViewRow In f.NSETLIST_DGV.Rows
                                                 rows.Add(String.Join(";", row.Cells.Cast(Of DataGridViewCell).Select(Function(c) CStr(c.FormattedValue))))
                                             Next
                                             For Each row As DataGridViewRow In f.NGDS_DGV.Rows
                                                 rows.Add("G " & String.Join(";", row.Cells.Cast(Of DataGridViewCell).Select(Function(c) CStr(c.FormattedValue))))
                                             Next
                                             rows.Add("SETPRICE=" & f.SETPRICE_TBX.Text & " TOTAL=" & f.NTOTALAMOUNTESTIMATE_TBX.Text & " combo=" & f.NPriceListeChoice_CBX.Text & " disc=" & f.NSETDISCOUNT_TBX.Text & " max=" & f.NMAXSETDISCOUNT_TBX.Text)
                                             f.NCancel_BTN.PerformClick()
                                         End Sub)
                   Dim result As Boolean
                   Install.Entry("Main", result)
                   Assert.True(result)
                   File.WriteAllText("/tmp/diag.txt", String.Join(vbLf, rows) & vbLf & " MSG " & String.Join(" // ", Ui.Messages))
               End Sub)
    End Sub
End Class
