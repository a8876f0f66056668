''' <summary>
''' Provides the entry points that the host KDSDK application calls: a startup hook, a new-file
''' hook, the Main menu command that checks the scene objects and opens the pricing form, and a set
''' of getters that hand stored set values back to the host. Each entry point receives a
''' call-parameters block and opens a session from it with StartSessionFromCallParams. Startup,
''' new-file and Main keep their Appli and Scene objects in GlobalVariables, while each getter
''' creates local ones and ends its own session before returning. GetSetCode needs the supplier
''' object built by a successful OnAppStartAfter, and it sets SetIsPlaced. Every other Get function
''' reads SetIsPlaced, so none of them returns a value until GetSetCode on the same instance has
''' found an ordered set. Results go back to the host through SetCallParamsInfo, and numeric values
''' are written with two decimals and a comma as the decimal separator.
''' </summary>
Public Class Plugin
    ''' <summary>
    ''' Backing field for SetIsPlaced. VB identifiers are case-insensitive, so the _SetIsPlaced used
    ''' in the accessors below is this same field. It starts False, so the getters return nothing
    ''' until GetSetCode has run.
    ''' </summary>
    Dim _setisplaced As Boolean
    ''' <summary>
    ''' Only GetSetCode writes this property: True when the supplier identification is ordered,
    ''' False otherwise. Every other Get function checks it first and, when it is False, returns
    ''' False without writing any value.
    ''' </summary>
    Public Property SetIsPlaced() As Boolean
        Get
            Return _SetIsPlaced
        End Get
        Set(value As Boolean)
            _SetIsPlaced = value
        End Set
    End Property

    Dim _genericsupplierident As String
    ''' <summary>
    ''' Holds the identification most recently returned by the supplier analysis in GetSetCode. Each
    ''' GetSetCode call overwrites it before it is passed to IsOrdered.
    ''' </summary>
    Public Property GenericSupplierIdent() As String
        Get
            Return _genericsupplierident
        End Get
        Set(value As String)
            _genericsupplierident = value
        End Set
    End Property

    ''' <summary>
    ''' Both list selectors are 0. Main passes them as the list-selection arguments of
    ''' HeadingGetObjectId in both of its heading loops, so the two loops select objects in the same
    ''' way.
    ''' </summary>
    Const OBJLIST_ALLHEADINGS As Integer = 0
    Const OBJLIST_FACTORIZED As Integer = 0

    ''' <summary>
    ''' Assigned only in OnAppStartAfter, and only when a session opens there, using the global
    ''' Appli, Scene and startup session id. Otherwise it stays Nothing, and GetSetCode uses it
    ''' without a check.
    ''' </summary>
    Public supplier As SupplierAnalysis = Nothing

    ''' <summary>
    ''' Startup hook. It picks the UI language and opens a session. On success it builds the
    ''' supplier analysis and inserts a localized menu item whose callback is Main in DALSAVO.dll.
    ''' On failure it only shows a localized warning. Both paths return True, so the caller cannot
    ''' tell them apart from the return value.
    ''' </summary>
    Function OnAppStartAfter(ByVal iCallParamsBlock As Integer) As Boolean

        ' The OS three-letter Windows language name is only a first value. A successful session
        ' replaces it with the host's language. Without a session it still selects the warning
        ' text below, so names outside the six listed, such as ENU on English (United States)
        ' Windows, take the Else branch.
        GlobalVariables.GLanguage = System.Globalization.CultureInfo.CurrentCulture.ThreeLetterWindowsLanguageName.ToString 'Récupére la langue de l'OS
        GlobalVariables.GoAppli = CreateObject("KDSDK.Appli")
        GlobalVariables.GoScene = CreateObject("KDSDK.Scene")

        ' A session id of 0 means no session could be started. The If below treats that case as
        ' the activation failure and shows the warning instead of inserting the menu item.
        GlobalVariables.GiSessionId = GlobalVariables.GoAppli.StartSessionFromCallParams(iCallParamsBlock)
        If GlobalVariables.GiSessionId <> 0 Then
            GlobalVariables.GLanguage = GlobalVariables.GoAppli.GetLanguage(GlobalVariables.GiSessionId)
            ' The block-sets path is the InSitu path followed directly by GsBlockSetsPath. Plain
            ' concatenation adds no separator, so the separator must already be part of one of the
            ' two values.
            GlobalVariables.GsInSituPath = UsefulFunction.GetCurrentInsituPath
            GlobalVariables.GsInSituPathBlockSets = GlobalVariables.GsInSituPath & GlobalVariables.GsBlockSetsPath


            '''''''''''''''''''''''''''''''''''''''''''ICONE INSITU''''''''''''''''''''''''''''''''''''''''''''
            supplier = New SupplierAnalysis(GlobalVariables.GoAppli, GlobalVariables.GoScene, GlobalVariables.GiSessionId)

            ' Each known language selects its translation column and inserts the menu item with
            ' the same position, icon, assembly, class and method arguments; only the caption
            ' differs. Any other language gets the English column and an English caption.
            If GlobalVariables.GLanguage = "FRA" Then
                GlobalVariables.GColForTranslate = GlobalVariables.COL_DGV_LNG_FRA
                GlobalVariables.GbOk = GlobalVariables.GoAppli.InsertMenuItem(GlobalVariables.GiSessionId, "Calcul de prix des sets", 2, 66, "Insitu.jpg", 8, 12, "DALSAVO.dll", "Plugin", "Main")
            ElseIf GlobalVariables.GLanguage = "ESP" Then
                GlobalVariables.GColForTranslate = GlobalVariables.COL_DGV_LNG_ESP
                GlobalVariables.GbOk = GlobalVariables.GoAppli.InsertMenuItem(GlobalVariables.GiSessionId, "Cálculo de precios para bloque", 2, 66, "Insitu.jpg", 8, 12, "DALSAVO.dll", "Plugin", "Main")
            ElseIf GlobalVariables.GLanguage = "ENG" Then
                GlobalVariables.GColForTranslate = GlobalVariables.COL_DGV_LNG_ENG
                GlobalVariables.GbOk = GlobalVariables.GoAppli.InsertMenuItem(GlobalVariables.GiSessionId, "Calculating set price", 2, 66, "Insitu.jpg", 8, 12, "DALSAVO.dll", "Plugin", "Main")
            ElseIf GlobalVariables.GLanguage = "DEU" Then
                GlobalVariables.GColForTranslate = GlobalVariables.COL_DGV_LNG_DEU
                GlobalVariables.GbOk = GlobalVariables.GoAppli.InsertMenuItem(GlobalVariables.GiSessionId, "Berechnung Ppeis", 2, 66, "Insitu.jpg", 8, 12, "DALSAVO.dll", "Plugin", "Main")
            ElseIf GlobalVariables.GLanguage = "HUN" Then
                GlobalVariables.GColForTranslate = GlobalVariables.COL_DGV_LNG_HUN
                GlobalVariables.GbOk = GlobalVariables.GoAppli.InsertMenuItem(GlobalVariables.GiSessionId, "Blokk ár számítása", 2, 66, "Insitu.jpg", 8, 12, "DALSAVO.dll", "Plugin", "Main")
            ElseIf GlobalVariables.GLanguage = "ROM" Then
                GlobalVariables.GColForTranslate = GlobalVariables.COL_DGV_LNG_ROM
                GlobalVariables.GbOk = GlobalVariables.GoAppli.InsertMenuItem(GlobalVariables.GiSessionId, "Calculul preţului setului", 2, 66, "Insitu.jpg", 8, 12, "DALSAVO.dll", "Plugin", "Main")
            Else
                GlobalVariables.GColForTranslate = GlobalVariables.COL_DGV_LNG_ENG
                GlobalVariables.GbOk = GlobalVariables.GoAppli.InsertMenuItem(GlobalVariables.GiSessionId, "Calculating Set price", 2, 66, "Insitu.jpg", 8, 12, "DALSAVO.dll", "Plugin", "Main")
            End If
            Return True
            '''''''''''''''''''''''''''''''''''''''''''ICONE INSITU''''''''''''''''''''''''''''''''''''''''''''
        Else

            ' Failure path: GLanguage still holds the OS value read at the top, because
            ' GetLanguage is called only after a successful session. Here the translation column
            ' is set from literal numbers instead of the COL_DGV_LNG constants used in the success
            ' branch.
            If GlobalVariables.GLanguage = "FRA" Then
                GlobalVariables.GColForTranslate = 1
                MessageBox.Show("La fonction: 'Calcul des prix de Set' ne peux pas être activée." & vbCrLf & "Vous devez charger des heures d'utilisation ou avoir un dongle.", "Attention")
            ElseIf GlobalVariables.GLanguage = "ESP" Then
                GlobalVariables.GColForTranslate = 6
                MessageBox.Show("La función: 'Cálculo de precio para Bloque' no se puede activar." & vbCrLf & "Debe cargar horas o tener una mochila.", "Atención")
            ElseIf GlobalVariables.GLanguage = "ENG" Then
                GlobalVariables.GColForTranslate = 2
                MessageBox.Show("The function: 'Calculation of set price' can not be activated." & vbCrLf & "You must load hours or have a dongle.", "Warning")
            ElseIf GlobalVariables.GLanguage = "DEU" Then
                GlobalVariables.GColForTranslate = 3
                MessageBox.Show("Die Funktion: 'Berechnung des festen Preis' kann nicht aktiviert werden." & vbCrLf & "Sie müssen Stunden zu laden oder einen dongle.", "Achtung")
            ElseIf GlobalVariables.GLanguage = "HUN" Then
                GlobalVariables.GColForTranslate = 21
                MessageBox.Show("A funkció: A blokk ár kalkulációja nem lesz aktiválva." & vbCrLf & "Vásárolt órákkal, vagy hardverkulccsal kell rendelkeznie.", "Figyelem")
            ElseIf GlobalVariables.GLanguage = "ROM" Then
                GlobalVariables.GColForTranslate = 24
                MessageBox.Show("Funcţia: ‘Calculul preţului setului’ nu poate fi activată." & vbCrLf & "Trebuie să încărcaţi orele de folosire sau să deţineţi un dispozitiv de securitate.", "Atenţie")
            Else
                GlobalVariables.GColForTranslate = 2
                MessageBox.Show("The function: 'Calculation of set price' can not be activated. " & vbCrLf & "You must load hours or have a dongle.", "Warning")
            End If

            ' The caller gets True here as well, even though no supplier object was created and no
            ' menu item was inserted.
            Return True
        End If
    End Function

    ''' <summary>
    ''' New-file hook. It opens a short session of its own, clears GbSETisOK, and runs the
    ''' object-memory and scene-memory deletion helpers. It then ends the session and drops the
    ''' global Appli and Scene references.
    ''' </summary>
    Function OnFileNewAfter(ByVal iCallParamsBlock As Integer) As Boolean

        'Utiliser dans le cas de la création d'un nouveau Insitu 
        GlobalVariables.GoAppli = CreateObject("KDSDK.Appli")
        GlobalVariables.GoScene = CreateObject("KDSDK.Scene")
        ' GoCatalog is created here as it is in Main, so code that reads the global catalog during
        ' the helpers below finds an object.
        GlobalVariables.GoCatalog = CreateObject("KDSDK.Catalog")
        GlobalVariables.GiSessionId = GlobalVariables.GoAppli.StartSessionFromCallParams(iCallParamsBlock)
        GlobalVariables.GbSETisOK = False

        ' Both deletion helpers run while the session is still open, before EndSession below, so
        ' any scene access they make uses a valid session id.
        UsefulFunction.DelValueInObjMemory()
        UsefulFunction.DelValueInScnMemory()

        GlobalVariables.GbOk = GlobalVariables.GoAppli.EndSession(GlobalVariables.GiSessionId)

        ' After EndSession the global COM references are released. Main and the startup hook
        ' create fresh ones themselves, so nothing relies on these objects surviving.
        GlobalVariables.GoAppli = Nothing
        GlobalVariables.GoScene = Nothing

        Return True
    End Function

    ''' <summary>
    ''' Menu command registered at startup. It reloads the stored state and the configured CSV. If
    ''' the scene's objects pass the supplier check, it analyses each of them; otherwise it loads
    ''' the price-list combo from the CSV. It then fills both grids and shows the form modally
    ''' unless that is suppressed. It returns False only when the scene holds no object; every other
    ''' path returns True.
    ''' </summary>
    Function Main(ByVal iCallParamsBlock As Integer) As Boolean

        Dim iObjectId As Integer = 0

        GlobalVariables.GoAppli = CreateObject("KDSDK.Appli")
        GlobalVariables.GoScene = CreateObject("KDSDK.Scene")
        GlobalVariables.GoCatalog = CreateObject("KDSDK.Catalog")
        ' Main shares this session through GlobalVariables with every UsefulFunction call below.
        ' It is ended at the end of Main, or on the empty-scene exit.
        GlobalVariables.GiSessionId = GlobalVariables.GoAppli.StartSessionFromCallParams(iCallParamsBlock)
        UsefulFunction.InitialyseData()
        UsefulFunction.LoadValueInScnMemory()
        UsefulFunction.IsTheFileCSVIsInTheSpace()

        ' GbCancel is read right after the three setup calls above. When it is True, the CSV,
        ' supplier and object steps are skipped, but the grids are still filled and the form is
        ' still shown below.
        If GlobalVariables.GbCancel Then
            'Nothing
        Else

            ' The CSV file name comes from the Open key of the BlockSets section in the space INI
            ' file, with Nothing as the default. The supplier lookup on the next line runs after
            ' this file name is set.
            GlobalVariables.GsFileNameSetCsv = UsefulFunction.INIRead(SpaceIni.PathName.Dir, "BlockSets", "Open", Nothing)
            GlobalVariables.GsSupplierName = UsefulFunction.FindSupplierNameInCSVFile() 'Retourne le nom du Fournisseur
            ' The count also serves as the inclusive upper bound of both 1-based heading loops
            ' below. A count of 0 never reaches those loops because of the check that follows.
            GlobalVariables.GiNbObjHeading = UsefulFunction.CountObjectScene(GlobalVariables.GiSessionId) 'Compte le nombre d'objet dans la scéne

            ' With no object, the user sees a localized notice, the session is ended here, and
            ' Main returns False without filling the grids or opening the form.
            If GlobalVariables.GiNbObjHeading < 1 Then
                If GlobalVariables.GLanguage = "FRA" Then
                    MessageBox.Show("Il n'y a pas d'objet dans la scène.", "Attention", MessageBoxButtons.OK, MessageBoxIcon.Information)
                ElseIf GlobalVariables.GLanguage = "ESP" Then
                    MessageBox.Show("No hay ningún objeto en la escena.", "Atención", MessageBoxButtons.OK, MessageBoxIcon.Information)
                ElseIf GlobalVariables.GLanguage = "ENG" Then
                    MessageBox.Show("There is no object in the scene.", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Information)
                ElseIf GlobalVariables.GLanguage = "DEU" Then
                    MessageBox.Show("Sich kein Objekt in der Szene.", "Achtung", MessageBoxButtons.OK, MessageBoxIcon.Information)
                ElseIf GlobalVariables.GLanguage = "HUN" Then
                    MessageBox.Show("Nincs kihelyezett elem a terven.", "Figyelem", MessageBoxButtons.OK, MessageBoxIcon.Information)
                ElseIf GlobalVariables.GLanguage = "ROM" Then
                    MessageBox.Show("Nu există niciun obiect în imagine.", "Atenţie", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    MessageBox.Show("There is no object in the scene.", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
                GlobalVariables.GbOk = GlobalVariables.GoAppli.EndSession(GlobalVariables.GiSessionId)
                Return False
            End If

            ' When the supplier check passes, every object is analysed in two passes. Otherwise
            ' the CSV is loaded into the price-list combo, the delete button state is updated, and
            ' GbLoadCsvFileInPriceListCbx is left True.
            If UsefulFunction.ObjectsBelongToGoodSupplier(GlobalVariables.GiSessionId, GlobalVariables.GiNbObjHeading) Then

                ' Heading indices run from 1 to the object count. Every object goes through
                ' ModelScene before any catalog check starts, because the second loop begins only
                ' after this one finishes.
                For I = 1 To GlobalVariables.GiNbObjHeading
                    iObjectId = GlobalVariables.GoScene.HeadingGetObjectId(GlobalVariables.GiSessionId, OBJLIST_ALLHEADINGS, OBJLIST_FACTORIZED, I)
                    Call UsefulFunction.ModelScene(GlobalVariables.GiSessionId, iObjectId, GlobalVariables.GiNbObjHeading)
                Next
                ' The flag is cleared between the two passes, after every ModelScene call and
                ' before the catalog checks. The other branch sets it to True instead, so the flag
                ' records which branch Main took.
                GlobalVariables.GbLoadCsvFileInPriceListCbx = False

                ' Object ids are fetched again with the same selectors and indices. The second
                ' pass therefore visits the objects in the same order as the first, as long as the
                ' scene headings do not change in between.
                For J = 1 To GlobalVariables.GiNbObjHeading
                    iObjectId = GlobalVariables.GoScene.HeadingGetObjectId(GlobalVariables.GiSessionId, OBJLIST_ALLHEADINGS, OBJLIST_FACTORIZED, J)
                    Call UsefulFunction.ObjectsBelongToGoodCatalog(GlobalVariables.GiSessionId, iObjectId)
                Next

                ' Debug-only summary of the four set totals held in GlobalVariables after both
                ' passes. It appears only when GbDebugValue is set.
                If GlobalVariables.GbDebugValue Then
                    MsgBox("GdKitchenPointSet : " & GlobalVariables.GdKitchenPointSet & vbCrLf & "GdAppliancePointSet : " & GlobalVariables.GdAppliancePointSet & vbCrLf & "GdKitchenHTSet : " & GlobalVariables.GdKitchenHTSet & vbCrLf & "GdApplianceHTSet : " & GlobalVariables.GdApplianceHTSet, MsgBoxStyle.OkOnly, "GbDebugValue")
                End If
            Else
                Call UsefulFunction.NLoadCsvFileInPriceListCbx()
                Call UsefulFunction.NBtnDelEnabledOrNot()
                GlobalVariables.GbLoadCsvFileInPriceListCbx = True 'Obliger de mettre ce booleen en True ici
            End If

        End If

        'Test concernant les DataGridView :
        GlobalVariables.GfForm.GDS_DGV.RowCount = 4

        ' The four coefficient getters are evaluated here, left to right, when DisplayValue is
        ' called, so the grid shows the coefficients current at this moment. GDS_DGV has already
        ' been given four rows just above.
        Call UsefulFunction.DisplayValue(GlobalVariables.GiSessionId, GlobalVariables.GsSetRef, GlobalVariables.GsSetPrice, GlobalVariables.GdDiffSave, UsefulFunction.GetCoefABrut(), UsefulFunction.GetCoefANetAcc(), UsefulFunction.GetCoefANetApp(), UsefulFunction.GetCoefCVente())
        ' The second grid gets an extra row when WTSet_CHB is checked: 5 rows instead of 4. An
        ' indeterminate check state matches neither branch, so the grid keeps whatever row count
        ' it already had.
        If GlobalVariables.GfForm.WTSet_CHB.CheckState = Windows.Forms.CheckState.Checked Then
            GlobalVariables.GfForm.NGDS_DGV.RowCount = 5
        ElseIf GlobalVariables.GfForm.WTSet_CHB.CheckState = Windows.Forms.CheckState.Unchecked Then
            GlobalVariables.GfForm.NGDS_DGV.RowCount = 4
        End If

        ' NDisplayValue runs only after the second grid's row count is set, and it takes the same
        ' set reference, price, difference and freshly evaluated coefficients as DisplayValue.
        UsefulFunction.NDisplayValue(GlobalVariables.GiSessionId, GlobalVariables.GsSetRef, GlobalVariables.GsSetPrice, GlobalVariables.GdDiffSave, UsefulFunction.GetCoefABrut(), UsefulFunction.GetCoefANetAcc(), UsefulFunction.GetCoefANetApp(), UsefulFunction.GetCoefCVente())

        ' GbDonotOpenForm suppresses the dialog for one call only. It is reset here together with
        ' GbMessageShowOneTime, so the next Main call shows the form again.
        If GlobalVariables.GbDonotOpenForm Then
            GlobalVariables.GbDonotOpenForm = False
            GlobalVariables.GbMessageShowOneTime = False
        Else
            ' ShowDialog blocks until the form closes. The session therefore stays open while the
            ' form is in use and is ended only after the form closes.
            GlobalVariables.GfForm.ShowDialog()
        End If

        GlobalVariables.GbOk = GlobalVariables.GoAppli.EndSession(GlobalVariables.GiSessionId)
        GlobalVariables.GoAppli = Nothing
        GlobalVariables.GoScene = Nothing

        Return True
    End Function

#Region "GET"

    ''' <summary>
    ''' GetSetCode returns the set reference cut at the first underscore or space, and sets
    ''' SetIsPlaced for this instance. Unlike the other getters it always writes a value and returns
    ''' True; when no set is ordered, the value written is an empty string.
    ''' </summary>
    Public Function GetSetCode(ByVal iCallParamsBlock As Integer) As Boolean

        Dim sSetRef As String = String.Empty

        Dim oAppli As Object = CreateObject("KDSDK.Appli")
        Dim oScene As Object = CreateObject("KDSDK.Scene")
        ' Each getter opens a session from its own call block with local COM objects rather than
        ' the globals. It ends that session on every path before returning.
        Dim iSessionId As Integer = oAppli.StartSessionFromCallParams(iCallParamsBlock)
        ' The identification is stored in GenericSupplierIdent and then checked with IsOrdered to
        ' decide whether a set is placed.
        GenericSupplierIdent = supplier.GetIdentificationFromSupplierAcceptBlockSet()

        ' The supplier object must exist at this point, which requires a successful
        ' OnAppStartAfter on this instance. IsOrdered decides whether the set code is read at all.
        If supplier.IsOrdered(GenericSupplierIdent) = True Then

            ' KeySetCode is a scene custom-info key. The loop below keeps only the part of its
            ' value before the first separator.
            sSetRef = oScene.SceneGetCustomInfo(iSessionId, "KeySetCode")
            SetIsPlaced = True

            ' i is incremented once per step and so always equals Index. Left(sSetRef, i)
            ' therefore keeps exactly the characters before the separator that was found.
            Dim i As UShort = 0

            ' The scan starts at index 1, so a separator in the first character is never matched.
            ' Example: 'AB12_X' stops at index 4 and becomes 'AB12'. An empty or one-character
            ' code makes the range empty, so the value is returned unchanged.
            For Index As Integer = 1 To Len(sSetRef) - 1
                i = i + 1
                If sSetRef(Index) = "_"c Or sSetRef(Index) = " "c Then
                    sSetRef = Left(sSetRef, i)
                    Exit For
                End If
            Next

        Else
            ' SetIsPlaced is cleared on this path too. A later GetSetCode that finds no ordered
            ' set therefore makes the getters stop returning values that an earlier call had
            ' allowed.
            SetIsPlaced = False
        End If

        ' Every getter hands its result to the host through SetCallParamsInfo with the same third
        ' argument, 7. Here that is the trimmed code, or an empty string when nothing is ordered.
        GlobalVariables.GbOk = oAppli.SetCallParamsInfo(iSessionId, sSetRef, 7)
        GlobalVariables.GbOk = oAppli.EndSession(iSessionId)
        oAppli = Nothing
        oScene = Nothing

        Return True
    End Function

    ''' <summary>
    ''' Returns KeySetPrice as a two-decimal number. Like every getter after it, it returns False
    ''' and writes nothing while SetIsPlaced is False.
    ''' </summary>
    Public Function GetSetPrice(ByVal iCallParamsBlock As Integer) As Boolean

        Dim sSetPrice As String = String.Empty

        Dim oAppli As Object = CreateObject("KDSDK.Appli")
        Dim oScene As Object = CreateObject("KDSDK.Scene")
        Dim iSessionId As Integer = oAppli.StartSessionFromCallParams(iCallParamsBlock)

        ' The guard ends the session before its early return, so this exit does not leave the
        ' session open either.
        If SetIsPlaced = False Then
            GlobalVariables.GbOk = oAppli.EndSession(iSessionId)
            Return False
        End If

        sSetPrice = oScene.SceneGetCustomInfo(iSessionId, "KeySetPrice")

        ' ConvertOrNothing writes the value to the host itself. A stored empty string, '-' or
        ' single space is passed on without numeric formatting.
        Call ConvertOrNothing(iSessionId, oAppli, sSetPrice)

        GlobalVariables.GbOk = oAppli.EndSession(iSessionId)
        oAppli = Nothing
        oScene = Nothing

        Return True
    End Function
    ''' <summary>
    ''' Same pattern as GetSetPrice, applied to KeySetPurchasePrice. It also writes nothing while
    ''' SetIsPlaced is False.
    ''' </summary>
    Public Function GetSetPurchasePrice(ByVal iCallParamsBlock As Integer) As Boolean

        Dim sSetPrice As String = ""

        Dim oAppli As Object = CreateObject("KDSDK.Appli")
        Dim oScene As Object = CreateObject("KDSDK.Scene")
        Dim iSessionId As Integer = oAppli.StartSessionFromCallParams(iCallParamsBlock)

        If SetIsPlaced = False Then
            GlobalVariables.GbOk = oAppli.EndSession(iSessionId)
            Return False
        End If

        sSetPrice = oScene.SceneGetCustomInfo(iSessionId, "KeySetPurchasePrice")

        Call ConvertOrNothing(iSessionId, oAppli, sSetPrice)

        GlobalVariables.GbOk = oAppli.EndSession(iSessionId)
        oAppli = Nothing
        oScene = Nothing

        Return True

    End Function
#Region "Meuble + Quincaillerie + Accessoire"
    ''' <summary>
    ''' Returns the scene's furniture point value. Any value still stored under
    ''' KeySetScnKitchenValuePoint is first moved to KeySetScnFurnitureValuePoint, so the read finds
    ''' it under either name.
    ''' </summary>
    Public Function GetSetScnKitchenValuePoint(ByVal iCallParamsBlock As Integer) As Boolean

        'Get de la valeur meuble + quincaillerie
        Dim sKitchenPointSet As String = ""

        Dim oAppli As Object = CreateObject("KDSDK.Appli")
        Dim oScene As Object = CreateObject("KDSDK.Scene")
        Dim iSessionId As Integer = oAppli.StartSessionFromCallParams(iCallParamsBlock)

        If SetIsPlaced = False Then
            GlobalVariables.GbOk = oAppli.EndSession(iSessionId)
            Return False
        End If

        ' The key move must come before the read. Reading first would return empty for a scene
        ' whose value exists only under the Kitchen key.
        Call GetOldToNewInfoKey("KeySetScnKitchenValuePoint", "KeySetScnFurnitureValuePoint", oScene, iSessionId)
        sKitchenPointSet = oScene.SceneGetCustomInfo(iSessionId, "KeySetScnFurnitureValuePoint")

        Call ConvertOrNothing(iSessionId, oAppli, sKitchenPointSet)

        GlobalVariables.GbOk = oAppli.EndSession(iSessionId)
        oAppli = Nothing
        oScene = Nothing

        Return True
    End Function
    ''' <summary>
    ''' Price counterpart of the point getter above, with its own move from
    ''' KeySetScnKitchenValuePrice to KeySetScnFurnitureValuePrice before reading.
    ''' </summary>
    Public Function GetSetScnKitchenValuePrice(ByVal iCallParamsBlock As Integer) As Boolean

        'Get de la valeur meuble + quincaillerie
        Dim sKitchenValueSet As String = ""

        Dim oAppli As Object = CreateObject("KDSDK.Appli")
        Dim oScene As Object = CreateObject("KDSDK.Scene")
        Dim iSessionId As Integer = oAppli.StartSessionFromCallParams(iCallParamsBlock)

        If SetIsPlaced = False Then
            GlobalVariables.GbOk = oAppli.EndSession(iSessionId)
            Return False
        End If

        Call GetOldToNewInfoKey("KeySetScnKitchenValuePrice", "KeySetScnFurnitureValuePrice", oScene, iSessionId)
        sKitchenValueSet = oScene.SceneGetCustomInfo(iSessionId, "KeySetScnFurnitureValuePrice")

        Call ConvertOrNothing(iSessionId, oAppli, sKitchenValueSet)

        GlobalVariables.GbOk = oAppli.EndSession(iSessionId)
        oAppli = Nothing
        oScene = Nothing

        Return True
    End Function
#End Region
#Region "Electroménager"
    ''' <summary>
    ''' Returns the scene appliance point value. The appliance keys have no Kitchen/Furniture pair,
    ''' so no key move is done before the read.
    ''' </summary>
    Public Function GetSetScnApplianceValuePoint(ByVal iCallParamsBlock As Integer) As Boolean

        'Get de la valeur électroménager.
        Dim sApplianceValuePointSet As String = ""

        Dim oAppli As Object = CreateObject("KDSDK.Appli")
        Dim oScene As Object = CreateObject("KDSDK.Scene")
        Dim iSessionId As Integer = oAppli.StartSessionFromCallParams(iCallParamsBlock)

        If SetIsPlaced = False Then
            GlobalVariables.GbOk = oAppli.EndSession(iSessionId)
            Return False
        End If

        sApplianceValuePointSet = oScene.SceneGetCustomInfo(iSessionId, "KeySetScnApplianceValuePoint")

        Call ConvertOrNothing(iSessionId, oAppli, sApplianceValuePointSet)

        GlobalVariables.GbOk = oAppli.EndSession(iSessionId)
        oAppli = Nothing
        oScene = Nothing

        Return True
    End Function
    ''' <summary>
    ''' Returns the scene appliance price from KeySetScnApplianceValuePrice, formatted to two
    ''' decimals, without any key move.
    ''' </summary>
    Public Function GetSetScnApplianceValuePrice(ByVal iCallParamsBlock As Integer) As Boolean

        'Get de la valeur électroménager.
        Dim sApplianceValueSet As String = ""

        Dim oAppli As Object = CreateObject("KDSDK.Appli")
        Dim oScene As Object = CreateObject("KDSDK.Scene")
        Dim iSessionId As Integer = oAppli.StartSessionFromCallParams(iCallParamsBlock)

        If SetIsPlaced = False Then
            GlobalVariables.GbOk = oAppli.EndSession(iSessionId)
            Return False
        End If

        sApplianceValueSet = oScene.SceneGetCustomInfo(iSessionId, "KeySetScnApplianceValuePrice")

        Call ConvertOrNothing(iSessionId, oAppli, sApplianceValueSet)

        GlobalVariables.GbOk = oAppli.EndSession(iSessionId)
        oAppli = Nothing
        oScene = Nothing

        Return True

    End Function
#End Region
#End Region

#Region "GET BLOC"
#Region "Meuble + Quincaillerie + Accessoire"
    ''' <summary>
    ''' Block-level furniture price. Any value left under KeySetBlocKitchenValuePrice is first moved
    ''' to KeySetBlocFurnitureValuePrice and then read from there.
    ''' </summary>
    Public Function GetSetBlocKitchenValuePrice(ByVal iCallParamsBlock As Integer) As Boolean

        'Get de la valeur meuble + quincaillerie
        Dim sKitchenValueSet As String = ""

        Dim oAppli As Object = CreateObject("KDSDK.Appli")
        Dim oScene As Object = CreateObject("KDSDK.Scene")
        Dim iSessionId As Integer = oAppli.StartSessionFromCallParams(iCallParamsBlock)

        If SetIsPlaced = False Then
            GlobalVariables.GbOk = oAppli.EndSession(iSessionId)
            Return False
        End If

        Call GetOldToNewInfoKey("KeySetBlocKitchenValuePrice", "KeySetBlocFurnitureValuePrice", oScene, iSessionId)
        sKitchenValueSet = oScene.SceneGetCustomInfo(iSessionId, "KeySetBlocFurnitureValuePrice")

        Call ConvertOrNothing(iSessionId, oAppli, sKitchenValueSet)

        GlobalVariables.GbOk = oAppli.EndSession(iSessionId)
        oAppli = Nothing
        oScene = Nothing

        Return True
    End Function
    ''' <summary>
    ''' Block-level furniture point value, with the same move from the Kitchen key to the Furniture
    ''' key before the read.
    ''' </summary>
    Public Function GetSetBlocKitchenValuePoint(ByVal iCallParamsBlock As Integer) As Boolean

        'Get de la valeur meuble + quincaillerie
        Dim sKitchenPointSet As String = ""

        Dim oAppli As Object = CreateObject("KDSDK.Appli")
        Dim oScene As Object = CreateObject("KDSDK.Scene")
        Dim iSessionId As Integer = oAppli.StartSessionFromCallParams(iCallParamsBlock)

        If SetIsPlaced = False Then
            GlobalVariables.GbOk = oAppli.EndSession(iSessionId)
            Return False
        End If

        Call GetOldToNewInfoKey("KeySetBlocKitchenValuePoint", "KeySetBlocFurnitureValuePoint", oScene, iSessionId)
        sKitchenPointSet = oScene.SceneGetCustomInfo(iSessionId, "KeySetBlocFurnitureValuePoint")

        Call ConvertOrNothing(iSessionId, oAppli, sKitchenPointSet)

        GlobalVariables.GbOk = oAppli.EndSession(iSessionId)
        oAppli = Nothing
        oScene = Nothing

        Return True
    End Function
#End Region
#Region "Electroménager"
    ''' <summary>
    ''' Block-level appliance price, read directly from KeySetBlocApplianceValuePrice and formatted
    ''' to two decimals.
    ''' </summary>
    Public Function GetSetBlocApplianceValuePrice(ByVal iCallParamsBlock As Integer) As Boolean

        'Get de la valeur électroménager.
        Dim sApplianceValueSet As String = ""

        Dim oAppli As Object = CreateObject("KDSDK.Appli")
        Dim oScene As Object = CreateObject("KDSDK.Scene")
        Dim iSessionId As Integer = oAppli.StartSessionFromCallParams(iCallParamsBlock)

        If SetIsPlaced = False Then
            GlobalVariables.GbOk = oAppli.EndSession(iSessionId)
            Return False
        End If

        sApplianceValueSet = oScene.SceneGetCustomInfo(iSessionId, "KeySetBlocApplianceValuePrice")

        Call ConvertOrNothing(iSessionId, oAppli, sApplianceValueSet)

        GlobalVariables.GbOk = oAppli.EndSession(iSessionId)
        oAppli = Nothing
        oScene = Nothing

        Return True
    End Function
    ''' <summary>
    ''' Block-level appliance point value, read directly from KeySetBlocApplianceValuePoint without
    ''' any key move.
    ''' </summary>
    Public Function GetSetBlocApplianceValuePoint(ByVal iCallParamsBlock As Integer) As Boolean

        'Get de la valeur électroménager.
        Dim sApplianceValuePointSet As String = ""

        Dim oAppli As Object = CreateObject("KDSDK.Appli")
        Dim oScene As Object = CreateObject("KDSDK.Scene")
        Dim iSessionId As Integer = oAppli.StartSessionFromCallParams(iCallParamsBlock)

        If SetIsPlaced = False Then
            GlobalVariables.GbOk = oAppli.EndSession(iSessionId)
            Return False
        End If

        sApplianceValuePointSet = oScene.SceneGetCustomInfo(iSessionId, "KeySetBlocApplianceValuePoint")

        Call ConvertOrNothing(iSessionId, oAppli, sApplianceValuePointSet)

        GlobalVariables.GbOk = oAppli.EndSession(iSessionId)
        oAppli = Nothing
        oScene = Nothing

        Return True
    End Function
#End Region
#End Region

#Region "KEYS PLUS"

    ''' <summary>
    ''' Reads KeySetFurniturePlusValuePrice, after moving a value still stored under
    ''' KeySetKitchenPlusValuePrice if one exists.
    ''' </summary>
    Public Function GetSetKitchenPlusValuePrice(ByVal iCallParamsBlock As Integer) As Boolean

        'Ajoute d'une remise sur meuble + quincaillerie + Accessoire.
        Dim sKitchenValueSet As String = ""

        Dim oAppli As Object = CreateObject("KDSDK.Appli")
        Dim oScene As Object = CreateObject("KDSDK.Scene")
        Dim iSessionId As Integer = oAppli.StartSessionFromCallParams(iCallParamsBlock)

        If SetIsPlaced = False Then
            GlobalVariables.GbOk = oAppli.EndSession(iSessionId)
            Return False
        End If

        Call GetOldToNewInfoKey("KeySetKitchenPlusValuePrice", "KeySetFurniturePlusValuePrice", oScene, iSessionId)
        sKitchenValueSet = oScene.SceneGetCustomInfo(iSessionId, "KeySetFurniturePlusValuePrice")

        Call ConvertOrNothing(iSessionId, oAppli, sKitchenValueSet)

        GlobalVariables.GbOk = oAppli.EndSession(iSessionId)
        oAppli = Nothing
        oScene = Nothing

        Return True
    End Function
    ''' <summary>
    ''' Point counterpart of the getter above. It moves KeySetKitchenPlusValuePoint to
    ''' KeySetFurniturePlusValuePoint before reading.
    ''' </summary>
    Public Function GetSetKitchenPlusValuePoint(ByVal iCallParamsBlock As Integer) As Boolean

        'Get de la valeur meuble + quincaillerie + Accessoire.
        Dim sKitchenPointSet As String = ""

        Dim oAppli As Object = CreateObject("KDSDK.Appli")
        Dim oScene As Object = CreateObject("KDSDK.Scene")
        Dim iSessionId As Integer = oAppli.StartSessionFromCallParams(iCallParamsBlock)

        If SetIsPlaced = False Then
            GlobalVariables.GbOk = oAppli.EndSession(iSessionId)
            Return False
        End If

        Call GetOldToNewInfoKey("KeySetKitchenPlusValuePoint", "KeySetFurniturePlusValuePoint", oScene, iSessionId)
        sKitchenPointSet = oScene.SceneGetCustomInfo(iSessionId, "KeySetFurniturePlusValuePoint")

        Call ConvertOrNothing(iSessionId, oAppli, sKitchenPointSet)

        GlobalVariables.GbOk = oAppli.EndSession(iSessionId)
        oAppli = Nothing
        oScene = Nothing

        Return True
    End Function
#End Region
#Region "ELECTROMETAGER PLUS"
    ''' <summary>
    ''' Appliance plus-value price, read directly from KeySetAppliancePlusValuePrice with no key
    ''' move.
    ''' </summary>
    Public Function GetSetAppliancePlusValuePrice(ByVal iCallParamsBlock As Integer) As Boolean

        'Ajoute d'une remise sur électroménager
        Dim sApplianceValueSet As String = ""

        Dim oAppli As Object = CreateObject("KDSDK.Appli")
        Dim oScene As Object = CreateObject("KDSDK.Scene")
        Dim iSessionId As Integer = oAppli.StartSessionFromCallParams(iCallParamsBlock)

        If SetIsPlaced = False Then
            GlobalVariables.GbOk = oAppli.EndSession(iSessionId)
            Return False
        End If

        sApplianceValueSet = oScene.SceneGetCustomInfo(iSessionId, "KeySetAppliancePlusValuePrice")

        Call ConvertOrNothing(iSessionId, oAppli, sApplianceValueSet)

        GlobalVariables.GbOk = oAppli.EndSession(iSessionId)
        oAppli = Nothing
        oScene = Nothing

        Return True
    End Function
    ''' <summary>
    ''' Appliance plus-value points, read directly from KeySetAppliancePlusValuePoint and formatted
    ''' by ConvertOrNothing.
    ''' </summary>
    Public Function GetSetAppliancePlusValuePoint(ByVal iCallParamsBlock As Integer) As Boolean

        'Ajoute d'une remise sur électroménage
        Dim sApplianceValuePointSet As String = ""

        Dim oAppli As Object = CreateObject("KDSDK.Appli")
        Dim oScene As Object = CreateObject("KDSDK.Scene")
        Dim iSessionId As Integer = oAppli.StartSessionFromCallParams(iCallParamsBlock)

        If SetIsPlaced = False Then
            GlobalVariables.GbOk = oAppli.EndSession(iSessionId)
            Return False
        End If

        sApplianceValuePointSet = oScene.SceneGetCustomInfo(iSessionId, "KeySetAppliancePlusValuePoint")

        Call ConvertOrNothing(iSessionId, oAppli, sApplianceValuePointSet)

        GlobalVariables.GbOk = oAppli.EndSession(iSessionId)
        oAppli = Nothing
        oScene = Nothing

        Return True
    End Function
#End Region

#Region "GET ACCESSOIRE"
    ''' <summary>
    ''' Scene accessory price from KeySetScnAccessorieValuePrice. Accessory keys are read directly
    ''' without a key move.
    ''' </summary>
    Public Function GetSetScnAccessorieValuePrice(ByVal iCallParamsBlock As Integer) As Boolean

        'Get de la valeur quincaillerie.
        Dim sAccessorieValueSet As String = ""

        Dim oAppli As Object = CreateObject("KDSDK.Appli")
        Dim oScene As Object = CreateObject("KDSDK.Scene")
        Dim iSessionId As Integer = oAppli.StartSessionFromCallParams(iCallParamsBlock)

        If SetIsPlaced = False Then
            GlobalVariables.GbOk = oAppli.EndSession(iSessionId)
            Return False
        End If

        sAccessorieValueSet = oScene.SceneGetCustomInfo(iSessionId, "KeySetScnAccessorieValuePrice")

        Call ConvertOrNothing(iSessionId, oAppli, sAccessorieValueSet)

        GlobalVariables.GbOk = oAppli.EndSession(iSessionId)
        oAppli = Nothing
        oScene = Nothing

        Return True
    End Function
    ''' <summary>
    ''' Scene accessory points from KeySetScnAccessorieValuePoint, formatted to two decimals.
    ''' </summary>
    Public Function GetSetScnAccessorieValuePoint(ByVal iCallParamsBlock As Integer) As Boolean

        'Get de la valeur quincaillerie.
        Dim sAccessoriePointSet As String = ""

        Dim oAppli As Object = CreateObject("KDSDK.Appli")
        Dim oScene As Object = CreateObject("KDSDK.Scene")
        Dim iSessionId As Integer = oAppli.StartSessionFromCallParams(iCallParamsBlock)

        If SetIsPlaced = False Then
            GlobalVariables.GbOk = oAppli.EndSession(iSessionId)
            Return False
        End If

        sAccessoriePointSet = oScene.SceneGetCustomInfo(iSessionId, "KeySetScnAccessorieValuePoint")

        Call ConvertOrNothing(iSessionId, oAppli, sAccessoriePointSet)

        GlobalVariables.GbOk = oAppli.EndSession(iSessionId)
        oAppli = Nothing
        oScene = Nothing

        Return True
    End Function
#End Region

#Region "GET ACCESSOIRE BLOC"
    ''' <summary>
    ''' Block-level accessory price from KeySetBlocAccessorieValuePrice.
    ''' </summary>
    Public Function GetSetBlocAccessorieValuePrice(ByVal iCallParamsBlock As Integer) As Boolean

        'Get de la valeur quincaillerie.
        Dim sAccessorieValueSet As String = ""

        Dim oAppli As Object = CreateObject("KDSDK.Appli")
        Dim oScene As Object = CreateObject("KDSDK.Scene")
        Dim iSessionId As Integer = oAppli.StartSessionFromCallParams(iCallParamsBlock)

        If SetIsPlaced = False Then
            GlobalVariables.GbOk = oAppli.EndSession(iSessionId)
            Return False
        End If

        sAccessorieValueSet = oScene.SceneGetCustomInfo(iSessionId, "KeySetBlocAccessorieValuePrice")

        Call ConvertOrNothing(iSessionId, oAppli, sAccessorieValueSet)

        GlobalVariables.GbOk = oAppli.EndSession(iSessionId)
        oAppli = Nothing
        oScene = Nothing

        Return True
    End Function
    ''' <summary>
    ''' Block-level accessory points from KeySetBlocAccessorieValuePoint.
    ''' </summary>
    Public Function GetSetBlocAccessorieValuePoint(ByVal iCallParamsBlock As Integer) As Boolean

        'Get de la valeur quincaillerie.
        Dim sAccessoriePointSet As String = ""

        Dim oAppli As Object = CreateObject("KDSDK.Appli")
        Dim oScene As Object = CreateObject("KDSDK.Scene")
        Dim iSessionId As Integer = oAppli.StartSessionFromCallParams(iCallParamsBlock)

        If SetIsPlaced = False Then
            GlobalVariables.GbOk = oAppli.EndSession(iSessionId)
            Return False
        End If

        sAccessoriePointSet = oScene.SceneGetCustomInfo(iSessionId, "KeySetBlocAccessorieValuePoint")

        Call ConvertOrNothing(iSessionId, oAppli, sAccessoriePointSet)

        GlobalVariables.GbOk = oAppli.EndSession(iSessionId)
        oAppli = Nothing
        oScene = Nothing

        Return True
    End Function
#End Region

#Region "KEYS PLUS ACCESSOIRE"
    ''' <summary>
    ''' Accessory plus-value price from KeySetAccessoriePlusValuePrice, under the same SetIsPlaced
    ''' gate as the other getters.
    ''' </summary>
    Public Function GetSetAccessoriePlusValuePrice(ByVal iCallParamsBlock As Integer) As Boolean

        'Ajoute d'une remise sur meuble + quincaillerie + Accessoire.
        Dim sAccessorieValueSet As String = ""

        Dim oAppli As Object = CreateObject("KDSDK.Appli")
        Dim oScene As Object = CreateObject("KDSDK.Scene")
        Dim iSessionId As Integer = oAppli.StartSessionFromCallParams(iCallParamsBlock)

        If SetIsPlaced = False Then
            GlobalVariables.GbOk = oAppli.EndSession(iSessionId)
            Return False
        End If

        sAccessorieValueSet = oScene.SceneGetCustomInfo(iSessionId, "KeySetAccessoriePlusValuePrice")

        Call ConvertOrNothing(iSessionId, oAppli, sAccessorieValueSet)

        GlobalVariables.GbOk = oAppli.EndSession(iSessionId)
        oAppli = Nothing
        oScene = Nothing

        Return True
    End Function

    ''' <summary>
    ''' Accessory plus-value points from KeySetAccessoriePlusValuePoint.
    ''' </summary>
    Public Function GetSetAccessoriePlusValuePoint(ByVal iCallParamsBlock As Integer) As Boolean

        'Ajoute d'une remise sur meuble + quincaillerie + Accessoire.
        Dim sAccessoriePointSet As String = ""

        Dim oAppli As Object = CreateObject("KDSDK.Appli")
        Dim oScene As Object = CreateObject("KDSDK.Scene")
        Dim iSessionId As Integer = oAppli.StartSessionFromCallParams(iCallParamsBlock)

        If SetIsPlaced = False Then
            GlobalVariables.GbOk = oAppli.EndSession(iSessionId)
            Return False
        End If

        sAccessoriePointSet = oScene.SceneGetCustomInfo(iSessionId, "KeySetAccessoriePlusValuePoint")

        Call ConvertOrNothing(iSessionId, oAppli, sAccessoriePointSet)

        GlobalVariables.GbOk = oAppli.EndSession(iSessionId)
        oAppli = Nothing
        oScene = Nothing

        Return True
    End Function
#End Region

#Region "GET TOTAL MOINS REMISE"
    ''' <summary>
    ''' The totals in this region use ConvertOrNothingEuro, which appends the euro sign. bWtop False
    ''' means there is no ' / ' prefix. The Kitchen key is first moved to the Furniture key, as in
    ''' the getters above.
    ''' </summary>
    Public Function GetSetKitchenPlusValue(ByVal iCallParamsBlock As Integer) As Boolean

        'Get du total meuble + quincaillerie + Accessoire avant remise.
        Dim sKitchenValueSet As String = ""

        Dim oAppli As Object = CreateObject("KDSDK.Appli")
        Dim oScene As Object = CreateObject("KDSDK.Scene")
        Dim iSessionId As Integer = oAppli.StartSessionFromCallParams(iCallParamsBlock)

        If SetIsPlaced = False Then
            GlobalVariables.GbOk = oAppli.EndSession(iSessionId)
            Return False
        End If

        Call GetOldToNewInfoKey("KeySetKitchenPlusValue", "KeySetFurniturePlusValue", oScene, iSessionId)
        sKitchenValueSet = oScene.SceneGetCustomInfo(iSessionId, "KeySetFurniturePlusValue")

        Call ConvertOrNothingEuro(iSessionId, oAppli, sKitchenValueSet, False)

        GlobalVariables.GbOk = oAppli.EndSession(iSessionId)
        oAppli = Nothing
        oScene = Nothing

        Return True
    End Function
    ''' <summary>
    ''' The only caller that passes bWtop True. A stored worktop total of 1500 therefore comes out
    ''' as ' / 1500,00 €'.
    ''' </summary>
    Public Function GetSetWorkTopPlusValue(ByVal iCallParamsBlock As Integer) As Boolean

        Dim sWorkTopValueSet As String = ""

        Dim oAppli As Object = CreateObject("KDSDK.Appli")
        Dim oScene As Object = CreateObject("KDSDK.Scene")
        Dim iSessionId As Integer = oAppli.StartSessionFromCallParams(iCallParamsBlock)

        If SetIsPlaced = False Then
            GlobalVariables.GbOk = oAppli.EndSession(iSessionId)
            Return False
        End If

        sWorkTopValueSet = oScene.SceneGetCustomInfo(iSessionId, "KeySetWorkTopPlusValue")

        Call ConvertOrNothingEuro(iSessionId, oAppli, sWorkTopValueSet, True)

        GlobalVariables.GbOk = oAppli.EndSession(iSessionId)
        oAppli = Nothing
        oScene = Nothing

        Return True
    End Function
    ''' <summary>
    ''' Appliance total from KeySetAppliancePlusValue, written with the euro suffix and no prefix.
    ''' </summary>
    Public Function GetSetAppliancePlusValue(ByVal iCallParamsBlock As Integer) As Boolean

        'Get du total electro moins remise
        Dim sApplianceValueSet As String = ""

        Dim oAppli As Object = CreateObject("KDSDK.Appli")
        Dim oScene As Object = CreateObject("KDSDK.Scene")
        Dim iSessionId As Integer = oAppli.StartSessionFromCallParams(iCallParamsBlock)

        If SetIsPlaced = False Then
            GlobalVariables.GbOk = oAppli.EndSession(iSessionId)
            Return False
        End If

        sApplianceValueSet = oScene.SceneGetCustomInfo(iSessionId, "KeySetAppliancePlusValue")

        Call ConvertOrNothingEuro(iSessionId, oAppli, sApplianceValueSet, False)

        GlobalVariables.GbOk = oAppli.EndSession(iSessionId)
        oAppli = Nothing
        oScene = Nothing

        Return True
    End Function
    ''' <summary>
    ''' Accessory total from KeySetAccessoriePlusValue, written with the euro suffix and no prefix.
    ''' </summary>
    Public Function GetSetAccessoriePlusValue(ByVal iCallParamsBlock As Integer) As Boolean

        'Get du total quincaillerie moins remise
        Dim sAccessorieValueSet As String = ""

        Dim oAppli As Object = CreateObject("KDSDK.Appli")
        Dim oScene As Object = CreateObject("KDSDK.Scene")
        Dim iSessionId As Integer = oAppli.StartSessionFromCallParams(iCallParamsBlock)

        If SetIsPlaced = False Then
            GlobalVariables.GbOk = oAppli.EndSession(iSessionId)
            Return False
        End If

        sAccessorieValueSet = oScene.SceneGetCustomInfo(iSessionId, "KeySetAccessoriePlusValue")

        Call ConvertOrNothingEuro(iSessionId, oAppli, sAccessorieValueSet, False)

        GlobalVariables.GbOk = oAppli.EndSession(iSessionId)
        oAppli = Nothing
        oScene = Nothing

        Return True
    End Function
    ''' <summary>
    ''' Returns KeySetTotal through ConvertOrNothing, so unlike the totals above it gets no euro
    ''' suffix.
    ''' </summary>
    Public Function GetSetTotal(ByVal iCallParamsBlock As Integer) As Boolean

        'Get du total Sans Remise
        Dim sSetTotal As String = ""

        Dim oAppli As Object = CreateObject("KDSDK.Appli")
        Dim oScene As Object = CreateObject("KDSDK.Scene")
        Dim iSessionId As Integer = oAppli.StartSessionFromCallParams(iCallParamsBlock)

        If SetIsPlaced = False Then
            GlobalVariables.GbOk = oAppli.EndSession(iSessionId)
            Return False
        End If

        sSetTotal = oScene.SceneGetCustomInfo(iSessionId, "KeySetTotal")

        Call ConvertOrNothing(iSessionId, oAppli, sSetTotal)

        GlobalVariables.GbOk = oAppli.EndSession(iSessionId)
        oAppli = Nothing
        oScene = Nothing

        Return True
    End Function
    ''' <summary>
    ''' Returns KeySetPurchaseTotal with two decimals and no euro suffix.
    ''' </summary>
    Public Function GetSetPurchaseTotal(ByVal iCallParamsBlock As Integer) As Boolean

        'Get du total Sans Remise
        Dim sSetTotal As String = ""

        Dim oAppli As Object = CreateObject("KDSDK.Appli")
        Dim oScene As Object = CreateObject("KDSDK.Scene")
        Dim iSessionId As Integer = oAppli.StartSessionFromCallParams(iCallParamsBlock)

        If SetIsPlaced = False Then
            GlobalVariables.GbOk = oAppli.EndSession(iSessionId)
            Return False
        End If

        sSetTotal = oScene.SceneGetCustomInfo(iSessionId, "KeySetPurchaseTotal")

        Call ConvertOrNothing(iSessionId, oAppli, sSetTotal)

        GlobalVariables.GbOk = oAppli.EndSession(iSessionId)
        oAppli = Nothing
        oScene = Nothing

        Return True
    End Function
#End Region
#Region "GET TOTAL BLOC"
    ''' <summary>
    ''' Block-only price from KeySetBlocPriceHT, formatted to two decimals.
    ''' </summary>
    Public Function GetSetBlocPriceHT(ByVal iCallParamsBlock As Integer) As Boolean

        'Get du prix HT (Uniquement du Bloc) sans remise.
        Dim sBlocPriceHT As String = ""

        Dim oAppli As Object = CreateObject("KDSDK.Appli")
        Dim oScene As Object = CreateObject("KDSDK.Scene")
        Dim iSessionId As Integer = oAppli.StartSessionFromCallParams(iCallParamsBlock)

        If SetIsPlaced = False Then
            GlobalVariables.GbOk = oAppli.EndSession(iSessionId)
            Return False
        End If

        sBlocPriceHT = oScene.SceneGetCustomInfo(iSessionId, "KeySetBlocPriceHT")

        Call ConvertOrNothing(iSessionId, oAppli, sBlocPriceHT)

        GlobalVariables.GbOk = oAppli.EndSession(iSessionId)
        oAppli = Nothing
        oScene = Nothing

        Return True
    End Function
    ''' <summary>
    ''' Block-only price from KeySetBlocPriceTTC, formatted to two decimals.
    ''' </summary>
    Public Function GetSetBlocPriceTTC(ByVal iCallParamsBlock As Integer) As Boolean

        'Get du prix TTC (Uniquement du Bloc) sans remise.
        Dim sBlocPriceTTC As String = ""

        Dim oAppli As Object = CreateObject("KDSDK.Appli")
        Dim oScene As Object = CreateObject("KDSDK.Scene")
        Dim iSessionId As Integer = oAppli.StartSessionFromCallParams(iCallParamsBlock)

        If SetIsPlaced = False Then
            GlobalVariables.GbOk = oAppli.EndSession(iSessionId)
            Return False
        End If

        sBlocPriceTTC = oScene.SceneGetCustomInfo(iSessionId, "KeySetBlocPriceTTC")

        Call ConvertOrNothing(iSessionId, oAppli, sBlocPriceTTC)

        GlobalVariables.GbOk = oAppli.EndSession(iSessionId)
        oAppli = Nothing
        oScene = Nothing

        Return True
    End Function
#End Region
#Region "TEXTES EDITABLES"
    ''' <summary>
    ''' The stored text is handed back exactly as read, without ConvertOrNothing. Free text
    ''' therefore passes through here, where CDbl would reject it in the numeric getters.
    ''' </summary>
    Public Function GetSetCalculBlocText(ByVal iCallParamsBlock As Integer) As Boolean

        'Get du texte editable HT (Uniquement du Bloc) sans remise.
        Dim sBlocText As String = String.Empty

        Dim oAppli As Object = CreateObject("KDSDK.Appli")
        Dim oScene As Object = CreateObject("KDSDK.Scene")
        Dim iSessionId As Integer = oAppli.StartSessionFromCallParams(iCallParamsBlock)

        If SetIsPlaced = False Then
            GlobalVariables.GbOk = oAppli.EndSession(iSessionId)
            Return False
        End If

        sBlocText = oScene.SceneGetCustomInfo(iSessionId, "KeySetCalculBlocText")

        GlobalVariables.GbOk = oAppli.SetCallParamsInfo(iSessionId, sBlocText, 7)
        GlobalVariables.GbOk = oAppli.EndSession(iSessionId)
        oAppli = Nothing
        oScene = Nothing

        Return True
    End Function
    ''' <summary>
    ''' Returns KeySetDiscountText unchanged, like the editable-text getter above.
    ''' </summary>
    Public Function GetSetDiscountText(ByVal iCallParamsBlock As Integer) As Boolean

        'Get du texte editable HT (Uniquement du Bloc) sans remise.
        Dim sBlocText As String = String.Empty

        Dim oAppli As Object = CreateObject("KDSDK.Appli")
        Dim oScene As Object = CreateObject("KDSDK.Scene")
        Dim iSessionId As Integer = oAppli.StartSessionFromCallParams(iCallParamsBlock)

        If SetIsPlaced = False Then
            GlobalVariables.GbOk = oAppli.EndSession(iSessionId)
            Return False
        End If

        sBlocText = oScene.SceneGetCustomInfo(iSessionId, "KeySetDiscountText")

        GlobalVariables.GbOk = oAppli.SetCallParamsInfo(iSessionId, sBlocText, 7)
        GlobalVariables.GbOk = oAppli.EndSession(iSessionId)
        oAppli = Nothing
        oScene = Nothing

        Return True
    End Function
    ''' <summary>
    ''' Returns a localized word for the set based on GLanguage, the value chosen at startup.
    ''' Nothing is read from the scene, yet SetIsPlaced still controls whether any word is returned.
    ''' </summary>
    Public Function GetNameSet(ByVal iCallParamsBlock As Integer) As Boolean

        Dim sBlocText As String = String.Empty


        Dim oAppli As Object = CreateObject("KDSDK.Appli")
        Dim oScene As Object = CreateObject("KDSDK.Scene")
        Dim iSessionId As Integer = oAppli.StartSessionFromCallParams(iCallParamsBlock)

        If SetIsPlaced = False Then
            GlobalVariables.GbOk = oAppli.EndSession(iSessionId)
            Return False
        End If

        If GlobalVariables.GLanguage = "FRA" Then
            sBlocText = "Set"
        ElseIf GlobalVariables.GLanguage = "ESP" Then
            sBlocText = "Bloque"
        ElseIf GlobalVariables.GLanguage = "ENG" Then
            sBlocText = "Set"
        ElseIf GlobalVariables.GLanguage = "DEU" Then
            sBlocText = "Block"
        ElseIf GlobalVariables.GLanguage = "HUN" Then
            sBlocText = "Készlet"
        ElseIf GlobalVariables.GLanguage = "ROM" Then
            sBlocText = "Block"
        Else
            sBlocText = "Set"
        End If

        GlobalVariables.GbOk = oAppli.SetCallParamsInfo(iSessionId, sBlocText, 7)
        GlobalVariables.GbOk = oAppli.EndSession(iSessionId)
        oAppli = Nothing
        oScene = Nothing

        Return True
    End Function
#End Region

    ''' <summary>
    ''' Writes sData to the host. Empty, '-' and ' ' go through unchanged, and Nothing takes the
    ''' same branch because VB compares Nothing equal to an empty string. Any other value is parsed
    ''' by CDbl using the current culture and formatted with Danish culture, whose decimal separator
    ''' is a comma. A non-numeric value makes CDbl throw. It returns the SetCallParamsInfo result.
    ''' </summary>
    Public Function ConvertOrNothing(ByVal iSessionId As Integer, ByVal oAppli As Object, ByVal sData As String) As Boolean

        If sData = String.Empty Or sData = "-" Or sData = " " Then
            GlobalVariables.GbOk = oAppli.SetCallParamsInfo(iSessionId, sData, 7)
        Else
            ' The format '0.00' rounds to two decimals and adds no group separator. For example,
            ' '1234.567' read under an English culture is written as '1234,57'.
            GlobalVariables.GbOk = oAppli.SetCallParamsInfo(iSessionId, CDbl(sData).ToString("0.00", System.Globalization.CultureInfo.CreateSpecificCulture("da-DK")), 7)
        End If

        Return GlobalVariables.GbOk

    End Function
    ''' <summary>
    ''' Same pass-through and parsing rules as ConvertOrNothing. Numeric values get ' €' appended,
    ''' and with bWtop True also a leading ' / '. Example: '12.5' gives '12,50 €', or ' / 12,50 €'
    ''' with bWtop True.
    ''' </summary>
    Public Function ConvertOrNothingEuro(ByVal iSessionId As Integer, ByVal oAppli As Object, ByVal sData As String, ByVal bWtop As Boolean) As Boolean

        If sData = "" Or sData = "-" Or sData = " " Then
            GlobalVariables.GbOk = oAppli.SetCallParamsInfo(iSessionId, sData, 7)
        Else
            If bWtop = False Then
                GlobalVariables.GbOk = oAppli.SetCallParamsInfo(iSessionId, CDbl(sData).ToString("0.00", System.Globalization.CultureInfo.CreateSpecificCulture("da-DK")) & " €", 7)
            ElseIf bWtop = True Then
                GlobalVariables.GbOk = oAppli.SetCallParamsInfo(iSessionId, " / " & CDbl(sData).ToString("0.00", System.Globalization.CultureInfo.CreateSpecificCulture("da-DK")) & " €", 7)
            End If
        End If

        Return GlobalVariables.GbOk

    End Function

    ''' <summary>
    ''' Moves a scene custom-info value from infoOldKey to infoNewKey. If the old key holds text,
    ''' that text is written to the new key, replacing anything stored there, and the old key is set
    ''' to Nothing. A repeat call finds the old key empty and changes nothing. Note that
    ''' SceneSetCustomInfo takes the value before the key.
    ''' </summary>
    Public Sub GetOldToNewInfoKey(ByVal infoOldKey As String, ByVal infoNewKey As String, ByVal oScene As Object, ByVal iSessionId As Integer)

        Dim sOldValue As String
        Dim bReturn As Boolean = False

        sOldValue = oScene.SceneGetCustomInfo(iSessionId, infoOldKey)

        ' An empty or missing old value leaves both keys untouched, so a value already stored
        ' under the new key is kept as it is.
        If String.IsNullOrEmpty(sOldValue) = False Then
            ' The new key is written before the old one is cleared. If execution stops between the
            ' two calls, the value still exists under at least one key.
            bReturn = oScene.SceneSetCustomInfo(iSessionId, sOldValue, infoNewKey)
            bReturn = oScene.SceneSetCustomInfo(iSessionId, Nothing, infoOldKey)
        End If

    End Sub

End Class
