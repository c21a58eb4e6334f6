''' <summary>
''' Project files: the inputs, mode, database and output preferences of one calculation as
''' "Key= value" lines under [SteamCalc Project]; and the four recent files, kept in the INI file.
''' </summary>
Friend Module ProjectFiles

    Friend Const PROJECT_FILTER As String = "SteamCalc Projects (*.stm)|*.stm|All Files (*.*)|*.*"
    Private Const PROJECT_HEADING As String = "[SteamCalc Project]"
    Private Const RECENT_SECTION As String = "Recent Files"

    ''' <summary>The open project's file; "" for a project never saved.</summary>
    Friend ProjectFileName As String = ""

    ''' <summary>
    ''' Asks to save unsaved work: Yes saves, No discards, Cancel (offered when allowCancel) aborts.
    ''' Returns True to abort, also when the save did not happen.
    ''' </summary>
    Friend Function CancelAction(ByVal allowCancel As Boolean) As Boolean
        If ModelSavedFlag Then Return False
        Dim name As String = If(ProjectFileName = "", "the current project", IO.Path.GetFileName(ProjectFileName))
        Select Case MsgBox("Save changes to " & name & "?", If(allowCancel, MsgBoxStyle.YesNoCancel, MsgBoxStyle.YesNo) Or MsgBoxStyle.Question, RENVEVIAAppName)
            Case MsgBoxResult.Yes
                SaveProjectDialog(False)
                Return Not ModelSavedFlag
            Case MsgBoxResult.No
                Return False
        End Select
        Return True
    End Function

    Friend Sub OpenProjectDialog()
        If CancelAction(True) Then Return
        Dim name As String = AskFileName(New OpenFileDialog, PROJECT_FILTER, ProjectFileName)
        If name <> "" Then OpenProject(name)
    End Sub

    ''' <summary>Saves to the project's file; saveAs, or a project never saved, asks for a name first.</summary>
    Friend Sub SaveProjectDialog(ByVal saveAs As Boolean)
        If saveAs OrElse ProjectFileName = "" Then
            SaveProjectAsDialog(saveAs)
        Else
            SaveProject(ProjectFileName)
        End If
    End Sub

    ''' <summary>Asks for a name and saves there (the flag is not read; the menu passes False).</summary>
    Friend Sub SaveProjectAsDialog(ByVal saveAs As Boolean)
        Dim name As String = AskFileName(New SaveFileDialog, PROJECT_FILTER, ProjectFileName)
        If name <> "" Then SaveProject(name)
    End Sub

    ''' <summary>Opens recent file index (0 to 3); a missing file is reported and stays in the list.</summary>
    Friend Sub OpenRecentFile(ByVal index As Integer)
        Dim name As String = MainForm.RecentFile(index).Substring(3)
        If Not FileExists(name) Then
            MsgBox("Could not find " & name & ".", MsgBoxStyle.Exclamation, RENVEVIAAppName)
            Return
        End If
        If CancelAction(True) Then Return
        OpenProject(name)
    End Sub

    ''' <summary>The file name the user picks in dialog, "" when cancelled.</summary>
    Friend Function AskFileName(ByVal dialog As FileDialog, ByVal filter As String, ByVal fileName As String) As String
        dialog.Filter = filter
        If fileName <> "" Then
            dialog.InitialDirectory = IO.Path.GetDirectoryName(fileName)
            dialog.FileName = IO.Path.GetFileName(fileName)
        End If
        If dialog.ShowDialog(MainForm) <> DialogResult.OK Then Return ""
        Return dialog.FileName
    End Function

    Friend Function SaveProject(ByVal fileName As String) As Boolean
        Return UseProjectFile(fileName, OpenMode.Output)
    End Function

    Friend Function OpenProject(ByVal fileName As String) As Boolean
        Return UseProjectFile(fileName, OpenMode.Input)
    End Function

    ''' <summary>Writes (OpenMode.Output) or reads the project file; a failure is reported and returns False.</summary>
    Private Function UseProjectFile(ByVal fileName As String, ByVal mode As OpenMode) As Boolean
        Dim FF As Integer = FreeFile()
        Try
            FileOpen(FF, fileName, mode)
            If mode = OpenMode.Output Then WriteProject(FF) Else ReadProject(FF)
        Catch ex As Exception
            MsgBox("Could not " & If(mode = OpenMode.Output, "save ", "open ") & fileName & "." & vbCrLf & ex.Message, MsgBoxStyle.Exclamation, RENVEVIAAppName)
            Return False
        Finally
            FileClose(FF)
        End Try
        ProjectOpened(fileName)
        Return True
    End Function

    Private Sub WriteProject(ByVal ff As Integer)
        PrintLine(ff, PROJECT_HEADING)
        PrintLine(ff, "Input Mode= " & CInt(MainForm.InputMode))
        PrintLine(ff, "Property Database= " & If(CalcASME, 0, 1))
        PrintLine(ff, "Property1= " & CInt(MainForm.Property1Type))
        PrintLine(ff, "Property1Units= " & MainForm.Property1Units)
        PrintLine(ff, "Property2= " & CInt(MainForm.Property2Type))
        PrintLine(ff, "Property2Units= " & MainForm.Property2Units)
        For Each Box As TextBox In ValueBoxes()
            PrintLine(ff, Box.Name.Substring(4) & "= " & Box.Text)
        Next
        SaveOutputPrefs(ff)
    End Sub

    Private Sub ReadProject(ByVal ff As Integer)
        Dim LineCount As Long
        LoadHeadingData(ff, PROJECT_HEADING, LineCount, False)
        If LineCount = 0 Then Throw New IO.InvalidDataException(PROJECT_HEADING & " is missing.")
        With MainForm
            If CInteger(ProjectValue("Property Database")) = 0 Then .CM_MenuStrip_ASME.PerformClick() Else .CM_MenuStrip_NBS.PerformClick()
            .InputMode = CType(CInteger(ProjectValue("Input Mode")), inputmodeEnum)
            ' Property 2's choices and both unit lists depend on property 1, as when the user picks it.
            .Property1Type = CType(CInteger(ProjectValue("Property1")), propertyEnum)
            LoadInputStateSelections(2, False)
            LoadStateUnits(.CMB_Property1, .CMB_Property1Units)
            .Property2Type = CType(CInteger(ProjectValue("Property2")), propertyEnum)
            LoadStateUnits(.CMB_Property2, .CMB_Property2Units)
            .Property1Units = ProjectValue("Property1Units")
            .Property2Units = ProjectValue("Property2Units")
            For Each Box As TextBox In ValueBoxes()
                Box.Text = ProjectValue(Box.Name.Substring(4))
            Next
            Read_INI_OutputPref(sectionLoaded:=True)
            SetInputControls()
            ClearOutput()
            .BTN_Calculate.Enabled = CheckCalcButtonEnabled()
        End With
    End Sub

    Private Function ProjectValue(ByVal key As String) As String
        Dim length As Long
        Dim buffer As String = ""
        GetInputLine(key, length, buffer, "")
        Return buffer
    End Function

    ''' <summary>After an open or save: caption, recent files, saved flag.</summary>
    Private Sub ProjectOpened(ByVal fileName As String)
        SetProjectFileName(fileName)
        AddRecentFile(fileName)
        ModelSavedFlag = True
    End Sub

    ''' <summary>Sets the project's file ("" for a new project) and shows its name in the caption.</summary>
    Friend Sub SetProjectFileName(ByVal fileName As String)
        ProjectFileName = fileName
        Dim caption As String = MainForm.Text
        If caption.Contains(" - ") Then caption = caption.Substring(0, caption.IndexOf(" - "))
        MainForm.Text = caption & If(fileName = "", "", " - " & IO.Path.GetFileName(fileName))
    End Sub

    ''' <summary>Fills the recent-file menu items from the INI file; call after the main window's Load has built them.</summary>
    Friend Sub ReadRecentFiles()
        Dim buffer As New System.Text.StringBuilder(1024)
        For i As Integer = 0 To 3
            GetPrivateProfileString(RECENT_SECTION, "File" & (i + 1), "", buffer, buffer.Capacity, INI_FileName)
            ShowRecent(i, buffer.ToString())
        Next
    End Sub

    ''' <summary>Puts fileName at the top of the recent files (once) and writes the list to the INI file.</summary>
    Private Sub AddRecentFile(ByVal fileName As String)
        Dim Names As New List(Of String)
        Names.Add(fileName)
        For i As Integer = 0 To 3
            Dim Name As String = MainForm.RecentFile(i).Substring(3)
            If Name <> "" AndAlso String.Compare(Name, fileName, True) <> 0 Then Names.Add(Name)
        Next
        For i As Integer = 0 To Math.Min(Names.Count, 4) - 1
            ShowRecent(i, Names(i))
            WritePrivateProfileString(RECENT_SECTION, "File" & (i + 1), Names(i), INI_FileName)
        Next
    End Sub

    Private Sub ShowRecent(ByVal index As Integer, ByVal fileName As String)
        MainForm.RecentFile(index) = "&" & (index + 1) & " " & fileName
        If fileName <> "" Then MainForm.ShowRecentFile(index)
    End Sub

End Module
