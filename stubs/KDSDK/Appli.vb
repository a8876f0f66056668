' Stand-in for the host CAD program's SDK (KDSDK.dll): the application object (ProgId
' KDSDK.Appli) with the members the plug-in calls: sessions, language, menu items, call
' parameters, the catalogue folder and the suppliers of the open scene.
Imports System.Runtime.InteropServices

Namespace KDSDK

    <ProgId("KDSDK.Appli")>
    Public Class Appli

        ' A new session id for the block that the host handed to the current call, else 0.
        Public Function StartSessionFromCallParams(ByVal callParamsBlock As Integer) As Integer
            Return Host.StartSession(callParamsBlock)
        End Function

        Public Function EndSession(ByVal sessionId As Integer) As Boolean
            Return Host.IsSession(sessionId)
        End Function

        ' The scene's three-letter language, FRA when unset.
        Public Function GetLanguage(ByVal sessionId As Integer) As String
            If Host.Language = "" Then Return "FRA"
            Return Host.Language
        End Function

        ' Records the item for the host's menu. The stand-in keeps only the caption and what to
        ' call (dll, class, method); the menu, position and icon arguments are not used.
        Public Function InsertMenuItem(ByVal sessionId As Integer, ByVal caption As String, ByVal menu As Integer, ByVal position As Integer,
                                       ByVal icon As String, ByVal iconArg1 As Integer, ByVal iconArg2 As Integer,
                                       ByVal dll As String, ByVal className As String, ByVal method As String) As Boolean
            If Not Host.IsSession(sessionId) Then Return False
            Dim item As New HostMenuItem
            item.Caption = If(caption, "")
            item.Dll = If(dll, "")
            item.ClassName = If(className, "")
            item.Method = If(method, "")
            Host.MenuItems.Add(item)
            Return True
        End Function

        ' Stores a value in a slot of the session's call-parameter block; the host reads it after
        ' the call.
        Public Function SetCallParamsInfo(ByVal sessionId As Integer, ByVal value As String, ByVal slot As Integer) As Boolean
            Return Host.SetCallParam(sessionId, value, slot)
        End Function

        ' Info 3: the catalogue folder. Other codes give "".
        Public Function AppliGetInfo(ByVal sessionId As Integer, ByVal info As Integer) As String
            If info = 3 Then Return Host.CatalogDir
            Return ""
        End Function

        Public Function GetSuppliersNb(ByVal sessionId As Integer) As Integer
            Return Host.SupplierIdents.Count
        End Function

        ' Ranks start at 1.
        Public Function GetSupplierCatalogsNb(ByVal sessionId As Integer, ByVal supplierRank As Integer) As Integer
            If supplierRank < 1 Or supplierRank > Host.SupplierCatalogs.Count Then Return 0
            Return Host.SupplierCatalogs(supplierRank - 1).Count
        End Function

        ' The catalogue file name without .cat; "" out of range.
        Public Function GetSupplierCatalogFileNameFromRank(ByVal sessionId As Integer, ByVal supplierRank As Integer, ByVal catalogRank As Integer) As String
            If supplierRank < 1 Or supplierRank > Host.SupplierCatalogs.Count Then Return ""
            Dim catalogs As List(Of String) = Host.SupplierCatalogs(supplierRank - 1)
            If catalogRank < 1 Or catalogRank > catalogs.Count Then Return ""
            Return catalogs(catalogRank - 1)
        End Function

        Public Function GetSupplierIdentFromRank(ByVal sessionId As Integer, ByVal supplierRank As Integer) As String
            If supplierRank < 1 Or supplierRank > Host.SupplierIdents.Count Then Return ""
            Return Host.SupplierIdents(supplierRank - 1)
        End Function

        ' The display name of a catalogue file (folder\name.cat); "" when unknown.
        Public Function CatalogGetName(ByVal catalogPath As String) As String
            If catalogPath Is Nothing Then Return ""
            Dim name As String = catalogPath.Replace("/"c, "\"c)
            name = name.Substring(name.LastIndexOf("\"c) + 1)
            If name.EndsWith(".cat", StringComparison.OrdinalIgnoreCase) Then name = name.Substring(0, name.Length - 4)
            If Host.CatalogNames.ContainsKey(name) Then Return Host.CatalogNames(name)
            Return ""
        End Function

    End Class

End Namespace
