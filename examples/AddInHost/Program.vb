''' <summary>
''' Does Excel's part with the stand-in host: loads the add-in, clicks Initialize and calls a
''' worksheet function, printing what the add-in shows and the add-ins Excel has registered.
''' Message windows are read and closed, as a user would, so nothing waits for a click.
''' </summary>
Module Program

    ''' <summary>Excel runs an add-in in an application domain of its own, with no entry assembly.</summary>
    Sub Main()
        AppDomain.CreateDomain("StmCalcAdd", Nothing, AppDomain.CurrentDomain.SetupInformation).DoCallBack(AddressOf AsExcel)
    End Sub

    Private Sub AsExcel()
        ' The installer's registry entry (InstallFolder), in a registry of the example's own.
        Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", IO.Path.Combine(IO.Path.GetTempPath(), "AddInHost.registry"))
        Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\SOFTWARE\BrimeRia\SteamCalc 1.2", "InstallFolder", AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c))

        ' Excel with one workbook and sheet.
        Dim app As New Excel.Application
        Dim book As New Excel.Workbook
        Dim sheet As New Excel.Worksheet With {.Name = "Sheet1"}
        book.Worksheets.Add(sheet)
        book.ActiveSheet = sheet
        app.ActiveWorkbook = book
        app.ActiveCell = sheet.Range("A1")

        ' Loading the add-in: ThisAddIn's start-up, its COM add-in entry, the ribbon and its Load.
        Dim addIn As New CodeBase.ThisAddIn(New Microsoft.Office.Tools.Excel.ApplicationFactory)
        addIn.Application = app
        addIn.OnStartup()
        app.COMAddIns.Add(New Microsoft.Office.Core.COMAddIn With {.Description = "SteamCalc", .Object = addIn.GetAutomationObject()})
        Dim ribbon As New CodeBase.RENVEVIARibbon
        ribbon.PerformLoad()
        PrintRibbon(ribbon)

        Console.WriteLine("Clicking Initialize")
        AsUser(Sub() DirectCast(Control(ribbon, "BTN_Initialize"), RibbonButton).PerformClick())
        Console.WriteLine("Excel's add-ins: " & String.Join(", ", app.AddIns.Cast(Of Excel.AddIn)().Select(Function(a) a.Name)))
        PrintRibbon(ribbon)

        ' Excel-DNA calls the worksheet function with Excel's Application set.
        ExcelDna.Integration.ExcelDnaUtil.Application = app
        Console.WriteLine("=SCDensity(100, 500, ""P"", ""T"") -> " & CStr(CodeBase.SCExcelFunctions.SCDensity(100, 500, "P", "T")))
    End Sub

    Private Sub PrintRibbon(ByVal ribbon As RibbonBase)
        Console.WriteLine("Ribbon tab """ & ribbon.Tabs(0).Label & """: " & String.Join(", ",
            {"BTN_Initialize", "BTN_UnitPrefs", "MNU_Database", "MNU_SteamCalc"}.Select(
                Function(n) n.Substring(4) & If(Control(ribbon, n).Enabled, " enabled", " disabled"))))
    End Sub

    ''' <summary>A ribbon control by its name, as Excel finds it in the ribbon's tabs and groups.</summary>
    Private Function Control(ByVal ribbon As RibbonBase, ByVal name As String) As RibbonControl
        Return ribbon.Tabs.SelectMany(Function(t) t.Groups).SelectMany(Function(g) g.Items).First(Function(c) c.Name = name)
    End Function

    ''' <summary>Runs an action; each message window it opens is printed and closed.</summary>
    Private Sub AsUser(ByVal action As Action)
        Dim reader As New Timer With {.Interval = 50}
        AddHandler reader.Tick, Sub()
                                    For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                        Dim text = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                                        Console.WriteLine("Message window """ & f.Text & """: " & If(text Is Nothing, "", CStr(text.GetValue(f))))
                                        f.Close()
                                    Next
                                End Sub
        reader.Start()
        action()
        reader.Dispose()
    End Sub

End Module
