' Stand-in for the host CAD program's SDK (KDSDK.dll): the scene object (ProgId KDSDK.Scene)
' with the members the plug-in calls, working on the scene that the host loaded: custom infos,
' object infos, the object list, heading infos and the keywords the plug-in asks for.
Imports System.Globalization
Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions

Namespace KDSDK

    <ProgId("KDSDK.Scene")>
    Public Class Scene

        ' Object info codes used by the keywords.
        Private Const OBJINFO_CATALOGFILENAME As Integer = 0
        Private Const OBJINFO_QUANTITY As Integer = 35
        Private Const OBJINFO_PRICE As Integer = 43
        Private Const OBJINFO_HEADINGRANK As Integer = 183
        Private Const OBJINFO_POINTVALUE As Integer = 194
        Private Const OBJINFO_ECOPART As Integer = 229

        ' The scene's custom info; "" when unset.
        Public Function SceneGetCustomInfo(ByVal sessionId As Integer, ByVal key As String) As String
            If key IsNot Nothing AndAlso Host.CustomInfos.ContainsKey(key) Then Return Host.CustomInfos(key)
            Return ""
        End Function

        ' Nothing or "" clears the key.
        Public Function SceneSetCustomInfo(ByVal sessionId As Integer, ByVal value As String, ByVal key As String) As Boolean
            If key Is Nothing Then Return False
            If String.IsNullOrEmpty(value) Then
                Host.CustomInfos.Remove(key)
            Else
                Host.CustomInfos(key) = value
            End If
            Return True
        End Function

        ' "@Rubrique.TotalVenteHT(from,to,decimals)": sum over the objects whose heading number
        ' (rank + 1) is from..to of price x point value x quantity, rounded, in the current culture.
        ' "@Rubrique.CatalogueNomFichier()": the first object's catalogue file name without its
        ' extension. Other keywords give "".
        Public Function SceneGetKeywordInfo(ByVal sessionId As Integer, ByVal keyword As String) As String
            If keyword Is Nothing Then Return ""
            Dim m As Match = Regex.Match(keyword.Trim(), "^@Rubrique\.TotalVenteHT\(\s*(-?\d+)\s*,\s*(-?\d+)\s*,\s*(\d+)\s*\)$", RegexOptions.IgnoreCase)
            If m.Success Then
                Dim fromHeading As Integer = CInt(m.Groups(1).Value)
                Dim toHeading As Integer = CInt(m.Groups(2).Value)
                Dim decimals As Integer = CInt(m.Groups(3).Value)
                Dim total As Double = 0
                For Each id As Integer In Host.ObjectIds
                    Dim rank As String = InfoOf(id, OBJINFO_HEADINGRANK)
                    If rank.Trim() <> "" Then
                        Dim heading As Integer = CInt(Host.Number(rank)) + 1
                        If heading >= fromHeading And heading <= toHeading Then
                            total = total + Host.Number(InfoOf(id, OBJINFO_PRICE)) * Host.Number(InfoOf(id, OBJINFO_POINTVALUE)) * Host.Number(InfoOf(id, OBJINFO_QUANTITY))
                        End If
                    End If
                Next
                Return Math.Round(total, decimals, MidpointRounding.AwayFromZero).ToString("F" & decimals, CultureInfo.CurrentCulture)
            End If
            If String.Equals(keyword.Trim(), "@Rubrique.CatalogueNomFichier()", StringComparison.OrdinalIgnoreCase) Then
                If Host.ObjectIds.Count = 0 Then Return ""
                Dim file As String = InfoOf(Host.ObjectIds(0), OBJINFO_CATALOGFILENAME).Replace("/"c, "\"c)
                file = file.Substring(file.LastIndexOf("\"c) + 1)
                If file.Contains(".") Then file = file.Substring(0, file.LastIndexOf("."c))
                Return file
            End If
            Return ""
        End Function

        ' The object list in order, ranks from 1; -1 out of range.
        Public Function SceneGetObjectsNb(ByVal sessionId As Integer) As Integer
            Return Host.ObjectIds.Count
        End Function

        Public Function SceneGetObjectId(ByVal sessionId As Integer, ByVal rank As Integer) As Integer
            If rank < 1 Or rank > Host.ObjectIds.Count Then Return -1
            Return Host.ObjectIds(rank - 1)
        End Function

        ' The heading list: the scene's objects in list order (the plug-in asks only for floor 0,
        ' sector 0), index from 1; -1 out of range.
        Public Function HeadingGetObjectsNb(ByVal sessionId As Integer, ByVal floor As Integer, ByVal sector As Integer) As Integer
            Return Host.ObjectIds.Count
        End Function

        Public Function HeadingGetObjectId(ByVal sessionId As Integer, ByVal floor As Integer, ByVal sector As Integer, ByVal index As Integer) As Integer
            If index < 1 Or index > Host.ObjectIds.Count Then Return -1
            Return Host.ObjectIds(index - 1)
        End Function

        Public Function HeadingSetInfo(ByVal sessionId As Integer, ByVal heading As Integer, ByVal value As String, ByVal info As Integer) As Boolean
            If Not Host.HeadingInfos.ContainsKey(heading) Then Host.HeadingInfos(heading) = New Dictionary(Of Integer, String)
            Host.HeadingInfos(heading)(info) = If(value, "")
            Return True
        End Function

        ' The scene's prices are those of the scene file: nothing to update.
        Public Function SceneUpdatePrices(ByVal sessionId As Integer) As Boolean
            Return True
        End Function

        ' Stores the mask and returns the previous one.
        Public Function SceneSetEventMask(ByVal sessionId As Integer, ByVal mask As KD.SDK.SceneEnum.ObjectEventMask) As KD.SDK.SceneEnum.ObjectEventMask
            Dim previous As KD.SDK.SceneEnum.ObjectEventMask = Host.EventMask
            Host.EventMask = mask
            Return previous
        End Function

        ' The object's info by code; "" when unset or for an unknown object.
        Public Function ObjectGetInfo(ByVal sessionId As Integer, ByVal objectId As Integer, ByVal info As Integer) As String
            Return InfoOf(objectId, info)
        End Function

        Public Function ObjectSetInfo(ByVal sessionId As Integer, ByVal objectId As Integer, ByVal value As String, ByVal info As Integer) As Boolean
            If Not Host.ObjectInfos.ContainsKey(objectId) Then Return False
            Host.ObjectInfos(objectId)(info) = If(value, "")
            Return True
        End Function

        ' "@Objet.EcoMobHT(n)" and "@Objet.EcoPartHT(n)": the object's eco-part (info 229), "0" when
        ' unset. Other keywords give "".
        Public Function ObjectGetKeywordInfo(ByVal sessionId As Integer, ByVal objectId As Integer, ByVal keyword As String) As String
            If keyword Is Nothing Then Return ""
            If Regex.IsMatch(keyword.Trim(), "^@Objet\.Eco(Mob|Part)HT\(\s*\d*\s*\)$", RegexOptions.IgnoreCase) Then
                Dim value As String = InfoOf(objectId, OBJINFO_ECOPART)
                If value = "" Then Return "0"
                Return value
            End If
            Return ""
        End Function

        ' Nothing or "" clears the key.
        Public Function ObjectSetCustomInfo(ByVal sessionId As Integer, ByVal objectId As Integer, ByVal value As String, ByVal key As String) As Boolean
            If key Is Nothing Or Not Host.ObjectCustomInfos.ContainsKey(objectId) Then Return False
            If String.IsNullOrEmpty(value) Then
                Host.ObjectCustomInfos(objectId).Remove(key)
            Else
                Host.ObjectCustomInfos(objectId)(key) = value
            End If
            Return True
        End Function

        Private Function InfoOf(ByVal objectId As Integer, ByVal code As Integer) As String
            If Host.ObjectInfos.ContainsKey(objectId) AndAlso Host.ObjectInfos(objectId).ContainsKey(code) Then
                Return Host.ObjectInfos(objectId)(code)
            End If
            Return ""
        End Function

    End Class

End Namespace
