''' <summary>
''' File name extensions, each with its leading dot.
''' </summary>
Public Class Extension
    ''' <summary>
    ''' The three catalogue constants share the value .cat; CSV alone is upper case.
    ''' </summary>
    Public Const CSV As String = ".CSV"
    Public Const CAT As String = ".cat"
    Public Const CAT_ORIGINE As String = ".cat"
    Public Const CAT_DESTINATION As String = ".cat"
    Public Const JPG As String = ".jpg"
    Public Const PNG As String = ".png"
    Public Const LOG As String = ".log"
End Class
