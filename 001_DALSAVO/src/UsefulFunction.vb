' Helper routines for the set-calculation window. They find the install folder by walking up from
' the running directory, read and write INI values through the Win32 profile-string calls, and put
' a localized title and version on the main form. They also load the set CSV to learn the
' supplier. Both CSV loaders fill the shared line arrays sCSVtextFile and GsCSVtextFile and set
' GsSupplierId. On a bad file they hide the form and reopen a file dialog, setting GbCancel if the
' user cancels. GsFileNameSetCsv and the base paths must already be set before either loader is
' called.
#Region "Imports"

Imports System.IO
Imports System.Text
Imports System.Windows.Forms
Imports KD.SDK

#End Region ' Imports

Partial Module UsefulFunction

#Region "Constants"

    ''' <summary>
    ''' Heading ranks are kept as text, so they are compared with string values rather than numbers;
    ''' there is no constant for rank 5.
    ''' </summary>
    Private Const HEADINGRANK_KITCHEN_0 As String = "0"
    Private Const HEADINGRANK_KITCHEN_1 As String = "1"
    Private Const HEADINGRANK_KITCHEN_2 As String = "2"
    Private Const HEADINGRANK_KITCHEN_3 As String = "3"
    Private Const HEADINGRANK_APPLIANCE As String = "4"
    Private Const HEADINGRANK_ACCESSORIE As String = "6"

    ''' <summary>
    ''' Index values for header information; each one selects which header field a lookup reads, so
    ''' changing a number changes the field reached.
    ''' </summary>
    Private Const HDRINFO_DISCOUNTVALUE As Integer = 1

    Private Const HDRINFO_VATCOEFF1 As Integer = 4

    Private Const OBJLIST_ALLHEADINGS As Integer = 0

    Private Const OBJLIST_FACTORIZED As Integer = 0

    ''' <summary>
    ''' Index values for object information fields; several share the value 0 with the list
    ''' constants above, so they are told apart by where they are used, not by value.
    ''' </summary>
    Private Const OBJINFO_CATALOGFILENAME As Integer = 0
    Private Const OBJINFO_CATALOGNAME As Integer = 1
    Private Const OBJINFO_CATALOGCODE As Integer = 2
    Private Const OBJINFO_NAME As Integer = 5
    Private Const OBJINFO_KEYREF As Integer = 7
    Private Const OBJINFO_REF As Integer = 8
    Private Const OBJINFO_TYPE As Integer = 32
    Private Const OBJINFO_QUANTITY As Integer = 35
    Private Const OBJINFO_LAYER As Integer = 42
    Private Const OBJINFO_PRICE As Integer = 43
    Private Const OBJINFO_VATTYPE As Integer = 48
    Private Const OBJINFO_DESCRIPTION As Integer = 49
    Private Const OBJINFO_MODELCODE As Integer = 65
    Private Const OBJINFO_MODELPRICECOLUMN As Integer = 66
    Private Const OBJINFO_BASEPRICE As Integer = 172
    Private Const OBJINFO_OCCURRENCESNB As Integer = 179
    Private Const OBJINFO_ISQUOTED As Integer = 186
    Private Const OBJINFO_DEFAULTSALESCOEFF As Integer = 196
    Private Const OBJINFO_PURCHASECOEFF As Integer = 197
    Private Const OBJINFO_ECOPARTMOBCODE As Integer = 229

    ''' <summary>
    ''' Column positions in one semicolon-separated line of the set CSV; CSV_COL_SUPPLIER_ID is the
    ''' one read below to take the supplier id from the first line.
    ''' </summary>
    Private Const CSV_COL_REF_SET As Integer = 0
    Private Const CSV_COL_GROUP_MODEL_SET As Integer = 1
    Private Const CSV_COL_MODEL_SET As Integer = 2

    Private Const CSV_COL_PRICE_SET As Integer = 3
    Private Const CSV_COL_KITCHEN_POINT_SET As Integer = 4
    Private Const CSV_COL_APPLIANCE_POINT_SET As Integer = 5
    Private Const CSV_COL_ACCESSORIE_POINT_SET As Integer = 6
    Private Const CSV_COL_WORKTOP_POINT_SET As Integer = 7
    Private Const CSV_COL_KITCHEN_PRICE_SET As Integer = 8
    Private Const CSV_COL_APPLIANCE_PRICE_SET As Integer = 9
    Private Const CSV_COL_ACCESSORIE_PRICE_SET As Integer = 10
    Private Const CSV_COL_SUPPLIER_ID As Integer = 12

    Private Const CSV_COL_REF_UNCOMPENSABLE As Integer = 12

    Private Const APPCALLPARAM_SUPPLIERID As Integer = 6

    Private Const CATALOGTABLE_SECTIONS As Integer = 1
    Private Const CATALOGTABLE_BLOCKS As Integer = 2
    Private Const CATALOGTABLE_ARTICLES As Integer = 3

    Private Const CATINFO_PASSWORD As Integer = 10

#End Region ' Constants

#Region "Global Variables"

    ''' <summary>
    ''' Public supplier name fields start empty and can be read from outside this module.
    ''' </summary>
    Public sRefSupplierName As String = "" ' Ref Supplier Nemname
    Public sRefSupplierKitName As String = "" ' Ref Supplier Nemname
    Public sRefSupplierAppName As String = "" ' Ref Supplier Nemname
    Public sRefSupplierAccName As String = "" ' Ref Supplier Nemname
    Private sTVAKitchenScene As String
    Private sTVAApplianceScene As String
    Private sTVAAccessorieScene As String
    ''' <summary>
    ''' Lines of the last set CSV read; both loaders reset it to an empty array before reading, so a
    ''' failed read leaves no lines from an earlier file.
    ''' </summary>
    Private sCSVtextFile() As String = Nothing
    Private sSupplierId As String = ""
    Private bAppliance As Boolean = False

    ' *-------------
    Private sCatNameObj As String = ""
    Private sCatNameObjSave As String = ""
    Private sCatCodeObj As String = ""
    Private sCatCodeObjSave As String = ""
    Private sCatHeadingObj As String = ""

    ' *---- Constants -------------------

    Private ColNGDSKitName As Integer = 0
    Private RowNGDSKitName As Integer = 0
    Private ColNGDSKitSetValue As Integer = 1
    Private RowNGDSKitSetValue As Integer = 0
    Private ColNGDSKitScnValue As Integer = 2
    Private RowNGDSKitScnValue As Integer = 0
    Private ColNGDSKitNUSEValue As Integer = 3
    Private RowNGDSKitNUSEValue As Integer = 0
    Private ColNGDSKitSUPValue As Integer = 4
    Private RowNGDSKitSUPValue As Integer = 0

    Private ColNGDSWtpName As Integer = 0
    Private RowNGDSWtpName As Integer = 1
    Private ColNGDSWtpSetValue As Integer = 1
    Private RowNGDSWtpSetValue As Integer = 1
    Private ColNGDSWtpScnValue As Integer = 2
    Private RowNGDSWtpScnValue As Integer = 1
    Private ColNGDSWtpNUSEValue As Integer = 3
    Private RowNGDSWtpNUSEValue As Integer = 1
    Private ColNGDSWtpSUPValue As Integer = 4
    Private RowNGDSWtpSUPValue As Integer = 1

    Private ColNGDSAppName As Integer = 0
    Private RowNGDSAppName As Integer = 1
    Private ColNGDSAppSetValue As Integer = 1
    Private RowNGDSAppSetValue As Integer = 1
    Private ColNGDSAppScnValue As Integer = 2
    Private RowNGDSAppScnValue As Integer = 1
    Private ColNGDSAppNUSEValue As Integer = 3
    Private RowNGDSAppNUSEValue As Integer = 1
    Private ColNGDSAppSUPValue As Integer = 4
    Private RowNGDSAppSUPValue As Integer = 1

    Private ColNGDSAccName As Integer = 0
    Private RowNGDSAccName As Integer = 2
    Private ColNGDSAccSetValue As Integer = 1
    Private RowNGDSAccSetValue As Integer = 2
    Private ColNGDSAccScnValue As Integer = 2
    Private RowNGDSAccScnValue As Integer = 2
    Private ColNGDSAccNUSEValue As Integer = 3
    Private RowNGDSAccNUSEValue As Integer = 2
    Private ColNGDSAccSUPValue As Integer = 4
    Private RowNGDSAccSUPValue As Integer = 2

    Private ColNGDSTotName As Integer = 0
    Private RowNGDSTotName As Integer = 3
    Private ColNGDSTotSetValue As Integer = 1
    Private RowNGDSTotSetValue As Integer = 3
    Private ColNGDSTotScnValue As Integer = 2
    Private RowNGDSTotScnValue As Integer = 3
    Private ColNGDSTotNUSEValue As Integer = 3
    Private RowNGDSTotNUSEValue As Integer = 3
    Private ColNGDSTotSUPValue As Integer = 4
    Private RowNGDSTotSUPValue As Integer = 3

    ' Global variables 

    Private dGoodAmountSetKitchenA As Double = 0
    Private dGoodAmountSetKitchenV As Double = 0
    Private dGoodAmountSetApplianceA As Double = 0
    Private dGoodAmountSetApplianceV As Double = 0
    Private dGoodAmountSetAccessorieA As Double = 0
    Private dGoodAmountSetAccessorieV As Double = 0
    Private dGoodSupplementKitchenA As Double = 0
    Private dGoodSupplementKitchenV As Double = 0
    Private dGoodSupplementApplianceA As Double = 0
    Private dGoodSupplementApplianceV As Double = 0
    Private dGoodUnusedAccessorieA As Double = 0
    Private dGoodUnusedAccessorieV As Double = 0
    Private dCoefABrut As Double
    Private dCoefANetAcc As Double
    Private dCoefANetApp As Double
    Private dCoefRemNet As Double
    Private dTotalAmountEstimate As Double
    ''' <summary>
    ''' Starts False.
    ''' </summary>
    Private bMsgAlreadyDisplay As Boolean = False

#End Region ' Global Variables

#Region "Functions, Methods, Subs"

    ''' <summary>
    ''' Checks the application directory and then each parent directory for cp.exe, and returns the
    ''' first one that contains it, or Nothing if none does. The loop runs once per path segment, so
    ''' it stops at the root. Example: for C:\A\B\bin there are four segments, giving checks on
    ''' C:\A\B\bin, C:\A\B, C:\A and C:\.
    ''' </summary>
    Public Function GetCurrentInsituPath() As String

        ' *-- Return the current in situpath from the current running directoy

        Dim sCurrentLocalPath As String
        Dim Parts As String()
        Dim TestPath As String
        Dim m As Integer

        Const cmdExeFileName As String = "cp.exe"

        Parts = My.Application.Info.DirectoryPath.Split(IO.Path.DirectorySeparatorChar)
        TestPath = My.Application.Info.DirectoryPath
        sCurrentLocalPath = Nothing

        For m = Parts.Length - 1 To 0 Step -1
            ' GetFiles returns full paths, so the test is an exact, case-sensitive match against
            ' the combined full path; a file named CP.EXE in a different case is not matched.
            If IO.Directory.GetFiles(TestPath).Contains(IO.Path.Combine(TestPath, cmdExeFileName)) Then
                sCurrentLocalPath = TestPath
                Exit For
            End If

            TestPath = Path.GetDirectoryName(TestPath)
        Next

        ' With the debug flag on, the result is shown even when it is Nothing.
        If GbDebugPath Then
            MsgBox("GetCurrentInsituPath: " & sCurrentLocalPath, , "GbDebugPath")
        End If

        Return sCurrentLocalPath

    End Function

    ''' <summary>
    ''' GetPrivateProfileString fills the 255-space buffer and returns how many characters it wrote,
    ''' so the Substring keeps only that much. Example: a stored value "FRA" gives LenStr 3 and the
    ''' result "FRA". A missing key yields DefaultValue, and a length of 0 yields "". Longer values
    ''' are cut to fit the buffer.
    ''' </summary>
    Public Function INIRead(ByVal INIPath As String, ByVal SectionName As String, KeyName As String, DefaultValue As String) As String

        Dim Str As String = Space(255)
        Dim LenStr As Integer = GetPrivateProfileString(SectionName, KeyName, DefaultValue, Str, Str.Length, INIPath)

        If LenStr > 0 Then
            INIRead = Str.Substring(0, LenStr)
        Else
            INIRead = ""
        End If

    End Function

    ''' <summary>
    ''' The result of WritePrivateProfileString is not read; the function returns True in every
    ''' case.
    ''' </summary>
    Public Function INIWrite(ByVal INIPath As String, ByVal SectionName As String, KeyName As String, DefaultValue As String) As Boolean

        WritePrivateProfileString(SectionName, KeyName, DefaultValue, INIPath)
        INIWrite = True

    End Function

    ''' <summary>
    ''' Passing Nothing as the value removes the key; leaving KeyName as Nothing removes the whole
    ''' section. With no declared return type the function returns Object, here always True.
    ''' </summary>
    Public Function INIDel(ByVal INIPath As String, ByVal SectionName As String, Optional KeyName As String = Nothing)

        WritePrivateProfileString(SectionName, KeyName, Nothing, INIPath)
        INIDel = True

    End Function

    ''' <summary>
    ''' Sets the localized form title from a file name and always refreshes the version label. A
    ''' title ending in CSV (any case) has its last four characters removed. For example, "Sets.csv"
    ''' in FRA gives "Calcul de set - Sets". A non-empty title without that ending leaves the form
    ''' title unchanged. An empty title gives the bare prefix.
    ''' </summary>
    Public Sub SetNameAndVersion(ByVal sWindowTitle As String)

        Try

            If sWindowTitle.Length > 0 Then

                ' A one- or two-character title makes Substring throw; the empty Catch swallows it
                ' and the title stays as it was. A Nothing title is handled the same way.
                If sWindowTitle.Substring(sWindowTitle.Length - 3, 3).ToUpper = "CSV".ToUpper Then

                    If GLanguage = "FRA" Then
                        GfForm.Text = "Calcul de set - " + sWindowTitle.Remove(sWindowTitle.Length - 4, 4)
                    ElseIf GLanguage = "ESP" Then
                        GfForm.Text = "Cálculo de bloque - " + sWindowTitle.Remove(sWindowTitle.Length - 4, 4)
                    ElseIf GLanguage = "ENG" Then
                        GfForm.Text = "Calculation of set - " + sWindowTitle.Remove(sWindowTitle.Length - 4, 4)
                    ElseIf GLanguage = "DEU" Then
                        GfForm.Text = "Berechnung von block - " + sWindowTitle.Remove(sWindowTitle.Length - 4, 4)
                    ElseIf GLanguage = "HUN" Then
                        GfForm.Text = "Blokk számítása - " + sWindowTitle.Remove(sWindowTitle.Length - 4, 4)
                    ElseIf GLanguage = "ROM" Then
                        GfForm.Text = "Calculul setului - " + sWindowTitle.Remove(sWindowTitle.Length - 4, 4)
                    Else
                        GfForm.Text = "Calculation of set - " + sWindowTitle.Remove(sWindowTitle.Length - 4, 4)
                    End If

                End If
                ' Leaves the Try so the empty-title branch is not run for a non-empty title.
                Exit Try
            Else

                If GLanguage = "FRA" Then
                    GfForm.Text = "Calcul de set"
                ElseIf GLanguage = "ESP" Then
                    GfForm.Text = "Cálculo de bloque"
                ElseIf GLanguage = "ENG" Then
                    GfForm.Text = "Calculation of set"
                ElseIf GLanguage = "DEU" Then
                    GfForm.Text = "Berechnung von block"
                ElseIf GLanguage = "HUN" Then
                    GfForm.Text = "Blokk számítása"
                ElseIf GLanguage = "ROM" Then
                    GfForm.Text = "Calculul setului"
                Else
                    GfForm.Text = "Calculation of set"
                End If
            End If

        Catch ex As Exception
        End Try

        ' Kept outside the Try so the version label is set even when the title step throws.
        GfForm.Version_TSSL.Text = "Version : " + My.Application.Info.Version.ToString

    End Sub

    ''' <summary>
    ''' Reads GsInSituPathBlockSets plus GsFileNameSetCsv as UTF-7 and shares the same line array
    ''' through both globals. It also updates the title and returns the supplier name for the id in
    ''' the first line. An empty file skips the loop, so NIdentifySupplier receives whatever
    ''' GsSupplierId already held.
    ''' </summary>
    Public Function FindSupplierNameInCSVFile() As String

        ' *--- Open the file and identify the supplier via the "Supplier Id" field

        Dim sSupplierName As String = ""

        sCSVtextFile = New String() {}
        GsCSVtextFile = New String() {} ' *-- Init

        Try
            sCSVtextFile = System.IO.File.ReadAllLines(GsInSituPathBlockSets + GsFileNameSetCsv, System.Text.Encoding.UTF7)
            GsCSVtextFile = sCSVtextFile
            SetNameAndVersion(GsFileNameSetCsv)


            ' Only the first line is examined: the bad-format branch returns and the good branch
            ' exits the loop.
            For Each line In sCSVtextFile

                ' A first line whose field count differs from CSV_NB_OF_COLUMN rejects the whole
                ' file. The user is sent back to OpenFileDialog1, and "" is returned.
                If line.Split(";"c).Length <> CSV_NB_OF_COLUMN Then

                    If GLanguage = "FRA" Then
                        MessageBox.Show("Format du fichier incorrect." + vbNewLine + "Veuillez importer un autre fichier.", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ElseIf GLanguage = "ESP" Then
                        MessageBox.Show("Formato de archivo incorrecto." + vbNewLine + "Por favor importe otro archivo.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ElseIf GLanguage = "ENG" Then
                        MessageBox.Show("Incorrect file format." + vbNewLine + "Please upload a different file.", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ElseIf GLanguage = "DEU" Then
                        MessageBox.Show("Falsche Dateiformat." + vbNewLine + "Bitte laden Sie eine andere Datei.", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ElseIf GLanguage = "HUN" Then
                        MessageBox.Show("Hibás fájlformátum." + vbNewLine + "Töltsön fel egy másik fájlt.", "Információ", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ElseIf GLanguage = "ROM" Then
                        MessageBox.Show("Format incorect al fişierului." + vbNewLine + "Vă rugăm să importaţi un alt fişier.", "Informaţii", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        MessageBox.Show("Incorrect file format." + vbNewLine + "Please upload a different file.", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If

                    GfForm.Hide()
                    If GfForm.OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
                        GbCancel = True
                    End If
                    Return sSupplierName

                Else

                    GsSupplierId = GetStringFromListPosition(line, CSV_COL_SUPPLIER_ID)

                    Exit For

                End If

            Next

        Catch ex As Exception

            If GLanguage = "FRA" Then
                MessageBox.Show("Un fichier Data est manquant." + vbNewLine + "Le calcul est impossible.(2)", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ElseIf GLanguage = "ESP" Then
                MessageBox.Show("Un archivo de datos no se encuentra." + vbNewLine + "El cálculo es imposible.(2)", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ElseIf GLanguage = "ENG" Then
                MessageBox.Show("A Data file is missing." + vbNewLine + "The calculation is impossible.(2)", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ElseIf GLanguage = "DEU" Then
                MessageBox.Show("Eine Datendatei fehlt." + vbNewLine + "Die Berechnung ist unmöglich.(2)", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ElseIf GLanguage = "HUN" Then
                MessageBox.Show("Az adatfájl hiányzik." + vbNewLine + "A számítás nem lehetséges.(2)", "Információ", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ElseIf GLanguage = "ROM" Then
                MessageBox.Show("Un fişier de date lipseşte." + vbNewLine + "Nu este posibil calcululo.(2)", "Informaţii", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                MessageBox.Show("A Data file is missing." + vbNewLine + "The calculation is impossible.(2)", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

            GfForm.Hide()
            If GfForm.OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
                GbCancel = True
            End If

            Return sSupplierName

        End Try

        ' Reached only for a well-formed first line or an empty file.
        sSupplierName = NIdentifySupplier(GsSupplierId)

        Return sSupplierName

    End Function


    ''' <summary>
    ''' Same check as the loader above, but it builds the path itself and does all follow-up work
    ''' inside the Try. That work saves the file name to the scene, resolves the supplier and fills
    ''' the set list on the form. It does not update the title, and it uses OpenFileDialog2 and
    ''' message "(3)".
    ''' </summary>
    Public Function NFindSupplierNameInCSVFile() As String

        ' *--- Open the file and identify the supplier via the "Supplier Id" field

        Dim sSupplierName As String = ""

        GsSupplierFileName = GsFileNameSetCsv
        ' In VB, comparing a string with = Nothing is also true for "", so an empty path falls
        ' back to the in-situ folder.
        If GsPathFileName = Nothing Then
            GsPathFileName = GsInSituPathBlockSets + GsSupplierFileName
        Else
            ' Keeps the folder of the previous path and swaps in the new file name. Example:
            ' "D:\sets\old.csv" with "new.csv" gives "D:\sets\new.csv".
            GsPathFileName = System.IO.Path.GetDirectoryName(GsPathFileName) + "\" + GsSupplierFileName
        End If

        GsCSVtextFile = New String() {} ' *-- Init
        sCSVtextFile = New String() {}

        Try
            sCSVtextFile = System.IO.File.ReadAllLines(GsPathFileName, System.Text.Encoding.UTF7)
            GsCSVtextFile = sCSVtextFile

            For Each line In sCSVtextFile

                If line.Split(";"c).Length <> CSV_NB_OF_COLUMN Then

                    If GLanguage = "FRA" Then
                        MessageBox.Show("Format du fichier incorrect." + vbNewLine + "Veuillez importer un autre fichier.", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ElseIf GLanguage = "ESP" Then
                        MessageBox.Show("Formato de archivo incorrecto." + vbNewLine + "Por favor importe otro archivo.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ElseIf GLanguage = "ENG" Then
                        MessageBox.Show("Incorrect file format." + vbNewLine + "Please upload a different file.", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ElseIf GLanguage = "DEU" Then
                        MessageBox.Show("Falsche Dateiformat." + vbNewLine + "Bitte laden Sie eine andere Datei.", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ElseIf GLanguage = "HUN" Then
                        MessageBox.Show("Hibás fájlformátum." + vbNewLine + "Töltsön fel egy másik fájlt.", "Információ", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ElseIf GLanguage = "ROM" Then
                        MessageBox.Show("Format incorect al fişierului." + vbNewLine + "Vă rugăm să importaţi un alt fişier.", "Informaţii", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        MessageBox.Show("Incorrect file format." + vbNewLine + "Please upload a different file.", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If

                    GfForm.Hide()

                    If GfForm.OpenFileDialog2.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
                        GbCancel = True
                    End If

                    Return sSupplierName

                Else

                    ' Taken from the first line only; the Exit For below stops the loop after it.
                    GsSupplierId = GetStringFromListPosition(line, CSV_COL_SUPPLIER_ID)

                    ' *-- Save the current file
                    GbOk = GoScene.SceneSetCustomInfo(GiSessionId, GsSupplierFileName, "KeyScnSetSupplierFileName")

                    sSupplierName = NIdentifySupplier(GsSupplierId)

                    ' Fills the form from the same lines just read. Because this runs inside the
                    ' Try, an exception while loading also ends in the missing-data message below.
                    NLoadSetListInForm(sCSVtextFile, GetCoefABrut, GetCoefANetAcc, GetCoefANetApp, GetCoefCVente)

                    Exit For

                End If

            Next

        Catch ex As Exception

            If GLanguage = "FRA" Then
                MessageBox.Show("Un fichier Data est manquant." + vbNewLine + "Le calcul est impossible.(3)", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ElseIf GLanguage = "ESP" Then
                MessageBox.Show("Un archivo de datos no se encuentra." + vbNewLine + "El cálculo es imposible.(3)", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ElseIf GLanguage = "ENG" Then
                MessageBox.Show("A Data file is missing." + vbNewLine + "The calculation is impossible.(3)", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ElseIf GLanguage = "DEU" Then
                MessageBox.Show("Eine Datendatei fehlt." + vbNewLine + "Die Berechnung ist unmöglich.(3)", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ElseIf GLanguage = "HUN" Then
                MessageBox.Show("Az adatfájl hiányzik." + vbNewLine + "A számítás nem lehetséges.(3)", "Információ", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ElseIf GLanguage = "ROM" Then
                MessageBox.Show("Un fişier de date lipseşte." + vbNewLine + "Nu este posibil calcululo.(3)", "Informaţii", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                MessageBox.Show("A Data file is missing." + vbNewLine + "The calculation is impossible.(3)", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

            GfForm.Hide()
            If GfForm.OpenFileDialog2.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
                GbCancel = True
            End If

            Return sSupplierName

        End Try

        ' Reached when the file has no lines: "" is returned, and no scene save, supplier lookup
        ' or list load takes place.
        Return sSupplierName

    End Function


#End Region ' Functions, Methods, Subs

End Module
