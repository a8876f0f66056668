' Builds and applies a translation table for the user interface. The table lives in the grid
' Translate_DGV on GfTslForm: COL_DGV_LNG_OTT holds control names, COL_DGV_LNG_FRA holds the text
' read from the designer files, and further columns hold other languages.
' GenerateTranslateTextInDGV adds rows found in two designer source files. LoadTextInDGV refills
' the grid from a semicolon-separated file under GsInSituPath, and SaveTextDGVinCSV writes it back
' in the same layout. AttributeLngToOtt then sets control texts on GfForm and GfSGForm from column
' GColForTranslate, and AttributeLngToOttInDGV handles grid column headers. With Option Compare
' Text, string comparisons written with = and <> in this module ignore case.
Option Compare Text

Module TranslateFunction
    ''' <summary>
    ''' Splits a qualified designer name such as Me.Button1.Text into its parts, of which element 1
    ''' is taken as the control name.
    ''' </summary>
    Const SEPARATOR_POINT = "."
    ''' <summary>
    ''' Field separator of the translation file, used for splitting on load and joining on save, so
    ''' a cell whose text contains it gains an extra field on the next load.
    ''' </summary>
    Const SEPARATOR_POINT_VIRGULE = ";"
    ''' <summary>
    ''' A value starting with this character is skipped by GenerateTranslateTextInDGV rather than
    ''' entered as text.
    ''' </summary>
    Const UNDER_SCORE = "_"

    ''' <summary>
    ''' Default paths to the designer source files read by GenerateTranslateTextInDGV. The keys
    ''' TranslateMainForm and TranslateSettingForm of space.ini's [BlockSets] section point them at
    ''' this machine's M_Form.Designer.vb and Sg_Form.Designer.vb.
    ''' </summary>
    Dim sPathFileTextMainForm As String = "C:\Visual Studio 2012\Projects\TTCalculDesPrixDeSets_GENERIQUE\DalsaVo\MainForm.Designer.vb"
    Dim sPathFileTextSettingForm As String = "C:\Visual Studio 2012\Projects\TTCalculDesPrixDeSets_GENERIQUE\DalsaVo\SettingForm.Designer.vb"
    ''' <summary>
    ''' Appended directly to GsInSituPath by both load and save, so the leading backslash supplies
    ''' the separator between folder and file name.
    ''' </summary>
    Dim sTranslateFileName As String = "\DALSAVO_Translate.csv"
    ''' <summary>
    ''' Shared flag for the duplicate check in GenerateTranslateTextInDGV. It is set when a name is
    ''' already in the grid and cleared again in the same pass, so the check for each name starts at
    ''' False.
    ''' </summary>
    Dim bExistTxt As Boolean = False
    ''' <summary>
    ''' Parallel to sListObjectToTranslate: the text at index k belongs to the name at index k.
    ''' GenerateTranslateTextInDGV fills both lists, while LoadTextInDGV clears both but refills
    ''' only the names.
    ''' </summary>
    Dim sListTxtMainForm As New List(Of String)
    ''' <summary>
    ''' Control names found in the designer files, or the first field of each line when loaded from
    ''' the translation file.
    ''' </summary>
    Dim sListObjectToTranslate As New List(Of String)
    ''' <summary>
    ''' The fields of the last line that LoadTextInDGV read.
    ''' </summary>
    Dim sLTxt() As String = {}


    ''' <summary>
    ''' Reads both designer files and collects every literal .Text or .HeaderText assignment with
    ''' its control name. It then appends a row to Translate_DGV for each name the name column does
    ''' not already hold. Rows already present, including their translations, are left unchanged.
    ''' </summary>
    Public Sub GenerateTranslateTextInDGV()
        Dim sALine As String = ""
        Dim sFileMainForm() As String = {}
        Dim sFileSettingForm() As String = {}
        Dim sllFile As New List(Of String)
        Dim sTextBegin As String = ".Text = "
        Dim sHeaderTextBegin As String = ".HeaderText = "
        Dim sLineSplitted() As String
        Dim sName() As String

        'Lecture des fichiers texte
        sFileMainForm = System.IO.File.ReadAllLines(INIRead(SpaceIni.PathName.Dir, "BlockSets", "TranslateMainForm", sPathFileTextMainForm))
        ' Both designer files must exist at these paths, or ReadAllLines throws before the grid is
        ' touched.
        sFileSettingForm = System.IO.File.ReadAllLines(INIRead(SpaceIni.PathName.Dir, "BlockSets", "TranslateSettingForm", sPathFileTextSettingForm))

        'Concaténation des fichiers
        sllFile.Clear()
        ' Main form lines come first, so when both files assign the same control name, the main
        ' form's text is the one kept, because IndexOf below returns the first match.
        sllFile.AddRange(sFileMainForm)
        sllFile.AddRange(sFileSettingForm)

        'Lecture de chaque ligne des fichiers
        'Extraction des .Text = "...."
        sListTxtMainForm.Clear()
        ' Both lists are rebuilt from scratch on each call, so names from an earlier load or scan
        ' do not linger in them.
        sListObjectToTranslate.Clear()
        For Each sALine In sllFile
            ' Contains is a String method and stays case-sensitive despite Option Compare Text.
            ' Example: the line Me.Button1.Text = "Calculer" splits on the spaced equals sign into
            ' Me.Button1.Text (once spaces are removed) and the quoted Calculer. Splitting the
            ' left part on the point gives Button1 as element 1. Only the piece between the first
            ' and second spaced equals sign is kept as the text.
            If sALine.Contains(sTextBegin) Or sALine.Contains(sHeaderTextBegin) Then
                'On récupère la partie de droite
                sLineSplitted = Split(sALine, " = ")
                'On enleve les caractères spéciaux
                sLineSplitted(0) = Replace(sLineSplitted(0), Chr(32), "")
                'On récupère le nom
                sName = Split(sLineSplitted(0), SEPARATOR_POINT)
                ' Chr(34) is the double quote, so the literal's delimiters and any doubled quotes
                ' inside it are all removed. After this, a value starting with the underscore is
                ' skipped. So is a value that IsNumeric accepts, such as 12 or 3.5, or that is a
                ' lone -, + or = sign. Only word-like texts reach the lists.
                sLineSplitted(1) = Replace(sLineSplitted(1), Chr(34), "")
                'Si on ne commence pas par _
                If (Left(sLineSplitted(1), 1) <> UNDER_SCORE) Then
                    'Si le txt n'est pas un chiffre ou un signe
                    If (Not IsNumeric(sLineSplitted(1)) And
                        sLineSplitted(1) <> "-" And
                        sLineSplitted(1) <> "+" And
                        sLineSplitted(1) <> "=") Then
                        'Nom du control
                        sListObjectToTranslate.Add(sName(1))
                        'txt
                        sListTxtMainForm.Add(sLineSplitted(1))
                    End If
                End If
            End If
        Next

        'Ajout dans la DGV des nouvelles cellules
        For Each sTxt As String In sListObjectToTranslate
            ' Linear search of the name column for each collected name, so N names against R
            ' existing rows cost N times R cell reads.
            For i = 0 To GfTslForm.Translate_DGV.RowCount - 1
                ' Value is an Object, so the comparison is late-bound, and under Option Compare
                ' Text Button1 and BUTTON1 count as the same name.
                If (GfTslForm.Translate_DGV.Item(COL_DGV_LNG_OTT, i).Value = sTxt) Then
                    bExistTxt = True
                    Exit For
                End If
            Next
            'Si n'existe pas dans le tableau DGV existante
            If (bExistTxt = False) Then
                ' One empty row is appended and then addressed as RowCount - 1 to receive the name
                ' and its text, the text being fetched by the first index of that name in the
                ' collected list.
                GfTslForm.Translate_DGV.Rows.Add(1)
                'Control to Translate
                GfTslForm.Translate_DGV.Item(COL_DGV_LNG_OTT, GfTslForm.Translate_DGV.RowCount - 1).Value = sTxt
                'Txt to translate
                GfTslForm.Translate_DGV.Item(COL_DGV_LNG_FRA, GfTslForm.Translate_DGV.RowCount - 1).Value = sListTxtMainForm(sListObjectToTranslate.IndexOf(sTxt))
            Else
                ' Reset here because the flag lives at module level; without it, every name after
                ' the first match would be treated as already present.
                bExistTxt = False
            End If
        Next

    End Sub

    ''' <summary>
    ''' Replaces the grid's contents with the translation file. Each line becomes one row, with its
    ''' semicolon-separated fields filling columns from 0 in order, and its first field is added to
    ''' the name list. Afterwards the texts are applied to the forms at once.
    ''' </summary>
    Public Sub LoadTextInDGV()
        Dim i As Integer
        Dim j As Integer
        Dim nCount As Integer
        Dim sAllLines() As String = {}

        j = 0

        ' sListTxtMainForm is only cleared here; the loaded texts live in the grid, not in this
        ' list.
        sListTxtMainForm.Clear()
        sListObjectToTranslate.Clear()

        ' A missing file leaves the grid untouched but both lists already emptied.
        If (IO.File.Exists(GsInSituPath & sTranslateFileName)) Then

            sAllLines = {}
            sAllLines = System.IO.File.ReadAllLines(GsInSituPath & sTranslateFileName)

            nCount = sAllLines.Count
            ' Sizing the grid to the line count up front lets each line write straight into row j
            ' without adding rows. Example: a file of 40 lines gives rows 0 to 39.
            GfTslForm.Translate_DGV.RowCount = nCount

            For Each sALine In sAllLines
                'Découpage de la ligne
                sLTxt = Split(sALine, SEPARATOR_POINT_VIRGULE)

                'Ajout dans la Grille et liste
                For i = 0 To sLTxt.Count - 1
                    ' Field i goes to column i, so the file's field order must match the grid's
                    ' column order. Field 0 is also the value recorded as the control name below.
                    GfTslForm.Translate_DGV.Item(i, j).Value = sLTxt(i)
                Next
                sListObjectToTranslate.Add(sLTxt(0))
                ' j counts the lines processed and is the row the next line is written to.
                j = j + 1

                'Control si plus de lignes que de données
                If (j > nCount) Then
                    ' The warning text is chosen by the language code in GLanguage; any code other
                    ' than the listed ones gets the English text.
                    If (GLanguage = "FRA") Then
                        MessageBox.Show("Nombres de lignes insuffisantes." & vbNewLine & j & " > " & nCount, "Attention", MessageBoxButtons.OK)
                    ElseIf (GLanguage = "ESP") Then
                        MessageBox.Show("Número de líneas insuficiente." & vbNewLine & j & " > " & nCount, "Atención", MessageBoxButtons.OK)
                    ElseIf (GLanguage = "ENG") Then
                        MessageBox.Show("Not enough lines." & vbNewLine & j & " > " & nCount, "Warning", MessageBoxButtons.OK)
                    ElseIf (GLanguage = "DEU") Then
                        MessageBox.Show("Nicht genug Linien." & vbNewLine & j & " > " & nCount, "Attention", MessageBoxButtons.OK)
                    ElseIf (GLanguage = "HUN") Then
                        MessageBox.Show("Nincs elegendő sor." & vbNewLine & j & " > " & nCount, "Figyelem", MessageBoxButtons.OK)
                    ElseIf (GLanguage = "ROM") Then
                        MessageBox.Show("Număr insuficient de rânduri." & vbNewLine & j & " > " & nCount, "Atenţie", MessageBoxButtons.OK)
                    Else
                        MessageBox.Show("Not enough lines" & vbNewLine & j & " > " & nCount, "Warning", MessageBoxButtons.OK)
                    End If

                    Exit For
                End If
            Next

            ' Row 0, holding the file's first line, is hidden rather than removed. It stays in the
            ' grid, so SaveTextDGVinCSV writes it back as the first line.
            GfTslForm.Translate_DGV.Rows(0).Visible = False

            ' Applies the freshly loaded texts right away; AttributeLngToOtt reads the grid, not
            ' the lists, so it depends only on the rows just written.
            AttributeLngToOtt()

        End If

    End Sub

    ''' <summary>
    ''' Writes each grid row, hidden ones included, as one line of cells joined by the semicolon,
    ''' and replaces the translation file under GsInSituPath.
    ''' </summary>
    Public Sub SaveTextDGVinCSV()
        Dim sLine As String
        Dim sLLines As New List(Of String)

        sLLines.Clear()

        ' Every column of the grid is written, so a save keeps all languages even when the file
        ' was never loaded or its last line had fewer fields.
        For j = 0 To GfTslForm.Translate_DGV.RowCount - 1
            ' Starting from Nothing works because concatenating Nothing treats it as an empty
            ' string, and an empty cell likewise adds nothing between its separators.
            sLine = Nothing
            'Récupère ligne par ligne
            For i = 0 To GfTslForm.Translate_DGV.ColumnCount - 1

                sLine = sLine & GfTslForm.Translate_DGV.Item(i, j).Value & SEPARATOR_POINT_VIRGULE

            Next
            ' Drops the separator added after the last cell. Example: cells Button1, Calculer and
            ' Calculate build Button1;Calculer;Calculate; and leave Button1;Calculer;Calculate.
            sLine = Left(sLine, sLine.Length - 1)
            'Ajout à la liste
            sLLines.Add(sLine)
        Next

        'Enregistrement des données obtenust vers la plage de cellules choisie au format CSV
        Using writer As New System.IO.StreamWriter(GsInSituPath & sTranslateFileName, False, System.Text.Encoding.UTF8)

            ' The False argument to the StreamWriter truncates any existing file, and
            ' Encoding.UTF8 writes a byte order mark first. The Using block closes the file even
            ' if a write throws.
            For i = 0 To sLLines.Count - 1
                writer.WriteLine(sLLines(i))
            Next

        End Using

    End Sub

    ''' <summary>
    ''' Sets the Text of each control whose name equals a name in the grid, taking the text from
    ''' column GColForTranslate, first on GfForm and then on GfSGForm. Controls are visited down to
    ''' six levels of nesting below each form; deeper ones are not reached. On GfForm, a control
    ''' whose name ends in _DGV, _SET or _RUB is instead passed to AttributeLngToOttInDGV once per
    ''' grid row, and its own Text is never set.
    ''' </summary>
    Public Sub AttributeLngToOtt()
        Dim sOtt As String = ""

        ' Every grid row is compared for every control, so the work grows as controls times rows,
        ' and a name matching several rows ends with the text of the last one.
        For Each control As System.Windows.Forms.Control In GfForm.Controls
            For i = 0 To GfTslForm.Translate_DGV.RowCount - 1
                ' The hidden row 0 is scanned like any other row.
                sOtt = GfTslForm.Translate_DGV.Item(COL_DGV_LNG_OTT, i).Value
                'Control MainForm
                'Si DGV ....
                If (control.Name.EndsWith("_DGV") Or
                    control.Name.EndsWith("_SET") Or
                    control.Name.EndsWith("_RUB")) Then
                    ' Exceptions are swallowed, so the walk carries on when a control with one of
                    ' these suffixes cannot be passed as a DataGridView or the header update
                    ' fails; that row then simply has no effect.
                    Try
                        AttributeLngToOttInDGV(sOtt, control, i)
                    Catch ex As Exception
                    End Try
                    ' Continue For moves to the next grid row, skipping the name test. EndsWith is
                    ' not affected by Option Compare Text, so the suffix test is case-sensitive
                    ' while the name test below is not.
                    Continue For
                End If
                'Si Control 
                If (control.Name = sOtt) Then
                    ' A control whose name matches no row keeps its current text.
                    control.Text = GfTslForm.Translate_DGV.Item(GColForTranslate, i).Value
                End If
            Next
            'Control dans les Groupbox ou Panel
            If (control.HasChildren) Then
                ' The same checks repeat for the children of any control that has them, such as a
                ' GroupBox or Panel, with each nested level adding one more copy of the loop.
                For Each control2 As System.Windows.Forms.Control In control.Controls
                    For i = 0 To GfTslForm.Translate_DGV.RowCount - 1
                        sOtt = GfTslForm.Translate_DGV.Item(COL_DGV_LNG_OTT, i).Value
                        'Control MainForm
                        'Si DGV ....
                        If (control2.Name.EndsWith("_DGV") Or
                            control2.Name.EndsWith("_SET") Or
                            control2.Name.EndsWith("_RUB")) Then
                            Try
                                AttributeLngToOttInDGV(sOtt, control2, i)
                            Catch ex As Exception
                            End Try
                            Continue For
                        End If
                        'Si Control 
                        If (control2.Name = sOtt) Then
                            control2.Text = GfTslForm.Translate_DGV.Item(GColForTranslate, i).Value
                        End If
                    Next

                    If (control2.HasChildren) Then
                        For Each control3 As System.Windows.Forms.Control In control2.Controls
                            For i = 0 To GfTslForm.Translate_DGV.RowCount - 1
                                sOtt = GfTslForm.Translate_DGV.Item(COL_DGV_LNG_OTT, i).Value
                                'Control MainForm
                                'Si DGV ....
                                If (control3.Name.EndsWith("_DGV") Or
                                    control3.Name.EndsWith("_SET") Or
                                    control3.Name.EndsWith("_RUB")) Then
                                    Try
                                        AttributeLngToOttInDGV(sOtt, control3, i)
                                    Catch ex As Exception
                                    End Try
                                    Continue For
                                End If
                                'Si Control 
                                If (control3.Name = sOtt) Then
                                    control3.Text = GfTslForm.Translate_DGV.Item(GColForTranslate, i).Value
                                End If
                            Next

                            If (control3.HasChildren) Then
                                For Each control4 As System.Windows.Forms.Control In control3.Controls
                                    For i = 0 To GfTslForm.Translate_DGV.RowCount - 1
                                        sOtt = GfTslForm.Translate_DGV.Item(COL_DGV_LNG_OTT, i).Value
                                        'Control MainForm
                                        'Si DGV ....
                                        If (control4.Name.EndsWith("_DGV") Or
                                            control4.Name.EndsWith("_SET") Or
                                            control4.Name.EndsWith("_RUB")) Then
                                            Try
                                                AttributeLngToOttInDGV(sOtt, control4, i)
                                            Catch ex As Exception
                                            End Try
                                            Continue For
                                        End If
                                        'Si Control 
                                        If (control4.Name = sOtt) Then
                                            control4.Text = GfTslForm.Translate_DGV.Item(GColForTranslate, i).Value
                                        End If
                                    Next

                                    If (control4.HasChildren) Then
                                        For Each control5 As System.Windows.Forms.Control In control4.Controls
                                            For i = 0 To GfTslForm.Translate_DGV.RowCount - 1
                                                sOtt = GfTslForm.Translate_DGV.Item(COL_DGV_LNG_OTT, i).Value
                                                'Control MainForm
                                                'Si DGV ....
                                                If (control5.Name.EndsWith("_DGV") Or
                                                    control5.Name.EndsWith("_SET") Or
                                                    control5.Name.EndsWith("_RUB")) Then
                                                    Try
                                                        AttributeLngToOttInDGV(sOtt, control5, i)
                                                    Catch ex As Exception
                                                    End Try
                                                    Continue For
                                                End If
                                                'Si Control 
                                                If (control5.Name = sOtt) Then
                                                    control5.Text = GfTslForm.Translate_DGV.Item(GColForTranslate, i).Value
                                                End If
                                            Next

                                            If (control5.HasChildren) Then
                                                ' control6 is the deepest level visited; its own
                                                ' children, if any, are not examined.
                                                For Each control6 As System.Windows.Forms.Control In control5.Controls
                                                    For i = 0 To GfTslForm.Translate_DGV.RowCount - 1
                                                        sOtt = GfTslForm.Translate_DGV.Item(COL_DGV_LNG_OTT, i).Value
                                                        'Control MainForm
                                                        'Si DGV ....
                                                        If (control6.Name.EndsWith("_DGV") Or
                                                            control6.Name.EndsWith("_SET") Or
                                                            control6.Name.EndsWith("_RUB")) Then
                                                            Try
                                                                AttributeLngToOttInDGV(sOtt, control6, i)
                                                            Catch ex As Exception
                                                            End Try
                                                            Continue For
                                                        End If
                                                        'Si Control 
                                                        If (control6.Name = sOtt) Then
                                                            control6.Text = GfTslForm.Translate_DGV.Item(GColForTranslate, i).Value
                                                        End If
                                                    Next
                                                Next
                                            End If
                                        Next
                                    End If
                                Next
                            End If
                        Next
                    End If

                Next
            End If
        Next


        ' GfSGForm gets only the name match: controls there whose names end in _DGV, _SET or _RUB
        ' are treated like any other control, and their column headers are not translated by this
        ' method.
        For Each control As System.Windows.Forms.Control In GfSGForm.Controls
            For i = 0 To GfTslForm.Translate_DGV.RowCount - 1
                sOtt = GfTslForm.Translate_DGV.Item(COL_DGV_LNG_OTT, i).Value
                'Control SettingForm
                If (control.Name = sOtt) Then
                    control.Text = GfTslForm.Translate_DGV.Item(GColForTranslate, i).Value
                End If
            Next

            'Control dans les Groupbox ou Panel
            If (control.HasChildren) Then
                For Each control2 As System.Windows.Forms.Control In control.Controls
                    For i = 0 To GfTslForm.Translate_DGV.RowCount - 1
                        sOtt = GfTslForm.Translate_DGV.Item(COL_DGV_LNG_OTT, i).Value
                        'Control SettingForm
                        If (control2.Name = sOtt) Then
                            control2.Text = GfTslForm.Translate_DGV.Item(GColForTranslate, i).Value
                        End If
                    Next

                    If (control2.HasChildren) Then
                        For Each control3 As System.Windows.Forms.Control In control2.Controls
                            For i = 0 To GfTslForm.Translate_DGV.RowCount - 1
                                sOtt = GfTslForm.Translate_DGV.Item(COL_DGV_LNG_OTT, i).Value
                                'Control SettingForm
                                If (control3.Name = sOtt) Then
                                    control3.Text = GfTslForm.Translate_DGV.Item(GColForTranslate, i).Value
                                End If
                            Next

                            If (control3.HasChildren) Then
                                For Each control4 As System.Windows.Forms.Control In control3.Controls
                                    For i = 0 To GfTslForm.Translate_DGV.RowCount - 1
                                        sOtt = GfTslForm.Translate_DGV.Item(COL_DGV_LNG_OTT, i).Value
                                        'Control SettingForm
                                        If (control4.Name = sOtt) Then
                                            control4.Text = GfTslForm.Translate_DGV.Item(GColForTranslate, i).Value
                                        End If
                                    Next

                                    If (control4.HasChildren) Then
                                        For Each control5 As System.Windows.Forms.Control In control4.Controls
                                            For i = 0 To GfTslForm.Translate_DGV.RowCount - 1
                                                sOtt = GfTslForm.Translate_DGV.Item(COL_DGV_LNG_OTT, i).Value
                                                'Control SettingForm
                                                If (control5.Name = sOtt) Then
                                                    control5.Text = GfTslForm.Translate_DGV.Item(GColForTranslate, i).Value
                                                End If
                                            Next

                                            If (control5.HasChildren) Then
                                                ' As on GfForm, six levels are visited and no
                                                ' deeper.
                                                For Each control6 As System.Windows.Forms.Control In control5.Controls
                                                    For i = 0 To GfTslForm.Translate_DGV.RowCount - 1
                                                        sOtt = GfTslForm.Translate_DGV.Item(COL_DGV_LNG_OTT, i).Value
                                                        'Control SettingForm
                                                        If (control6.Name = sOtt) Then
                                                            control6.Text = GfTslForm.Translate_DGV.Item(GColForTranslate, i).Value
                                                        End If
                                                    Next
                                                Next
                                            End If
                                        Next
                                    End If
                                Next
                            End If
                        Next
                    End If

                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Replaces each column header of DGVControl whose value equals row i's COL_DGV_LNG_FRA text
    ''' with that row's GColForTranslate text. It then calls DimTheLineDGVAndNameWG2 once, whether
    ''' or not any header changed. Headers are matched by their text, not by column name, so a
    ''' header already replaced by another text is matched on a later call only if that text still
    ''' equals the COL_DGV_LNG_FRA value.
    ''' </summary>
    Public Sub AttributeLngToOttInDGV(ByVal sOtt As String, ByVal DGVControl As DataGridView, ByVal i As Integer)
        Dim nLastCol As Integer = DGVControl.ColumnCount - 1
        Dim sNameColumnLng As String = ""

        For j = 0 To nLastCol
            sNameColumnLng = DGVControl.Columns(j).HeaderCell.Value
            ' HeaderCell.Value and the grid cell are both Object, so the comparison is late-bound.
            ' Under Option Compare Text it ignores case; for example, a header Prix matches a row
            ' whose COL_DGV_LNG_FRA cell holds prix.
            If (DGVControl.Columns(j).HeaderCell.Value = GfTslForm.Translate_DGV.Item(COL_DGV_LNG_FRA, i).Value) Then
                DGVControl.Columns(j).HeaderCell.Value = GfTslForm.Translate_DGV.Item(GColForTranslate, i).Value
            End If
        Next
        ' AttributeLngToOtt calls this method once per grid row for each matching control, so
        ' DimTheLineDGVAndNameWG2 runs rows times controls in one pass.
        DimTheLineDGVAndNameWG2()
    End Sub

    ''' <summary>
    ''' Shows a message box for every control on GfForm down to six levels. Each box names a parent
    ''' and a child with their runtime types, and nothing on the form is changed.
    ''' </summary>
    Public Sub InfoControl()
        Dim sInfo() As String
        Dim sDGVCcontrol As Control
        Dim sDGVCcontrol2 As Control
        Dim sDGVCcontrol3 As Control
        Dim sDGVCcontrol4 As Control
        Dim sDGVCcontrol5 As Control
        Dim sDGVCcontrol6 As Control

        Dim sDGVCcontrolType As Type
        Dim sDGVCcontrolType2 As Type
        Dim sDGVCcontrolType3 As Type
        Dim sDGVCcontrolType4 As Type
        Dim sDGVCcontrolType5 As Type
        Dim sDGVCcontrolType6 As Type
        Dim sDGVCcontrolType7 As Type
        Dim sControlSourceType As Type

        For Each sDGVCcontrol In GfForm.Controls
            ' At the first level the form itself is the parent of each top-level control; deeper
            ' levels pair each container with each of its children.
            sControlSourceType = GfForm.GetType()
            sDGVCcontrolType = sDGVCcontrol.GetType()
            sInfo = {"GfForm: ", GfForm.Name, " / Type: ", sControlSourceType.ToString, vbNewLine & "sDGVCcontrol: ", sDGVCcontrol.Name, " / Type: ", sDGVCcontrolType.ToString}

            ' MsgBox waits for the user, so a form yields one dialog per control visited, shown
            ' one after another.
            MsgBox(String.Concat(sInfo))

            'Dans les groupbox
            If (sDGVCcontrol.HasChildren) Then
                For Each sDGVCcontrol2 In sDGVCcontrol.Controls
                    ' The Type variables are reassigned at each level and hold only the parent and
                    ' child types for the message being built.
                    sDGVCcontrolType2 = sDGVCcontrol.GetType()
                    sDGVCcontrolType3 = sDGVCcontrol2.GetType()
                    sInfo = {"sDGVCcontrol: ", sDGVCcontrol.Name, " / Type: ", sDGVCcontrolType2.ToString, vbNewLine & "sDGVCcontrol2: ", sDGVCcontrol2.Name, " / Type: ", sDGVCcontrolType3.ToString}

                    MsgBox(String.Concat(sInfo))

                    If (sDGVCcontrol2.HasChildren) Then
                        For Each sDGVCcontrol3 In sDGVCcontrol2.Controls
                            sDGVCcontrolType3 = sDGVCcontrol2.GetType()
                            sDGVCcontrolType4 = sDGVCcontrol3.GetType()
                            sInfo = {"sDGVCcontrol2: ", sDGVCcontrol2.Name, " / Type: ", sDGVCcontrolType3.ToString, vbNewLine & "sDGVCcontrol3: ", sDGVCcontrol3.Name, " / Type: ", sDGVCcontrolType4.ToString}

                            MsgBox(String.Concat(sInfo))

                            If (sDGVCcontrol3.HasChildren) Then
                                For Each sDGVCcontrol4 In sDGVCcontrol3.Controls
                                    sDGVCcontrolType4 = sDGVCcontrol3.GetType()
                                    sDGVCcontrolType5 = sDGVCcontrol4.GetType()
                                    sInfo = {"sDGVCcontrol3: ", sDGVCcontrol3.Name, " / Type: ", sDGVCcontrolType4.ToString, vbNewLine & "sDGVCcontrol4: ", sDGVCcontrol4.Name, " / Type: ", sDGVCcontrolType5.ToString}

                                    MsgBox(String.Concat(sInfo))

                                    If (sDGVCcontrol4.HasChildren) Then
                                        For Each sDGVCcontrol5 In sDGVCcontrol4.Controls
                                            sDGVCcontrolType5 = sDGVCcontrol4.GetType()
                                            sDGVCcontrolType6 = sDGVCcontrol5.GetType()
                                            sInfo = {"sDGVCcontrol4: ", sDGVCcontrol4.Name, " / Type: ", sDGVCcontrolType5.ToString, vbNewLine & "sDGVCcontrol5: ", sDGVCcontrol5.Name, " / Type: ", sDGVCcontrolType6.ToString}

                                            MsgBox(String.Concat(sInfo))

                                            If (sDGVCcontrol5.HasChildren) Then
                                                ' Level six is the last; controls below it are not
                                                ' shown.
                                                For Each sDGVCcontrol6 In sDGVCcontrol5.Controls
                                                    sDGVCcontrolType6 = sDGVCcontrol5.GetType()
                                                    sDGVCcontrolType7 = sDGVCcontrol6.GetType()
                                                    sInfo = {"sDGVCcontrol5: ", sDGVCcontrol5.Name, " / Type: ", sDGVCcontrolType6.ToString, vbNewLine & "sDGVCcontrol6: ", sDGVCcontrol6.Name, " / Type: ", sDGVCcontrolType7.ToString}

                                                    MsgBox(String.Concat(sInfo))

                                                Next
                                            End If
                                        Next
                                    End If
                                Next
                            End If
                        Next
                    End If
                Next
            End If
        Next

    End Sub

End Module
