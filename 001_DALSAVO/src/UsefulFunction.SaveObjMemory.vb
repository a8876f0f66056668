' Writes the GsSetRef value under the custom-info key "KeySetCode" onto every scene object whose
' id is in GListOfIdObj.
Imports KD.SDK

Partial Module UsefulFunction

    Public Sub SaveValueInObjMemory()

        For Each sObj As String In GlobalVariables.GListOfIdObj
            ' GbOk is overwritten on each pass, so it holds only the last object's result; each id
            ' string must parse as an integer.
            GlobalVariables.GbOk = CBool(GlobalVariables.GoScene.ObjectSetCustomInfo(GlobalVariables.GiSessionId, Convert.ToInt32(sObj), GlobalVariables.GsSetRef, "KeySetCode"))

        Next

    End Sub


End Module
