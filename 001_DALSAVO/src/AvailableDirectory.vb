''' <summary>
''' Directory names kept as literal text, including the leading @ sign.
''' </summary>
Public Class AvailableDirectory
    ''' <summary>
    ''' Office Directory
    ''' </summary>
    Public Const OFFICE As String = "@Livrable bureau"
    ''' <summary>
    ''' Kitchen Directory
    ''' </summary>
    Public Const KITCHEN As String = "@Livrable cuisine"
End Class
