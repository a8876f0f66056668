' Keeps running point and pre-tax (HT) totals for scene objects in three separate groups: kitchen
' items, appliances and accessories. Each function reads an object's reference, type, point value
' and price from GoScene. It computes an HT amount as price times point value, then adds both
' figures to module-level accumulators once per unit counted by GiNbAddQte. Nothing here resets
' those accumulators, so totals keep growing across calls and must be cleared before a fresh pass.
' Each function returns the running group totals, not the single object's share.
Imports KDSDK
Partial Module UsefulFunction
#Region "GestionObjet_Modification"

    ''' <summary>
    ''' Adds one object's contribution to the kitchen totals. For example, price "10" with point
    ''' value "2.5" gives HT 25. With GiNbAddQte returning 3, the kitchen point total grows by 30
    ''' and the HT total by 75.
    ''' </summary>
    Function ValueOfTotalKitchenPoints(ByVal iObId As Integer) As RetPrice
        Dim sRef As String
        Dim sEcoPart As String
        Dim sType As String
        Dim sLayer As String
        Dim sGP As String
        Dim sCount As RetPrice

        sRef = GoScene.ObjectGetInfo(GiSessionId, iObId, OBJINFO_REF)
        sEcoPart = GoScene.ObjectGetInfo(GiSessionId, iObId, OBJINFO_ECOPARTMOBCODE)
        sType = GoScene.ObjectGetInfo(GiSessionId, iObId, OBJINFO_TYPE)
        sLayer = GoScene.ObjectGetInfo(GiSessionId, iObId, OBJINFO_LAYER)
        ' An object with an empty reference and type "17" adds nothing. The function still returns
        ' the current totals.
        If sRef = "" And sType = "17" Then
        Else
            ' The point value stays in globals after the call, with a Save copy, so the value of
            ' the last object priced is visible to other code.
            GsPointValueKit = GoScene.ObjectGetInfo(GiSessionId, iObId, OBJINFO_POINTVALUE)
            GsPointValueKitSave = GsPointValueKit

            sCount.sPointPrice = GoScene.ObjectGetInfo(GiSessionId, iObId, OBJINFO_PRICE)
            sCount.sHTPrice = CStr(CDbl(sCount.sPointPrice) * CDbl(GsPointValueKit))

            ' sGP is read only so it can appear in the debug message.
            sGP = GoScene.ObjectGetInfo(GiSessionId, iObId, OBJINFO_MODELPRICECOLUMN)

            ' When GiNbAddQte returns zero or less, the loop body never runs and the object
            ' contributes nothing.
            For i As Integer = 1 To GiNbAddQte(iObId)
                GdCountKitchenPoint = GdCountKitchenPoint + Convert.ToDouble(sCount.sPointPrice)
                GdCountKitchenHT = GdCountKitchenHT + Convert.ToDouble(sCount.sHTPrice)

                ' Layer "5" objects feed the worktop totals as well as the kitchen totals, so
                ' worktop totals are a subset of kitchen totals.
                If sLayer = "5" Then
                    GdCountWorkTopPoint = GdCountWorkTopPoint + Convert.ToDouble(sCount.sPointPrice)
                    GdCountWorkTopHT = GdCountWorkTopHT + Convert.ToDouble(sCount.sHTPrice)
                End If
                ' When price debugging is on, a blocking message box appears for every unit added,
                ' showing the running totals.
                If GbDebugPrice = True Then
                    MsgBox("GsGP: " & GsGP & vbCrLf _
                           & "sPG: " & sGP & vbCrLf _
                           & "Réf: " & sRef & vbCrLf _
                           & "sCount.sPointPrice: " & sCount.sPointPrice & vbCrLf _
                           & "sPointValueKit: " & GsPointValueKit & vbCrLf _
                           & "sCount.sHTPrice: " & sCount.sHTPrice & vbCrLf _
                           & "GdCountOtherKitchenPoint: " & GdCountOtherKitchenPoint & vbCrLf _
                           & "GdCountKitchenPoint: " & GdCountKitchenPoint & vbCrLf _
                           & "GdCountKitchenHT: " & GdCountKitchenHT, _
                           0 + vbOKOnly, _
                           "GbDebugPrice")
                End If
            Next
        End If

        ' The Double totals convert implicitly into the RetPrice fields. They are the sums over
        ' every object processed since the accumulators were last cleared.
        ValueOfTotalKitchenPoints.sPointPrice = GdCountKitchenPoint
        ValueOfTotalKitchenPoints.sHTPrice = GdCountKitchenHT

    End Function

    ''' <summary>
    ''' Follows the same steps as the kitchen version but uses the appliance point value and totals.
    ''' It has no worktop split.
    ''' </summary>
    Function ValueOfTotalAppliancePoints(ByVal iObId As Integer) As RetPrice
        Dim sType As String
        Dim sEcoPart As String
        Dim sRef As String
        Dim sCount As RetPrice

        sRef = GoScene.ObjectGetInfo(GiSessionId, iObId, OBJINFO_REF)
        sEcoPart = GoScene.ObjectGetInfo(GiSessionId, iObId, OBJINFO_ECOPARTMOBCODE)
        sType = GoScene.ObjectGetInfo(GiSessionId, iObId, OBJINFO_TYPE)
        If sRef = "" And sType = "17" Then
        Else
            GsPointValueApp = GoScene.ObjectGetInfo(GiSessionId, iObId, OBJINFO_POINTVALUE)
            GsPointValueAppSave = GsPointValueApp

            sCount.sPointPrice = GoScene.ObjectGetInfo(GiSessionId, iObId, OBJINFO_PRICE)
            ' An empty or non-numeric price or appliance point value makes CDbl throw.
            sCount.sHTPrice = CStr(CDbl(sCount.sPointPrice) * CDbl(GsPointValueApp))

            ' A quantity of zero or less skips accumulation for this object.
            For i As Integer = 1 To GiNbAddQte(iObId)
                GdCountAppliancePoint = GdCountAppliancePoint + Convert.ToDouble(sCount.sPointPrice)
                GdCountApplianceHT = GdCountApplianceHT + Convert.ToDouble(sCount.sHTPrice)

                If GbDebugPrice = True Then
                    MsgBox("GsGP: " & GsGP & vbCrLf _
                           & "sPG: Electro" & vbCrLf _
                           & "Réf: " & sRef & vbCrLf _
                           & "sCountAppliance.sPointPrice: " & sCount.sPointPrice & vbCrLf _
                           & "sPointValueApp: " & GsPointValueApp & vbCrLf _
                           & "sCountAppliance.sHTPrice: " & sCount.sHTPrice & vbCrLf _
                           & "GdCountAppliancePoint: " & GdCountAppliancePoint & vbCrLf _
                           & "GdCountApplianceHT: " & GdCountApplianceHT, _
                           0 + vbOKOnly, _
                           "GbDebugPrice")
                End If
            Next
        End If

        ' Returns cumulative appliance totals, not this object's amount.
        ValueOfTotalAppliancePoints.sPointPrice = GdCountAppliancePoint
        ValueOfTotalAppliancePoints.sHTPrice = GdCountApplianceHT

    End Function

    ''' <summary>
    ''' Follows the same steps as the appliance version, using the accessory point value and
    ''' accumulators.
    ''' </summary>
    Function ValueOfTotalAccessoriePoints(ByVal iObId As Integer) As RetPrice
        Dim sType As String
        Dim sEcoPart As String
        Dim sRef As String
        Dim sCount As RetPrice

        sRef = GoScene.ObjectGetInfo(GiSessionId, iObId, OBJINFO_REF)
        sEcoPart = GoScene.ObjectGetInfo(GiSessionId, iObId, OBJINFO_ECOPARTMOBCODE)
        sType = GoScene.ObjectGetInfo(GiSessionId, iObId, OBJINFO_TYPE)
        If sRef = "" And sType = "17" Then
        Else
            GsPointValueAcc = GoScene.ObjectGetInfo(GiSessionId, iObId, OBJINFO_POINTVALUE)
            GsPointValueAccSave = GsPointValueAcc

            sCount.sPointPrice = GoScene.ObjectGetInfo(GiSessionId, iObId, OBJINFO_PRICE)
            ' The HT figure is the price multiplied by the accessory point value. CDbl throws if
            ' either string is not numeric.
            sCount.sHTPrice = CStr(CDbl(sCount.sPointPrice) * CDbl(GsPointValueAcc))

            For i As Integer = 1 To GiNbAddQte(iObId)
                GdCountAccessoriePoint = GdCountAccessoriePoint + Convert.ToDouble(sCount.sPointPrice)
                GdCountAccessorieHT = GdCountAccessorieHT + Convert.ToDouble(sCount.sHTPrice)
                If GbDebugPrice = True Then
                    MsgBox("GsGP: " & GsGP & vbCrLf _
                           & "sPG: Accessoire" & vbCrLf _
                           & "Réf: " & sRef & vbCrLf _
                           & "sCountAccessorie.sPointPrice: " & sCount.sPointPrice & vbCrLf _
                           & "sPointValueAcc: " & GsPointValueAcc & vbCrLf _
                           & "sCountAccessorie.sHTPrice: " & sCount.sHTPrice & vbCrLf _
                           & "GdCountAccessoriePoint: " & GdCountAccessoriePoint & vbCrLf _
                           & "GdCountAccessorieHT: " & GdCountAccessorieHT, _
                           0 + vbOKOnly, _
                           "GbDebugPrice")
                End If
            Next
        End If

        ' Returns cumulative accessory totals across all objects processed so far.
        ValueOfTotalAccessoriePoints.sPointPrice = GdCountAccessoriePoint
        ValueOfTotalAccessoriePoints.sHTPrice = GdCountAccessorieHT

    End Function
#End Region
End Module
