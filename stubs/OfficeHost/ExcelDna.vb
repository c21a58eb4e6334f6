' Plain in-memory stand-in for the Excel-DNA host API (ExcelDna.Integration), not the real thing.
Namespace ExcelDna.Integration

    <AttributeUsage(AttributeTargets.Method)>
    Public Class ExcelFunctionAttribute
        Inherits Attribute
        Public Category As String
        Public Name As String
        Public Description As String
        Public HelpTopic As String
    End Class

    <AttributeUsage(AttributeTargets.Parameter)>
    Public Class ExcelArgumentAttribute
        Inherits Attribute
        Public Name As String
        Public Description As String
    End Class

    ''' <summary>Application is the Excel object the host hands to worksheet functions; the host sets it.</summary>
    Public NotInheritable Class ExcelDnaUtil
        Public Shared Property Application As Object
    End Class

End Namespace
