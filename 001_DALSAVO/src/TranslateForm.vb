' On load, runs two imported grid routines in a fixed order; the save button calls another
' imported routine, and the close button closes the form.
Imports DALSAVO.TranslateFunction

Public Class TranslateForm

    Private Sub TranslateForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        LoadTextInDGV()
        GenerateTranslateTextInDGV()
    End Sub

    Private Sub CloseTranslate_BTN_Click(sender As Object, e As EventArgs) Handles CloseTranslate_BTN.Click
        Me.Close()
    End Sub


    Private Sub SaveTranslate_BTN_Click(sender As Object, e As EventArgs) Handles SaveTranslate_BTN.Click
        SaveTextDGVinCSV()
    End Sub
End Class
