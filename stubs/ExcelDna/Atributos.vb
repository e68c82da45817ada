''' <summary>
''' Stand-in for Excel-DNA, which is not served here: the two attributes that mark a worksheet
''' function and describe its arguments, with the named arguments the add-in uses.
''' </summary>
<AttributeUsage(AttributeTargets.Method)>
Public Class ExcelFunctionAttribute
    Inherits Attribute

    Public Category As String
    Public Description As String
    Public HelpTopic As String

End Class

<AttributeUsage(AttributeTargets.Parameter)>
Public Class ExcelArgumentAttribute
    Inherits Attribute

    Public Description As String

End Class
