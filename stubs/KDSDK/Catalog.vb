' Stand-in for the host CAD program's SDK (KDSDK.dll): the catalogue object (ProgId
' KDSDK.Catalog). The plug-in creates it and calls nothing on it.
Imports System.Runtime.InteropServices

Namespace KDSDK

    <ProgId("KDSDK.Catalog")>
    Public Class Catalog
    End Class

End Namespace
