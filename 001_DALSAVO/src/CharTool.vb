''' <summary>
''' Single characters as Char constants, each built from its character code.
''' </summary>
Public Class CharTool
    ''' <summary>
    ''' Every code here is below 128, so Chr returns the same ASCII character under any code page
    ''' and can be used in a Const; Lf and Tab are control characters rather than visible signs.
    ''' </summary>
    Public Const WhiteSpace As Char = Chr(32)
    Public Const Dash As Char = Chr(45)
    Public Const Asterisk As Char = Chr(42)
    Public Const Zero As Char = Chr(48)
    Public Const One As Char = Chr(49)
    Public Const Underscore As Char = Chr(95)
    Public Const Pipe As Char = Chr(124)
    Public Const Lf As Char = Chr(10)
    Public Const Tab As Char = Chr(9)
    Public Const Semicolon As Char = Chr(59)
    Public Const Dot As Char = Chr(46)
    Public Const Comma As Char = Chr(44)
    ''' <summary>
    ''' Codes 40 and 41 give the round parentheses ( and ), the same characters that StringTool
    ''' holds as BraceOpen and BraceClose.
    ''' </summary>
    Public Const OpenBrace As Char = Chr(40)
    Public Const CloseBrace As Char = Chr(41)
    Public Const SimpleQuote As Char = Chr(39)
    Public Const DoubleQuote As Char = Chr(34)
    Public Const Ampersand As Char = Chr(38)
    Public Const Slash As Char = Chr(47)
    Public Const BackSlash As Char = Chr(92)
    Public Const EqualSign As Char = Chr(61)
End Class
