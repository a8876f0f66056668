' Stand-in for the host CAD program's SDK (KDSDK.dll): the scene enumerations the plug-in
' names at compile time (Imports KD.SDK).
Namespace KD.SDK

    Public Class SceneEnum

        ' Which object events the scene raises; None while the plug-in reprices objects.
        Public Enum ObjectEventMask
            None = 0
            All = -1
        End Enum

    End Class

End Namespace
