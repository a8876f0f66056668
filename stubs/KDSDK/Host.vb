' Stand-in for the host CAD program's SDK (KDSDK.dll): the host state that every Appli and
' Scene object shares (each CreateObject makes a new object). It holds the open scene, loaded
' from and saved to the stand-in's own scene file (an ini file read and written with the
' Kernel32 module), the call-parameter blocks and their sessions, and the menu items that
' plug-ins registered. The host program and the tests drive it through its Public members.
'
' Scene file:
'   [Scene]        Language=FRA, CatalogDir=<folder>, Objects=<ids in list order, "," between>,
'                  Suppliers=<count>
'   [SupplierN]    Ident=<supplier ident>, Catalogs=<catalogue file names without .cat, ",">
'   [Catalogs]     <catalogue file name without .cat>=<display name>
'   [ObjectID]     <info code>=<value>
'   [ObjectID.Custom], [Custom]   <key>=<value>: object and scene custom infos
'   [HeadingN]     <info code>=<value>
Imports System.Globalization

Namespace KDSDK

    ' A menu item that a plug-in registered with InsertMenuItem.
    Public Class HostMenuItem
        Public Caption As String
        Public Dll As String
        Public ClassName As String
        Public Method As String
    End Class

    Public NotInheritable Class Host

        Private Const BUFFER_SIZE As Integer = 32767

        Private Shared _scenePath As String = Nothing
        Private Shared lastBlock As Integer = 1000
        Private Shared currentBlock As Integer = 0
        Private Shared lastSession As Integer = 0
        Private Shared sessions As New Dictionary(Of Integer, Integer)
        Private Shared callParams As New Dictionary(Of Integer, Dictionary(Of Integer, String))

        ' The menu items registered so far (caption, dll, class, method).
        Public Shared ReadOnly MenuItems As New List(Of HostMenuItem)

        ' The open scene.
        Friend Shared Language As String = ""
        Friend Shared CatalogDir As String = ""
        Friend Shared ObjectIds As New List(Of Integer)
        Friend Shared SupplierIdents As New List(Of String)
        Friend Shared SupplierCatalogs As New List(Of List(Of String))
        Friend Shared CatalogNames As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        Friend Shared ObjectInfos As New Dictionary(Of Integer, Dictionary(Of Integer, String))
        Friend Shared ObjectCustomInfos As New Dictionary(Of Integer, Dictionary(Of String, String))
        Friend Shared CustomInfos As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        Friend Shared HeadingInfos As New Dictionary(Of Integer, Dictionary(Of Integer, String))
        Friend Shared EventMask As KD.SDK.SceneEnum.ObjectEventMask = KD.SDK.SceneEnum.ObjectEventMask.All

        Private Sub New()
        End Sub

        ' The scene file that LoadScene read, as a full path.
        Public Shared ReadOnly Property ScenePath As String
            Get
                Return _scenePath
            End Get
        End Property

        ' Opens a scene file; the previous scene is dropped.
        Public Shared Sub LoadScene(ByVal path As String)
            _scenePath = IO.Path.GetFullPath(path)
            Language = Read("Scene", "Language")
            CatalogDir = Read("Scene", "CatalogDir")

            ObjectIds.Clear()
            ObjectInfos.Clear()
            ObjectCustomInfos.Clear()
            For Each item As String In Read("Scene", "Objects").Split(","c)
                If item.Trim() <> "" Then
                    Dim id As Integer = CInt(item.Trim())
                    ObjectIds.Add(id)
                    Dim infos As New Dictionary(Of Integer, String)
                    For Each code As String In Keys("Object" & id)
                        infos(CInt(code)) = Read("Object" & id, code)
                    Next
                    ObjectInfos(id) = infos
                    Dim customs As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
                    For Each key As String In Keys("Object" & id & ".Custom")
                        customs(key) = Read("Object" & id & ".Custom", key)
                    Next
                    ObjectCustomInfos(id) = customs
                End If
            Next

            SupplierIdents.Clear()
            SupplierCatalogs.Clear()
            Dim n As Integer = CInt(Number(Read("Scene", "Suppliers")))
            For i As Integer = 1 To n
                SupplierIdents.Add(Read("Supplier" & i, "Ident"))
                Dim catalogs As New List(Of String)
                For Each item As String In Read("Supplier" & i, "Catalogs").Split(","c)
                    If item.Trim() <> "" Then catalogs.Add(item.Trim())
                Next
                SupplierCatalogs.Add(catalogs)
            Next

            CatalogNames.Clear()
            For Each key As String In Keys("Catalogs")
                CatalogNames(key) = Read("Catalogs", key)
            Next

            CustomInfos.Clear()
            For Each key As String In Keys("Custom")
                CustomInfos(key) = Read("Custom", key)
            Next

            HeadingInfos.Clear()
            For Each section As String In Keys(Nothing)
                If section.StartsWith("Heading", StringComparison.OrdinalIgnoreCase) Then
                    Dim infos As New Dictionary(Of Integer, String)
                    For Each code As String In Keys(section)
                        infos(CInt(code)) = Read(section, code)
                    Next
                    HeadingInfos(CInt(section.Substring(7))) = infos
                End If
            Next
        End Sub

        ' Writes the custom infos, object infos, object custom infos and heading infos back to the
        ' scene file; an empty value removes its line.
        Public Shared Sub SaveScene()
            If _scenePath Is Nothing Then Return
            SaveSection("Custom", CustomInfos)
            For Each id As Integer In ObjectIds
                SaveSection("Object" & id, ObjectInfos(id))
                SaveSection("Object" & id & ".Custom", ObjectCustomInfos(id))
            Next
            For Each heading As Integer In HeadingInfos.Keys
                SaveSection("Heading" & heading, HeadingInfos(heading))
            Next
        End Sub

        ' Makes a new call-parameter block for the next plug-in call and returns its number.
        Public Shared Function NewCallBlock() As Integer
            lastBlock = lastBlock + 1
            currentBlock = lastBlock
            callParams(currentBlock) = New Dictionary(Of Integer, String)
            Return currentBlock
        End Function

        ' What the plug-in stored in a slot of a block (SetCallParamsInfo); "" when nothing.
        Public Shared Function CallParam(ByVal block As Integer, ByVal slot As Integer) As String
            If callParams.ContainsKey(block) AndAlso callParams(block).ContainsKey(slot) Then
                Return callParams(block)(slot)
            End If
            Return ""
        End Function

        ' A new session for the block of the current call, 0 for any other block.
        Friend Shared Function StartSession(ByVal block As Integer) As Integer
            If block = 0 Or block <> currentBlock Then Return 0
            lastSession = lastSession + 1
            sessions(lastSession) = block
            Return lastSession
        End Function

        Friend Shared Function IsSession(ByVal sessionId As Integer) As Boolean
            Return sessions.ContainsKey(sessionId)
        End Function

        Friend Shared Function SetCallParam(ByVal sessionId As Integer, ByVal value As String, ByVal slot As Integer) As Boolean
            If Not sessions.ContainsKey(sessionId) Then Return False
            callParams(sessions(sessionId))(slot) = If(value, "")
            Return True
        End Function

        ' A number written with "." or "," as decimal mark; 0 when empty or not a number.
        Friend Shared Function Number(ByVal text As String) As Double
            Dim d As Double = 0
            If text Is Nothing Then Return 0
            Double.TryParse(text.Trim().Replace(",", "."), NumberStyles.Float, CultureInfo.InvariantCulture, d)
            Return d
        End Function

        Private Shared Function Read(ByVal section As String, ByVal key As String) As String
            Dim buffer As String = Space(BUFFER_SIZE)
            Dim n As Integer = GetPrivateProfileString(section, key, "", buffer, BUFFER_SIZE, _scenePath)
            Return buffer.Substring(0, n)
        End Function

        ' The key names of a section, or the section names when section is Nothing.
        Private Shared Function Keys(ByVal section As String) As List(Of String)
            Dim buffer As String = Space(BUFFER_SIZE)
            Dim n As Integer = GetPrivateProfileString(section, Nothing, "", buffer, BUFFER_SIZE, _scenePath)
            Dim names As New List(Of String)
            For Each name As String In buffer.Substring(0, n).Split(ChrW(0))
                If name <> "" Then names.Add(name)
            Next
            Return names
        End Function

        Private Shared Sub SaveSection(Of TKey)(ByVal section As String, ByVal values As Dictionary(Of TKey, String))
            Dim wanted As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            For Each pair As KeyValuePair(Of TKey, String) In values
                If Not String.IsNullOrEmpty(pair.Value) Then wanted(CStr(CObj(pair.Key))) = pair.Value
            Next
            For Each key As String In Keys(section)
                If Not wanted.ContainsKey(key) Then WritePrivateProfileString(section, key, Nothing, _scenePath)
            Next
            For Each pair As KeyValuePair(Of String, String) In wanted
                ' Quotes keep blanks at either end (the profile functions trim them).
                Dim text As String = pair.Value
                If text <> text.Trim() Or text.StartsWith("""") Or text.StartsWith("'") Then text = """" & text & """"
                If Read(section, pair.Key) <> pair.Value Then WritePrivateProfileString(section, pair.Key, text, _scenePath)
            Next
        End Sub

    End Class

End Namespace
