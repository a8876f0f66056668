' Stand-in for the host CAD program (insitu.exe): loads a scene file, starts the plug-in's
' Plugin class, runs the commands given on the command line as the host's menu, file and quote
' calls would, and saves the scene file.
'   insitu.exe SCENEFILE [menu|new|get]...
'   menu  the menu item that the plug-in registered (the pricing window)
'   new   OnFileNewAfter
'   get   GetSetCode, then the other Get* functions and GetNameSet, each with its slot 7
Imports System.IO
Imports System.Reflection
Imports KDSDK

Module Program

    Private Const PLUGIN_DLL As String = "DALSAVO.dll"
    Private Const PLUGIN_CLASS As String = "Plugin"
    Private Const RESULT_SLOT As Integer = 7

    Private oPlugin As Object = Nothing
    Private iExitCode As Integer = 0

    <STAThread>
    Function Main(ByVal args() As String) As Integer
        Console.OutputEncoding = New Text.UTF8Encoding(False)
        If args.Length < 1 Then
            Console.WriteLine("usage: insitu.exe SCENEFILE [menu|new|get]...")
            Return 2
        End If

        Host.LoadScene(args(0))
        Console.WriteLine("scene: " & Host.ScenePath)

        ' The plug-in lives next to the host.
        Dim sDll As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, PLUGIN_DLL)
        Dim oType As Type = Nothing
        For Each t As Type In Assembly.LoadFrom(sDll).GetTypes()
            If t.Name = PLUGIN_CLASS Then oType = t
        Next
        If oType Is Nothing Then
            Console.WriteLine("no class " & PLUGIN_CLASS & " in " & sDll)
            Return 1
        End If
        oPlugin = Activator.CreateInstance(oType)

        CallPlugin("OnAppStartAfter")
        For Each item As HostMenuItem In Host.MenuItems
            Console.WriteLine("menu item: """ & item.Caption & """ -> " & item.Dll & " " & item.ClassName & "." & item.Method)
        Next

        For i As Integer = 1 To args.Length - 1
            Select Case args(i).ToLowerInvariant()
                Case "menu"
                    RunMenuItem()
                Case "new"
                    CallPlugin("OnFileNewAfter")
                Case "get"
                    CallGetters()
                Case Else
                    Console.WriteLine("unknown command: " & args(i))
                    iExitCode = 2
            End Select
        Next

        Host.SaveScene()
        Console.WriteLine("scene saved")
        ' The plug-in's closed windows are finalized now, while their owner is still alive; at
        ' process exit Mono's WinForms may finalize an owner's font before an owned window.
        GC.Collect()
        GC.WaitForPendingFinalizers()
        Return iExitCode
    End Function

    ' The registered item whose dll and class are the loaded plug-in's, called on the same
    ' Plugin object.
    Private Sub RunMenuItem()
        For Each item As HostMenuItem In Host.MenuItems
            If String.Equals(item.Dll, PLUGIN_DLL, StringComparison.OrdinalIgnoreCase) And item.ClassName = oPlugin.GetType().Name Then
                CallPlugin(item.Method)
                Return
            End If
        Next
        Console.WriteLine("menu: no menu item registered for " & PLUGIN_DLL)
        iExitCode = 1
    End Sub

    ' GetSetCode first (it decides whether a set is placed), then every other public Get*
    ' function of the plug-in, in the order of the source.
    Private Sub CallGetters()
        CallPlugin("GetSetCode", True)
        Dim methods As New List(Of MethodInfo)
        For Each m As MethodInfo In oPlugin.GetType().GetMethods(BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.DeclaredOnly)
            If m.Name.StartsWith("Get") And m.Name <> "GetSetCode" And Not m.IsSpecialName And m.ReturnType Is GetType(Boolean) _
               AndAlso m.GetParameters().Length = 1 AndAlso m.GetParameters()(0).ParameterType Is GetType(Integer) Then
                methods.Add(m)
            End If
        Next
        methods.Sort(Function(a, b) a.MetadataToken.CompareTo(b.MetadataToken))
        For Each m As MethodInfo In methods
            CallPlugin(m.Name, True)
        Next
    End Sub

    ' Calls one entry point with a fresh call-parameter block and prints its result (and slot 7
    ' for the getters).
    Private Sub CallPlugin(ByVal sMethod As String, Optional ByVal bShowSlot As Boolean = False)
        Dim iBlock As Integer = Host.NewCallBlock()
        Dim oMethod As MethodInfo = oPlugin.GetType().GetMethod(sMethod, BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.IgnoreCase)
        If oMethod Is Nothing Then
            Console.WriteLine(sMethod & ": no such method")
            iExitCode = 1
            Return
        End If
        Try
            Dim oResult As Object = oMethod.Invoke(oPlugin, New Object() {iBlock})
            If bShowSlot Then
                Console.WriteLine(sMethod & " -> " & CStr(oResult) & " [" & RESULT_SLOT & "] """ & Host.CallParam(iBlock, RESULT_SLOT) & """")
            Else
                Console.WriteLine(sMethod & " -> " & CStr(oResult))
            End If
        Catch ex As TargetInvocationException
            Console.WriteLine(sMethod & " threw " & ex.InnerException.ToString())
            iExitCode = 1
        End Try
    End Sub

End Module
