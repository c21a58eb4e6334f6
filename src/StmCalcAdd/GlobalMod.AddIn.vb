''' <summary>The add-in's own globals: the host application and the loaded ribbon.</summary>
Partial Friend Module GlobalMod
    Friend ExcelApp As Microsoft.Office.Interop.Excel.Application
    Friend ExcelRibbon As RENVEVIARibbon
End Module
