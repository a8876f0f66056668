Imports KDSDK

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Lays out the host's install folder in the test output folder, where the plug-in looks for
''' cp.exe, from the tests' own data, and calls the plug-in's entry points as the host does.
''' Run these on the window thread (Ui.Run).
''' </summary>
Friend Module Install
    Friend ReadOnly Folder As String = AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c, "\"c)
    Friend ReadOnly Data As String = Path.Combine(Folder, "data")
    Friend ReadOnly SpaceIni As String = Path.Combine(Folder, "space.ini")
    Friend ReadOnly ScenePath As String = Path.Combine(Folder, "scene.ini")
    Friend Plugin As DALSAVO.Plugin

    ''' <summary>Fresh space.ini, price lists and scene; a new Plugin started as the host starts it.</summary>
    Friend Sub Start(Optional scene As String = "scene.ini")
        File.Copy(Path.Combine(Data, "space.ini"), SpaceIni, True)
        Dim blockSets As String = Path.Combine(Folder, "BlockSets")
        If Directory.Exists(blockSets) Then Directory.Delete(blockSets, True)
        Directory.CreateDirectory(blockSets)
        For Each csv As String In Directory.GetFiles(Path.Combine(Data, "BlockSets"))
            File.Copy(csv, Path.Combine(blockSets, Path.GetFileName(csv)))
        Next
        File.Copy(Path.Combine(Folder, "insitu.exe"), Path.Combine(Folder, "cp.exe"), True)
        File.Copy(Path.Combine(Data, scene), ScenePath, True)
        Host.LoadScene(ScenePath)
        Host.MenuItems.Clear()
        Ui.Messages.Clear()
        Ui.Answer = DialogResult.OK
        Plugin = New DALSAVO.Plugin()
        Assert.True(Plugin.OnAppStartAfter(Host.NewCallBlock()))
    End Sub

    ''' <summary>Calls an entry point with a fresh call block; returns what it left in slot 7.</summary>
    Friend Function Entry(name As String, Optional ByRef result As Boolean = False) As String
        Dim block As Integer = Host.NewCallBlock()
        result = CBool(CallByName(Plugin, name, CallType.Method, block))
        Return Host.CallParam(block, 7)
    End Function

    ''' <summary>Opens the pricing window through the host's menu command (Main); the action plays the user in it.</summary>
    Friend Function OpenWindow(action As Action(Of DALSAVO.M_Form)) As Boolean
        Dim result As Boolean
        Ui.OnShown(DALSAVO.GfForm, action)
        Entry("Main", result)
        Return result
    End Function

    ''' <summary>The set list's first column, row by row.</summary>
    Friend Function SetNames(f As DALSAVO.M_Form) As List(Of String)
        Return f.NSETLIST_DGV.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(0).Value)).ToList()
    End Function

    Friend Function SceneKey(key As String) As String
        Return New Scene().SceneGetCustomInfo(0, key)
    End Function

    Friend Function ObjectInfo(id As Integer, code As Integer) As String
        Return New Scene().ObjectGetInfo(0, id, code)
    End Function

    Friend Function SpaceValue(key As String) As String
        Return DALSAVO.UsefulFunction.INIRead(SpaceIni, "BlockSets", key, "")
    End Function
End Module
