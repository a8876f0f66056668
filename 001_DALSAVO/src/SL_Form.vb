Imports System.Windows.Forms
Imports System.IO
''' <summary>
''' Form that lists the available sets and lets the user pick one. On load it reads the set CSV and
''' passes its lines, with four coefficients, to LoadSetListInForm to fill SETLIST_DGV. While the
''' form is open, mouse clicks, double-clicks and keyboard selection changes keep GiRowChg (the grid
''' row) and GiRowChgSel (the hidden index) in step with the selected row. OK hands the same line
''' array to ChangeSetRefAndValue. OK and Cancel both reset the two globals to 0 and close the form.
''' </summary>
Public Class SL_Form

    ''' <summary>
    ''' Filled once in Load and read again in OK, so ChangeSetRefAndValue sees the same lines that
    ''' filled the grid.
    ''' </summary>
    Dim sCSVtextFile As String() = Nothing

    Private Sub SL_Form_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' The path joins the two globals with a backslash and reads the file as UTF-7; any
            ' exception, such as a missing file, goes to the Catch.
            sCSVtextFile = File.ReadAllLines(GsInSituPath & "\" & GsFileNameSetCsv, System.Text.Encoding.UTF7)

        Catch ex As Exception
            ' The message is chosen by the GLanguage code; any code not listed falls through to
            ' the English text.
            If (GLanguage = "FRA") Then
                MessageBox.Show("Un fichier Data est manquant." & vbNewLine & "Le calcul est impossible.(1)", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ElseIf (GLanguage = "ESP") Then
                MessageBox.Show("Un archivo de datos no se encuentra." & vbNewLine & "El cálculo es imposible.(1)", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ElseIf (GLanguage = "ENG") Then
                MessageBox.Show("A Data file is missing." & vbNewLine & "The calculation is impossible.(1)", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ElseIf (GLanguage = "DEU") Then
                MessageBox.Show("Eine Datendatei fehlt." & vbNewLine & "Die Berechnung ist unmöglich.(1)", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ElseIf (GLanguage = "HUN") Then
                MessageBox.Show("Az adatfájl hiányzik." & vbNewLine & "A számítás nem lehetséges.(1)", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ElseIf (GLanguage = "ROM") Then
                MessageBox.Show("Un fişier de date lipseşte." & vbNewLine & "Nu este posibil calcululo.(1)", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else 'Par default en ENG
                MessageBox.Show("A Data file is missing." & vbNewLine & "The calculation is impossible.(1)", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End Try

        ' Resetting before the load means an empty grid leaves both values at 0 rather than values
        ' from an earlier opening.
        GiRowChg = 0
        GiRowChgSel = 0
        ' If the read failed, sCSVtextFile is still Nothing here, because the Catch only shows a
        ' message.
        LoadSetListInForm(sCSVtextFile, GetCoefABrut(), GetCoefANetAcc(), GetCoefANetApp(), GetCoefCVente())

        ' SelectedRows(0) is read only when the grid has rows.
        If (SETLIST_DGV.RowCount > 0) Then
            GiRowChg = SETLIST_DGV.SelectedRows(0).Index
            ' Column 3 is the hidden INDEX_COL. GiRowChgSel takes its stored value, while GiRowChg
            ' is only the grid row position.
            GiRowChgSel = SETLIST_DGV(3, GiRowChg).Value
        End If
    End Sub

    ''' <summary>
    ''' Cancel clears the selection without calling ChangeSetRefAndValue, so no set is applied.
    ''' </summary>
    Private Sub CancelSetList_BTN_Click(sender As Object, e As EventArgs) Handles CancelSetList_BTN.Click
        GiRowChg = 0
        GiRowChgSel = 0
        Me.Close()
    End Sub

    Private Sub OkSetList_BTN_Click(sender As Object, e As EventArgs) Handles OkSetList_BTN.Click
        ChangeSetRefAndValue(sCSVtextFile)
        ' The globals are reset after the swap, so the next opening starts from row 0.
        GiRowChg = 0
        GiRowChgSel = 0
        Me.Close()
    End Sub

    Private Sub SETLIST_DGV_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles SETLIST_DGV.CellDoubleClick
        GiRowChg = SETLIST_DGV.SelectedRows(0).Index
        GiRowChgSel = SETLIST_DGV(3, GiRowChg).Value
        ' The row is recorded before confirming, so ChangeSetRefAndValue uses the double-clicked
        ' set.
        OkSetList_BTN.PerformClick()
    End Sub

    ''' <summary>
    ''' A single click updates both values, so a later OK applies the clicked row.
    ''' </summary>
    Private Sub SETLIST_DGV_CellMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles SETLIST_DGV.CellMouseClick
        GiRowChg = SETLIST_DGV.SelectedRows(0).Index
        GiRowChgSel = SETLIST_DGV(3, GiRowChg).Value
    End Sub

    ''' <summary>
    ''' Any exception, for example when there is no current or selected row, is swallowed and leaves
    ''' the previous values unchanged.
    ''' </summary>
    Private Sub SETLIST_DGV_SelectionChanged(sender As Object, e As EventArgs) Handles SETLIST_DGV.SelectionChanged
        Try
            ' si on change de ligne avec les flêches du clavier
            If (SETLIST_DGV.CurrentRow.Selected = False) Then
                Return
            End If

            GiRowChg = SETLIST_DGV.SelectedRows(0).Index
            GiRowChgSel = SETLIST_DGV(3, GiRowChg).Value
        Catch ex As Exception
            Return
        End Try
    End Sub
End Class
