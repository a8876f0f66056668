' Maps scene objects, catalogue names and catalogue codes to supplier codes, and adjusts the main
' form to the supplier found. NIdentifySupplier turns a supplier code into a display name. Through
' NEnableWTSetAndRowNumberNGDS it also shows or hides the WT set box and sizes the NGDS grid. The
' two RetrieveTheSupplierId functions turn a catalogue name prefix or a catalogue code into a
' supplier code. ObjectsBelongToGoodSupplier walks the scene's factorized objects, derives each
' object's supplier from its code and stops at the first object whose catalogue name contains that
' supplier's reference name, leaving the results in module and global state.
' IsTheFileCSVIsInTheSpace asks for a set CSV file when space.ini names none.
Imports KD.SDK
Imports System.IO
Imports System.Resources

Partial Module UsefulFunction

    ''' <summary>
    ''' Info codes passed to the scene's ObjectGetInfo, alongside OBJINFO_CATALOGNAME and
    ''' OBJINFO_CATALOGCODE used below.
    ''' </summary>
    Private Const OBJINFO_SUPPLIERID As Integer = 63
    Private Const OBJINFO_HEADINGRANK As Integer = 183
    Private Const OBJINFO_POINTVALUE As Integer = 194

    ''' <summary>
    ''' Point value of the first matching object, set by ObjectsBelongToGoodSupplier; when no object
    ''' matches it keeps whatever value it had before.
    ''' </summary>
    Private sPointValueKitchen As String

    ''' <summary>
    ''' Used to identify the supplier and enable VARIANT
    ''' </summary>
    Public Function NIdentifySupplier(sSupplierId As String) As String

        ' Each branch both sets the returned name and configures the main form, so even a call
        ' made only for the name changes the form. Only CODE_SUPPLIER_IM and CODE_SUPPLIER_PI
        ' enable the WT set box and give the NGDS grid five rows. Every other code, including
        ' CODE_SUPPLIER_SD and any unknown code that returns "", hides the box and gives four
        ' rows.
        Dim sRetour As String = ""
        Select Case sSupplierId
            Case CODE_SUPPLIER_SC
                sRetour = "Schuller"
                NEnableWTSetAndRowNumberNGDS(False, 4)
            Case CODE_SUPPLIER_NB
                sRetour = "Nobilia"
                NEnableWTSetAndRowNumberNGDS(False, 4)
            Case CODE_SUPPLIER_BF
                sRetour = "Bauformat"
                NEnableWTSetAndRowNumberNGDS(False, 4)
            Case CODE_SUPPLIER_BG
                sRetour = "Burger"
                NEnableWTSetAndRowNumberNGDS(False, 4)
            Case CODE_SUPPLIER_HC
                sRetour = "Hacker"
                NEnableWTSetAndRowNumberNGDS(False, 4)
            Case CODE_SUPPLIER_IM
                sRetour = "Impuls"
                NEnableWTSetAndRowNumberNGDS(True, 5)
            Case CODE_SUPPLIER_PI
                sRetour = "Pino"
                NEnableWTSetAndRowNumberNGDS(True, 5)
            Case CODE_SUPPLIER_WE
                sRetour = "Wellmann"
                NEnableWTSetAndRowNumberNGDS(False, 4)
            Case CODE_SUPPLIER_AL
                sRetour = "Alno"
                NEnableWTSetAndRowNumberNGDS(False, 4)
            Case CODE_SUPPLIER_NO
                sRetour = "Nolte"
                NEnableWTSetAndRowNumberNGDS(False, 4)
            Case Else
                sRetour = ""
                NEnableWTSetAndRowNumberNGDS(False, 4)

        End Select
        Return sRetour

    End Function

    ''' <summary>
    ''' Enable the WT set check box and set the row number of the NGDS grid
    ''' </summary>
    Public Sub NEnableWTSetAndRowNumberNGDS(bEnable As Boolean, iRowCount As Integer)

        ' The box is enabled, ticked and shown together, so a supplier without WT sets never
        ' leaves it ticked while hidden. Setting RowCount resizes the grid, adding or removing
        ' rows to reach the count. Any exception raised while setting these controls is caught and
        ' ignored, and the call returns normally.
        With GlobalVariables.GfForm
            Try
                .WTSet_CHB.Enabled = bEnable
                .WTSet_CHB.Checked = bEnable
                .WTSet_CHB.Visible = bEnable
                .NGDS_DGV.RowCount = iRowCount
            Catch ex As Exception

            End Try
        End With

    End Sub

    ''' <summary>
    ''' Used for verifying that the CSV file is present in the one used
    ''' </summary>
    Public Sub IsTheFileCSVIsInTheSpace()

        ' Only an empty BlockSets/Open entry in space.ini leads to the prompt. A non-empty entry
        ' skips everything here, and the file it names is not looked up on disk.
        If INIRead(SpaceIni.PathName.Dir, "BlockSets", "Open", Nothing) = "" Then

            ' Lets pending window messages be handled before the modal message box opens.
            System.Windows.Forms.Application.DoEvents()

            ' The text follows the three-letter language code; any code not listed gets the
            ' English text.
            If GlobalVariables.GLanguage = "FRA" Then
                MessageBox.Show("Un fichier Data est manquant." + vbNewLine + "Veuillez sélectionner un fichier SET (CSV).", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ElseIf GlobalVariables.GLanguage = "ESP" Then
                MessageBox.Show("Un archivo de datos no se encuentra." + vbNewLine + "Por favor, seleccione un archivo BLOQUE (CSV).", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ElseIf GlobalVariables.GLanguage = "ENG" Then
                MessageBox.Show("A Data file is missing." + vbNewLine + "Please select a SET file (CSV).", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ElseIf GlobalVariables.GLanguage = "DEU" Then
                MessageBox.Show("Eine Datendatei fehlt." + vbNewLine + "Bitte wählen Sie eine Block-Datei (CSV).", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ElseIf GlobalVariables.GLanguage = "HUN" Then
                MessageBox.Show("Az adatfájl hiányzik." + vbNewLine + "Kérjük, válasszon egy blokk fájlt (CSV).", "Információ", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ElseIf GlobalVariables.GLanguage = "ROM" Then
                MessageBox.Show("Un fişier de date lipseşte." + vbNewLine + "Vă rugăm să selectaţi un fişier SET (CSV).", "Informaţii", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                MessageBox.Show("A Data file is missing." + vbNewLine + "Please select a SET file (CSV).", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

            ' The main form stays hidden while the file dialog is open, and this method neither
            ' shows it again nor reads the chosen file name. Cancel only sets GbCancel, leaving
            ' the caller to act on it.
            GlobalVariables.GfForm.Hide()
            If GlobalVariables.GfForm.OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
                GlobalVariables.GbCancel = True
            End If

        End If

    End Sub

    ''' <summary>
    ''' Retrieve the supplier id according to the supplier name
    ''' </summary>
    Public Function RetrieveTheSupplierIdPerName(Name As String) As String
        Dim arr() As String
        ' The supplier is taken from the part before the first underscore; a name without an
        ' underscore is tested whole. For example, "HACKER_X" is tested as "HACKER" and gives
        ' CODE_SUPPLIER_HC.
        arr = Name.Split("_"c)


        If arr.Length >= 0 Then
            Select Case arr(0)
                Case "SCHULLER"
                    Return CODE_SUPPLIER_SC
                Case "NOBILIA"
                    Return CODE_SUPPLIER_NB
                Case "BAUFORMAT"
                    Return CODE_SUPPLIER_BF
                Case "BURGER"
                    Return CODE_SUPPLIER_BG
                Case "HACKER"
                    Return CODE_SUPPLIER_HC
                Case "IMPULS"
                    Return CODE_SUPPLIER_IM
                Case "PINO"
                    Return CODE_SUPPLIER_PI
                Case "WELLMANN"
                    Return CODE_SUPPLIER_WE
                Case "ALNO"
                    Return CODE_SUPPLIER_AL
                Case "NOLTE"
                    Return CODE_SUPPLIER_NO
                Case "STUDIO DESIGN"
                    Return CODE_SUPPLIER_SD
                Case Else
                    Return ""
            End Select

        Else
            Return ""
        End If

    End Function

    ''' <summary>
    ''' Retrieve the supplier id according to the supplier code
    ''' </summary>
    Public Function RetrieveTheSupplierIdPerCode(Code As String) As String

        ' Several catalogue codes can give one supplier: "NBCU", "NBEL" and "NBAC" all give
        ' CODE_SUPPLIER_NB. No code here gives CODE_SUPPLIER_AL, so objects are never resolved to
        ' that supplier in ObjectsBelongToGoodSupplier.
        If Code.Length >= 0 Then
            Select Case Code
                Case "SCCU", "SCEL"
                    Return CODE_SUPPLIER_SC
                Case "NBCU", "NBEL", "NBAC"
                    Return CODE_SUPPLIER_NB
                Case "BCCU"
                    Return CODE_SUPPLIER_BF
                Case "BGCU"
                    Return CODE_SUPPLIER_BG
                Case "HCCU", "HAEG"
                    Return CODE_SUPPLIER_HC
                Case "INCU", "IMCU"
                    Return CODE_SUPPLIER_IM
                Case "PICU"
                    Return CODE_SUPPLIER_PI
                Case "WECU"
                    Return CODE_SUPPLIER_WE
                Case "NOCO"
                    Return CODE_SUPPLIER_NO
                Case "SDCU", "SDEL", "SDAC"
                    Return CODE_SUPPLIER_SD
                Case Else
                    Return ""
            End Select

        Else
            Return ""
        End If

    End Function


    ''' <summary>
    ''' Identify the supplier and retrieve the point according to this one
    ''' </summary>
    Public Function ObjectsBelongToGoodSupplier(ByVal iSessionId As Integer,
                                                ByVal iNbObj As Integer) As Boolean

        ' Becomes True only at the first matching object, and the loop then exits, so later
        ' objects never overwrite sSupplierId or sPointValueKitchen.
        Dim bBoolCheck As Boolean = False
        Dim iObjectId As Integer = 0
        Const iObjectVirtualBlock = 8
        Dim sVirtualBlockObj As String = ""

        ' Objects are visited by rank, from 1 up to iNbObj, in the factorized list of all
        ' headings.
        For iInd As Integer = 1 To iNbObj

            iObjectId = GlobalVariables.GoScene.HeadingGetObjectId(iSessionId, OBJLIST_ALLHEADINGS, OBJLIST_FACTORIZED, iInd)

            ' Name 
            sCatNameObj = GlobalVariables.GoScene.ObjectGetInfo(iSessionId, iObjectId, OBJINFO_CATALOGNAME)
            ' Code 
            sCatCodeObj = GlobalVariables.GoScene.ObjectGetInfo(iSessionId, iObjectId, OBJINFO_CATALOGCODE)
            ' Heading 
            sCatHeadingObj = GlobalVariables.GoScene.ObjectGetInfo(iSessionId, iObjectId, OBJINFO_HEADINGRANK)
            ' Virtual block 
            sVirtualBlockObj = GlobalVariables.GoScene.ObjectGetInfo(iSessionId, iObjectId, iObjectVirtualBlock)

            'Ajout 27/03/2017
            If sCatNameObj <> "" Then
                ' An object with an empty catalogue name takes the name and code of the last
                ' object that had one, kept in the module-level Save variables. It is then judged
                ' against that object's supplier. Before any named object is seen, these variables
                ' hold whatever earlier calls left in them.
                sCatNameObjSave = sCatNameObj
                sCatNameObj = sCatNameObjSave
                sCatCodeObjSave = sCatCodeObj
                sCatCodeObj = sCatCodeObjSave
            Else
                sCatNameObj = sCatNameObjSave
                sCatCodeObj = sCatCodeObjSave
            End If

            ' GsSupplierId is overwritten on every pass, so after a loop with no match it holds
            ' the supplier derived from the last object visited.
            GlobalVariables.GsSupplierId = RetrieveTheSupplierIdPerCode(sCatCodeObj)
            ' The reference names are upper-case supplier names. Only CODE_SUPPLIER_NO gives the
            ' kit and accessory names a value different from the main name.
            Select Case GlobalVariables.GsSupplierId
                Case CODE_SUPPLIER_SC
                    sRefSupplierName = "SCHULLER"
                    sRefSupplierKitName = "SCHULLER"
                    sRefSupplierAppName = "SCHULLER"
                    sRefSupplierAccName = "SCHULLER"

                Case CODE_SUPPLIER_NB

                    sRefSupplierName = "NOBILIA"
                    sRefSupplierKitName = "NOBILIA"
                    sRefSupplierAppName = "NOBILIA"
                    sRefSupplierAccName = "NOBILIA"
                Case CODE_SUPPLIER_BF

                    sRefSupplierName = "BAUFORMAT"
                    sRefSupplierKitName = "BAUFORMAT"
                    sRefSupplierAppName = "BAUFORMAT"
                    sRefSupplierAccName = "BAUFORMAT"

                Case CODE_SUPPLIER_BG
                    sRefSupplierName = "BURGER"
                    sRefSupplierKitName = "BURGER"
                    sRefSupplierAppName = "BURGER"
                    sRefSupplierAccName = "BURGER"

                Case CODE_SUPPLIER_HC
                    sRefSupplierName = "HACKER"
                    sRefSupplierKitName = "HACKER"
                    sRefSupplierAppName = "HACKER"
                    sRefSupplierAccName = "HACKER"

                Case CODE_SUPPLIER_IM
                    sRefSupplierName = "IMPULS"
                    sRefSupplierKitName = "IMPULS"
                    sRefSupplierAppName = "IMPULS"
                    sRefSupplierAccName = "IMPULS"

                Case CODE_SUPPLIER_PI
                    sRefSupplierName = "PINO"
                    sRefSupplierKitName = "PINO"
                    sRefSupplierAppName = "PINO"
                    sRefSupplierAccName = "PINO"

                Case CODE_SUPPLIER_WE
                    sRefSupplierName = "WELLMANN"
                    sRefSupplierKitName = "WELLMANN"
                    sRefSupplierAppName = "WELLMANN"
                    sRefSupplierAccName = "WELLMANN"

                Case CODE_SUPPLIER_NO
                    sRefSupplierName = "NOLTE"
                    sRefSupplierKitName = "NOLTE ECO"
                    sRefSupplierAppName = "NOLTE"
                    sRefSupplierAccName = "NOLTE ECO"

                Case CODE_SUPPLIER_SD
                    sRefSupplierName = "STUDIO DESIGN"
                    sRefSupplierKitName = "STUDIO DESIGN"
                    sRefSupplierAppName = "STUDIO DESIGN"
                    sRefSupplierAccName = "STUDIO DESIGN"

                Case Else
                    sRefSupplierName = ""
                    sRefSupplierKitName = ""
                    sRefSupplierAppName = ""
                    sRefSupplierAccName = ""

            End Select

            ' The test is a case-insensitive substring test using Like. An unrecognised code
            ' leaves the supplier name "", and such an object never matches.
            If sRefSupplierName <> "" AndAlso sCatNameObj.ToUpper Like ("*" & sRefSupplierName & "*").ToUpper Then
                ' Example: an object with code "WECU" resolves to CODE_SUPPLIER_WE. It matches
                ' when its catalogue name contains that supplier's reference name in any letter
                ' case, and its supplier id and point value are then kept.
                sSupplierId = GlobalVariables.GoScene.ObjectGetInfo(iSessionId, iObjectId, OBJINFO_SUPPLIERID)
                sPointValueKitchen = GlobalVariables.GoScene.ObjectGetInfo(iSessionId, iObjectId, OBJINFO_POINTVALUE)
                bBoolCheck = True
                Exit For
            Else
                If Not bBoolCheck Then
                    bBoolCheck = False
                End If
            End If

        Next

        ' False when iNbObj is 0 or less, since the loop body then never runs, and also when no
        ' visited object matched.
        Return bBoolCheck

    End Function

End Module
