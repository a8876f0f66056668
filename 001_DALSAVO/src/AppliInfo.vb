''' <summary>
''' Selector codes passed to AppliGetinfo; CatalogDir asks for the catalogue directory.
''' </summary>
Public Class AppliInfo
    ''' <summary>
    ''' Directory catalog
    ''' </summary>
    Public Const CatalogDir As Integer = 3
End Class
