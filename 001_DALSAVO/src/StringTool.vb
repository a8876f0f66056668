''' <summary>
''' Punctuation, signs and words as String constants.
''' </summary>
Public Class StringTool
    ''' <summary>
    ''' Asterisk and MultiplySign both hold "*", so either name can be used for the same text.
    ''' </summary>
    Public Const Asterisk As String = "*"
    ''' <summary>
    ''' Unknown is the two-character text "-1", a number written as a string, not a single sign.
    ''' </summary>
    Public Const Unknown As String = "-1"
    Public Const Empty As String = ""
    Public Const Pipe As String = "|"
    Public Const Tab As String = vbTab
    ''' <summary>
    ''' ExclamationMark, CrLf and LfCr have no As clause, unlike the other constants here.
    ''' </summary>
    Public Const ExclamationMark = "!"
    Public Const Ampersand As String = "&"
    Public Const Comma As String = ","
    Public Const Dot As String = "."
    Public Const Colon As String = ":"
    Public Const Semicolon As String = ";"
    Public Const Percent As String = "%"
    Public Const Braces As String = "()"
    Public Const BraceOpen As String = "("
    Public Const BraceClose As String = ")"
    Public Const QuestionMark As String = "?"
    Public Const CrLf = vbCrLf
    ''' <summary>
    ''' LfCr puts the line feed before the carriage return, the reverse of CrLf, so the two are not
    ''' interchangeable when splitting or joining lines.
    ''' </summary>
    Public Const LfCr = vbLf & vbCr
    ''' <summary>
    ''' Chr(39) and Chr(34) give the single quote ' and the double quote ", one-character strings
    ''' matching CharTool's Char constants of the same names.
    ''' </summary>
    Public Const SimpleQuote As String = (Chr(39))
    Public Const DoubleQuote As String = (Chr(34))
    Public Const WhiteSpace As String = " "
    Public Const Entities3dDelimiter As String = "@3D"
    Public Const BackSlash As String = "\"
    Public Const Slash As String = "/"
    Public Const sAnd As String = "AND"
    Public Const sOr As String = "OR"
    Public Const Succeed As String = "SUCCEED"
    Public Const Failed As String = "FAILED"
    ''' <summary>
    ''' Six spellings of true and false are kept because text comparison is exact; TrueCamelCase and
    ''' FalseCamelCase match what Boolean.ToString returns.
    ''' </summary>
    Public Const TrueUpperCase As String = "TRUE"
    Public Const FalseUpperCase As String = "FALSE"
    Public Const TrueLowerCase As String = "true"
    Public Const FalseLowerCase As String = "false"
    Public Const TrueCamelCase As String = "True"
    Public Const FalseCamelCase As String = "False"
    Public Const One As String = "1"
    Public Const Zero As String = "0"
    Public Const Underscore As String = "_"
    Public Const MinusSign As String = "-"
    Public Const PlusSign As String = "+"
    Public Const EqualSign As String = "="
    Public Const MultiplySign As String = "*"
    ''' <summary>
    ''' The two-character operators put the &lt; or &gt; first, e.g. "&lt;=" and "&gt;=".
    ''' </summary>
    Public Const NotEqualSign As String = "<>"
    Public Const StrictlySuperiorSign As String = ">"
    Public Const StrictlyInferiorSign As String = "<"
    Public Const InferiorOrEqualSign As String = "<="
    Public Const SuperiorOrEqualSign As String = ">="
End Class
