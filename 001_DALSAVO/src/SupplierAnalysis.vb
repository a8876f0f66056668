''' <summary> 
''' Finds the supplier of the current heading's catalogue and whether its articles are to be ordered.
''' </summary> 
Public Class SupplierAnalysis

    ''' <summary>
    ''' CurrentAppli and CurrentScene are typed Object, so every member call on them is late-bound
    ''' and resolved only at run time; each call passes CurrentSessionId.
    ''' </summary>
    Public Property CurrentAppli() As Object
    Public Property CurrentScene() As Object
    Public Property CurrentSessionId() As Integer
    ''' <summary>
    ''' SupplierIdent keeps the last result between calls; while it is empty, the identification
    ''' methods reload GenCatFileName from the heading, and CatalogGetName uses GenCatFileName.
    ''' </summary>
    Public Property SupplierIdent() As String
    Public Property GenCatFileName() As String

    ''' <summary>
    ''' CurrentAppli and CurrentScene stay Nothing here, so they must be set before any method that
    ''' queries them is called.
    ''' </summary>
    Public Sub New()

    End Sub

    Public Sub New(appli As Object, scene As Object, sessionId As Integer)
        CurrentAppli = appli
        CurrentScene = scene
        CurrentSessionId = sessionId
    End Sub

    Public Function CatalogDir() As String
        ' AppliInfo.CatalogDir, the value 3, is the info index passed to AppliGetinfo.
        Return CurrentAppli.AppliGetinfo(CurrentSessionId, AppliInfo.CatalogDir)
    End Function

    Public Function Number() As Long
        Return CurrentAppli.GetSuppliersNb(CurrentSessionId)
    End Function

    Public Function CatalogsNb(suprank As Long) As Long
        Return CurrentAppli.GetSupplierCatalogsNb(CurrentSessionId, suprank)
    End Function

    Public Function CatalogFileName(suprank As Integer, catrank As Integer) As String
        Return CurrentAppli.GetSupplierCatalogFileNameFromRank(CurrentSessionId, suprank, catrank)
    End Function

    Public Function CatalogGetName() As String
        ' The path joins CatalogDir with GenCatFileName plus ".cat", e.g. folder Cat and name ABC
        ' give Cat\ABC.cat; GenCatFileName must already be set by an identification method.
        Return CurrentAppli.CatalogGetName(IO.Path.Combine(CatalogDir, GenCatFileName & Extension.CAT))
    End Function

    Public Function HeadingCatalogFileNameWithoutExtension() As String
        Return CurrentScene.SceneGetKeywordInfo(CurrentSessionId, "@Rubrique.CatalogueNomFichier()")
    End Function

    Public Function HeadingCatalogFileNameWithExtension() As String
        Return HeadingCatalogFileNameWithoutExtension() & DALSAVO.Extension.CAT
    End Function


    Public Function IdentificationFromRank(suprank As Long) As String
        Return CurrentAppli.GetSupplierIdentFromRank(CurrentSessionId, suprank)
    End Function

    Public Function ObjectIdFromRank(rank As Long) As Long
        ' The scene returns -1 when no object has this rank.
        Dim objectId As Long = CurrentScene.SceneGetObjectId(CurrentSessionId, rank)
        If objectId = -1 Then
            ' Nothing in a Long function becomes 0, so a missing object is reported as 0, not -1.
            Return Nothing
        Else
            Return objectId
        End If
    End Function

    Public Function IdentificationFromObjectId(objectId As Long) As String
        Dim ident As String = CurrentScene.ObjectGetInfo(CurrentSessionId, objectId, ObjectInfo.SupplierId)
        If String.IsNullOrEmpty(ident) Then
            ' Both an empty and a null supplier ident come back as Nothing.
            Return Nothing
        Else
            Return ident
        End If
    End Function

    Public Function ArticleIsOrder(objectId As Long) As Boolean
        Dim res As Object = CurrentScene.ObjectGetInfo(CurrentSessionId, objectId, ObjectInfo.ToBeOrdered)
        ' Only an info value equal to "1" marks the article as to be ordered; any other value,
        ' including empty, gives False.
        If res = "1" Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Find the number of scene object
    ''' </summary>
    Public Function GetSceneObjectsNb() As Long
        ' The count is the upper bound of the 1-based rank loop in IsOrdered.
        Return CurrentScene.SceneGetObjectsNb(CurrentSessionId)
    End Function

    ''' <summary>
    ''' This function return the supplier identification
    ''' </summary>
    ''' <returns>Return the supplier identifcation if the identification was successful else return nothing</returns>
    Public Function GetIdentificationFromSupplierAcceptBlockSet() As String
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '' Function for find supplierIdent                                                     ''
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        If String.IsNullOrEmpty(SupplierIdent) And Not String.IsNullOrEmpty(HeadingCatalogFileNameWithoutExtension) Then
            ' The first branch runs while no supplier is known; the second runs when the heading's
            ' catalogue has changed. An empty heading name keeps the previous GenCatFileName in
            ' both cases.
            GenCatFileName = HeadingCatalogFileNameWithoutExtension()
        ElseIf Not HeadingCatalogFileNameWithoutExtension.Equals(GenCatFileName) And Not String.IsNullOrEmpty(HeadingCatalogFileNameWithoutExtension) Then
            GenCatFileName = HeadingCatalogFileNameWithoutExtension()
        End If
        '''''''''''''''''''''''''''''''''''''''''''''''''''"
        ''Accepte suppliers ''
        '''''''''''''''''''''''''''''''''''''''''''''''''''"

        Dim listAcceptSupplier As List(Of String) = AcceptToHaveBlockSetList()

        '''''''''''''''''''''''''''''''''''''''''''''''''''"
        ''White or black list for have a blockset name''
        '''''''''''''''''''''''''''''''''''''''''''''''''''"

        Dim words As String() = CatalogGetName.Split(DALSAVO.CharTool.WhiteSpace)
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''"
        ''Condition for known when is "Burger, Schuller, Studio Design, Häcker, Alno, Nolte'.''
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        If listAcceptSupplier.Contains(words(0).ToUpper()) Or (words.Length > 1 AndAlso listAcceptSupplier.Contains((words(0) & DALSAVO.CharTool.WhiteSpace & words(1)).ToUpper())) Then
            ' The upper-cased first word of the catalogue name, or its first two words, was
            ' tested, e.g. Nobilia Xpress gives NOBILIA and Studio Design 2024 STUDIO DESIGN.
            ' Ranks start at 1, and the first catalogue whose file name equals GenCatFileName
            ' decides the supplier.
            For i As Long = 1 To Number()
                ' The For bounds Number() and CatalogsNb(i) are evaluated once when each loop
                ' starts, and suppliers and catalogues are both ranked from 1.
                For j As Long = 1 To CatalogsNb(i)
                    If CatalogFileName(i, j).Equals(GenCatFileName) And Not String.IsNullOrEmpty(CatalogFileName(i, j)) Then
                        SupplierIdent = IdentificationFromRank(i)
                        Return SupplierIdent
                    Else
                        ' Each catalogue that does not match clears SupplierIdent, so after a
                        ' failed search it is empty and the next call reloads GenCatFileName. With
                        ' no suppliers the loops never run and the previous value is returned.
                        SupplierIdent = String.Empty
                    End If
                Next
            Next
        Else
            ' An unaccepted catalogue name returns an empty string and leaves SupplierIdent
            ' unchanged.
            Return String.Empty
        End If
        Return SupplierIdent
    End Function

    Public Function GetIdentification() As String
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '' Function for find supplierIdent                                                ''
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        If String.IsNullOrEmpty(SupplierIdent) And Not String.IsNullOrEmpty(HeadingCatalogFileNameWithoutExtension) Then
            GenCatFileName = HeadingCatalogFileNameWithoutExtension()
        ElseIf Not HeadingCatalogFileNameWithoutExtension.Equals(GenCatFileName) And Not String.IsNullOrEmpty(HeadingCatalogFileNameWithoutExtension) Then
            GenCatFileName = HeadingCatalogFileNameWithoutExtension()
        End If
        ' This is the same rank search as in GetIdentificationFromSupplierAcceptBlockSet, with no
        ' check against the accepted supplier list.
        For i As Long = 1 To Number()
            For j As Long = 1 To CatalogsNb(i)
                If CatalogFileName(i, j).Equals(GenCatFileName) And Not String.IsNullOrEmpty(CatalogFileName(i, j)) Then
                    SupplierIdent = IdentificationFromRank(i)
                    Return SupplierIdent
                Else
                    SupplierIdent = String.Empty
                End If
            Next
        Next

        Return SupplierIdent

    End Function

    ''' <summary>
    ''' Return Accept suppliers have order
    ''' </summary>
    ''' <returns>a list of string</returns>
    Public Function AcceptToHaveBlockSetList() As List(Of String)
        Dim listAccept As New List(Of String)
        ' Entries are upper-cased to match the upper-cased catalogue words. ToUpper keeps Ü and Ä
        ' as they are, so the spellings with and without the umlaut are both listed.
        listAccept.Add("Schuller".ToUpper)
        listAccept.Add("Schüller".ToUpper)
        listAccept.Add("Nobilia".ToUpper)
        listAccept.Add("Bauformat".ToUpper)
        listAccept.Add("Burger".ToUpper)
        listAccept.Add("Hacker".ToUpper)
        listAccept.Add("Häcker".ToUpper)
        listAccept.Add("Impuls".ToUpper)
        listAccept.Add("Pino".ToUpper)
        listAccept.Add("Wellmann".ToUpper)
        listAccept.Add("Alno".ToUpper)
        listAccept.Add("Nolte".ToUpper)
        ' This is the only two-word entry, found by testing the first two words of the catalogue
        ' name together.
        listAccept.Add("Studio Design".ToUpper)
        Return listAccept
    End Function

    ''' <summary>
    ''' Check if the suppliersident is order
    ''' </summary>
    ''' <param name="genericSupplierIdent">generic supplier identification</param>
    ''' <returns>Return true if the supplier is order otherwise return false</returns>
    Public Function IsOrdered(genericSupplierIdent As String) As Boolean
        ' IsOrdered returns True at the first scene object whose supplier ident equals the
        ' argument and whose article is flagged to be ordered.
        For i As Long = 1 To GetSceneObjectsNb()
            ' ObjectIdFromRank and IdentificationFromObjectId are queried again at each use, so
            ' one rank can cost several scene calls.
            If Not String.IsNullOrEmpty(ObjectIdFromRank(i)) And Not String.IsNullOrEmpty(IdentificationFromObjectId(ObjectIdFromRank(i))) Then
                ' The operands of And are always both evaluated, so ArticleIsOrder also runs when
                ' the idents differ.
                If IdentificationFromObjectId(ObjectIdFromRank(i)) = genericSupplierIdent And ArticleIsOrder(ObjectIdFromRank(i)) Then
                    Return True
                End If
            End If
        Next
        ' This is reached when no object matched, including when the scene has no objects.
        Return False
    End Function


End Class
