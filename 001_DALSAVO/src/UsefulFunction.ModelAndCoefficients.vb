' Finds which priced model occurs most often among the scene objects, and reads the purchase and
' sales coefficients used when building lines. ModelScene is called once per object. It adds each
' object's model price column to the shared GlobalVariables.GiNbGP counters, using slot 100 for
' standard items, and keeps the leader in GiMaxGP, GsGP and GsCMP. These globals build up across
' calls, so a fresh count depends on them being cleared first. The three GetCoefA functions turn
' stored coefficient strings into Double, while GetCoefCVente reads the sales coefficient from the
' form and keeps it in decCvente.
Partial Module UsefulFunction
    'Cste CSV
    Private Const CSV_COL_WORKTOP_PRICE_SET As Integer = 11
    Private Const CSV_NB_OF_COLUMN As Integer = 13


    ''' <summary>
    ''' Holds the last sales coefficient read by GetCoefCVente, as a Decimal, before it is returned
    ''' as Double.
    ''' </summary>
    Private decCvente As Decimal

#Region "Ressources Mobilier"
#End Region

#Region "Certains de fabriquant"
    '******************************************************************************
    '* Procedure: Function ModelScene() - Module : UsefulFunction(Male)
    '* Description: Return le nom du model le plus mis dans la scène si le fabriquant
    '* est spécial, sinon retour "100"
    '* Paramètre(s) en entrée:
    '*       iSessionId: Session Id de l'application
    '*       iObId : ObjId
    '*       iNbObj : Nombre d'objets dans la scène
    '******************************************************************************
    '* Date : 27/12/2013
    '******************************************************************************
    '
    Public Function ModelScene(ByVal iSessionId As Int32, iObId As Int32, iNbObj As Int32) As String

        Dim sRefMPrice As String = ""
        ' Both arrays are sized iObId+1, but only the slot at iObId is ever written or read.
        Dim sRefM(iObId) As String
        Dim sRefMName(iObId) As String
        Dim sCatalogName As String
        Dim sRef As String
        Dim iUnderscore As Integer
        Dim sNbGP As String
        Dim iNbGPNb As Integer

        'Get infos
        sRef = GlobalVariables.GoScene.ObjectGetInfo(iSessionId, iObId, OBJINFO_REF)
        'Get catalogue name
        sCatalogName = GlobalVariables.GoScene.ObjectGetInfo(iSessionId, iObId, OBJINFO_CATALOGNAME)

        sRefM(iObId) = GlobalVariables.GoScene.ObjectGetInfo(iSessionId, iObId, OBJINFO_MODELPRICECOLUMN)    'Get model Price Column
        sRefMName(iObId) = GlobalVariables.GoScene.ObjectGetInfo(iSessionId, iObId, OBJINFO_MODELCODE)   'Get model name

        'Uniformisation du nom
        If (sRefMName(iObId).Contains("_") = True) Then
            ' Keeps only the text before the first underscore, so "K123_B" becomes "K123"; a name
            ' with no underscore is left as it is.
            iUnderscore = sRefMName(iObId).IndexOf("_")
            sRefMName(iObId) = sRefMName(iObId).Remove(iUnderscore, (sRefMName(iObId).Length - iUnderscore))
        End If


        'Si Model Price vide, c'est un standard item
        Select Case sRefM(iObId)
            ' An empty model price column marks a standard item, which is counted in slot 100.
            Case ""
                ' The number 100 is stored as the string "100" and later used as a GiNbGP index
                ' through implicit conversion, so a non-empty price column must also be numeric
                ' text or the conversion fails.
                sNbGP = 100
            Case Else
                ' Wildcards on both sides plus ToUpper on both operands make this a
                ' case-insensitive contains test: a catalog "MYKITCAT" matches a kit name "kit".
                If sCatalogName.ToUpper() Like ("*" & sRefSupplierKitName & "*").ToUpper() Then
                    sNbGP = sRefM(iObId)
                    sRefMPrice = sRefMName(iObId)
                Else
                    ' A priced model from any other catalog is counted as a standard item as well.
                    sNbGP = 100
                End If
        End Select

        'Obtient Le model le plus commun dans la scène
        GlobalVariables.GiNbGP(sNbGP) = GlobalVariables.GiNbGP(sNbGP) + 1
        ' iNbGPNb now holds this model's running count, including the current object.
        iNbGPNb = GlobalVariables.GiNbGP(sNbGP)

        If GlobalVariables.GiNbGP(sNbGP) >= iNbGPNb Then
            If sNbGP <> 100 Then
                iNbGPNb = GlobalVariables.GiNbGP(sNbGP)
                ' Strict greater-than keeps the earlier leader on a tie: if model 5 reaches 2
                ' first and model 7 then reaches 2, GsGP stays 5.
                If iNbGPNb > GlobalVariables.GiMaxGP Then        'Pour le dernier char
                    GlobalVariables.GiMaxGP = iNbGPNb
                    GlobalVariables.GsGP = sNbGP
                    GlobalVariables.GsCMP = sRefMPrice
                    Select Case GlobalVariables.GsSupplierId
                        Case CODE_SUPPLIER_WE
                            'On supprime le 'K devant le nom de la CMP ..
                            If Char.IsLetter(GlobalVariables.GsCMP, 0) = True Then
                                ' For this supplier a leading letter is dropped from the model
                                ' code, so "K123" becomes "123"; a code starting with a digit is
                                ' kept.
                                GlobalVariables.GsCMP = (Mid(GlobalVariables.GsCMP, 2, GlobalVariables.GsCMP.Length - 1))
                            End If
                    End Select
                End If
            End If
        End If
        ' When the standard-item count equals the object count passed in, no priced set was found,
        ' and GbDonotOpenForm is set in both branches.
        If GlobalVariables.GiNbGP(100) = iNbObj Then    'All Standard Items
            ' The flag flips on each such call, so the warning appears only on calls where the
            ' flag was False and is skipped on the next one.
            If GlobalVariables.GbMessageShowOneTime Then
                GlobalVariables.GbMessageShowOneTime = False
                GlobalVariables.GbDonotOpenForm = True
            Else
                GlobalVariables.GbMessageShowOneTime = True
                GlobalVariables.GbDonotOpenForm = True
                ' Any language code not listed falls back to the English text.
                Select Case GlobalVariables.GLanguage
                    Case "FRA"
                        MessageBox.Show("Il n'y a pas d'objet 'Set' dans la scène.", "Attention", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Case "ESP"
                        MessageBox.Show("No hay ningún objeto 'Bloque' en la escena.", "Atención", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Case "ENG"
                        MessageBox.Show("There is no object 'Set' in the scene.", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Case "DEU"
                        MessageBox.Show("Sich kein Objekt 'Block' in der Szene.", "Achtung", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Case "HUN"
                        MessageBox.Show("Nincs kihelyezett elem a terven.", "Figyelem", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Case "ROM"
                        MessageBox.Show("Nu există niciun obiect în imagine.", "Atenţie", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Case Else
                        MessageBox.Show("There is no object 'Set' in the scene.", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End Select
            End If
        End If

        If GlobalVariables.GbDebugGP Then
            MsgBox("iObId: " & iObId & vbCrLf &
                   "Réf: " & sRef & vbCrLf &
                   "GiNbGP(" & sNbGP & "): " & GlobalVariables.GiNbGP(sNbGP) & vbCrLf &
                   "ValeurMax: " & iNbGPNb & vbCrLf &
                   "GiMaxGP: " & GlobalVariables.GiMaxGP & vbCrLf &
                   "GsGP: " & GlobalVariables.GsGP, , "GbDebugGP")
        End If

        ' Returns the current leader, not this object's model; if no priced model has yet beaten
        ' GiMaxGP, GsGP keeps whatever it held before.
        Return GlobalVariables.GsGP
    End Function
#End Region

#Region "Return Coef pour modif lignes"
    '******************************************************************************
    '* Procedure:   GetCoefABrut(),GetCoefANetAcc(),GetCoefANetApp(),GetCoefCVente() 
    '* Description: Return des coeffs utilisés mais avec retraitement de ceux-ci
    '*              POUR CREATION DES LIGNES .XML                                   												
    '* Paramètre(s) en entrée: 
    '******************************************************************************
    '* Date : 09/12/2013
    '******************************************************************************
    '
    Public Function GetCoefABrut() As Double
        Dim dblCoefAchat As Double
        ' An empty coefficient is written back as "1" into the global itself, so later readers
        ' also get 1 and prices stay unchanged.
        If (GlobalVariables.GsCoefAKitchen = "") Then                    'Si a vide => fix à 1
            GlobalVariables.GsCoefAKitchen = "1"                         'Remet fact à 1
        End If

        'Conversion en decimal avec virgule
        dblCoefAchat = Convert.ToDouble(GlobalVariables.GsCoefAKitchen.Replace(".", GsDecimalSeparator))
        ' The debug box shows the kitchen set amount multiplied by this coefficient.
        If GlobalVariables.GbDebugCoefTVA Then
            MsgBox("Coef Achat Kitchen: " & GlobalVariables.GsCoefAKitchen & vbCrLf &
                   "Coef Calc: " & dblCoefAchat & vbCrLf &
                   "Val: " & GlobalVariables.GdAmountHTKitchenSet * dblCoefAchat,
                   , "GbDebugCoefTVA")
        End If
        Return dblCoefAchat
    End Function

    Public Function GetCoefANetAcc() As Double
        Dim dblCoefAchat As Double

        ' Follows the same rule as GetCoefABrut: empty becomes "1" in the global, then the dot is
        ' replaced by the separator.
        If (GlobalVariables.GsCoefAAccessorie = "") Then                    'Si a vide => fix à 1
            GlobalVariables.GsCoefAAccessorie = "1"                            'Remet fact à 1
        End If
        'Conversion en decimal avec virgule
        dblCoefAchat = Convert.ToDouble(GlobalVariables.GsCoefAAccessorie.Replace(".", GsDecimalSeparator))
        ' This debug value also multiplies the kitchen set amount by the accessory coefficient.
        If GlobalVariables.GbDebugCoefTVA Then
            MsgBox("Coef Achat Accessoire: " & GlobalVariables.GsCoefAAccessorie & vbCrLf &
                   "Coef Calc: " & dblCoefAchat & vbCrLf &
                   "Val: " & GlobalVariables.GdAmountHTKitchenSet * dblCoefAchat,
                   , "GbDebugCoefTVA")
        End If
        Return dblCoefAchat
    End Function

    Public Function GetCoefANetApp() As Double
        Dim dblCoefAchat As Double

        ' Follows the same rule as GetCoefABrut, applied to the appliance coefficient.
        If (GlobalVariables.GsCoefAAppliance = "") Then                    'Si a vide => fix à 1
            GlobalVariables.GsCoefAAppliance = "1"                            'Remet fact à 1
        End If
        'Conversion en decimal avec virgule
        dblCoefAchat = Convert.ToDouble(GlobalVariables.GsCoefAAppliance.Replace(".", GsDecimalSeparator))
        If GlobalVariables.GbDebugCoefTVA Then
            MsgBox("Coef Achat Electro: " & GlobalVariables.GsCoefAAppliance & vbCrLf &
                   "Coef Calc: " & dblCoefAchat & vbCrLf &
                   "Val: " & GlobalVariables.GdAmountHTKitchenSet * dblCoefAchat,
                   , "GbDebugCoefTVA")
        End If
        Return dblCoefAchat
    End Function

    Public Function GetCoefCVente() As Double
        ' Reads directly from the form's text box rather than from a stored global, so GfSGForm
        ' must be set. CDec parses with the current culture and throws on empty or non-numeric
        ' text.
        decCvente = CDec((GlobalVariables.GfSGForm.CoefVenteSet_TBX.Text))    ' Prendre UNIQUEMENT la partie VENTE
        Return Convert.ToDouble(decCvente)
    End Function
#End Region

End Module
