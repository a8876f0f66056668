''' <summary>
''' Selector codes passed to ObjectGetInfo to choose which object field is read.
''' </summary>
Public Class ObjectInfo
    ''' <summary>
    ''' Get supplier Identification
    ''' </summary>
    Public Const SupplierId As Integer = 63
    ''' <summary>
    ''' Get if supplier is order
    ''' </summary>
    Public Const ToBeOrdered As Integer = 187
End Class
