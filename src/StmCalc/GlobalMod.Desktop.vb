''' <summary>The desktop program's own globals.</summary>
Partial Friend Module GlobalMod
    Friend MainForm As StmCalcMain
End Module

''' <summary>One printable section: whether it prints, and its name.</summary>
Friend Structure FlagNameType
    Friend Flag As Boolean
    Friend Name As String
End Structure
