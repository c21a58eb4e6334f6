''' <summary>
''' Moves settings between the program's initialization file, a separate control file and shared
''' module-level state such as ParameterData, OutputData, CalcASME, PathObj and the protection
''' fields. Readers open a file and let LoadHeadingData find a bracketed section. They then pull
''' keyed values with GetInputLine and fall back to defaults when a read fails. Writers rebuild the
''' whole file through a temporary copy: lines up to the target section are copied, that section is
''' regenerated from current state, the remaining sections are copied, and the copy replaces the
''' original. SetupGlobalPaths fills the PathObj table that the search-path loop and
''' UpdateControlRENVEVIA index into, and ClearAppObjects releases it at shutdown.
''' </summary>
Module IOFiles
    ''' <summary>
    ''' Returns at most the first nine lines of support.fil, each ending in a newline, or an empty
    ''' string when the file could not be opened or read.
    ''' </summary>
    Friend Function Get_DistributorText() As String
        Dim ff As Integer
        Dim DisplayText As String
        Dim TextString As String
        Dim FileName As String
        Dim itm As Integer
        Dim buffer As String

        ' Errors do not jump anywhere; the Err.Number tests below decide the result instead.
        On Error Resume Next

        FileName = Common.BuildFilePath("support.fil", 1, 0)
        ff = FreeFile()
        FileOpen(ff, FileName, OpenMode.Input)

        DisplayText = ""
        TextString = ""

        ' After a failed open nothing is read, and the second test then returns the empty string.
        If Err.Number = 0 Then
            itm = 0
            Do Until EOF(ff)
                TextString = LineInput(ff)
                DisplayText = DisplayText & TextString & vbNewLine
                itm = itm + 1
                ' The ninth line read ends the loop, so a longer file yields exactly nine lines.
                If itm >= 9 Then
                    Exit Do
                End If
            Loop
        End If

        If Err.Number = 0 Then
            buffer = DisplayText
        Else
            buffer = ""
        End If

        FileClose(ff)
        Return buffer
    End Function

    ''' <summary>
    ''' Fills unit preferences and then the property-database choice from the INI file, but only
    ''' when the file can be opened. Otherwise the values already in memory are kept.
    ''' </summary>
    Friend Sub Read_INI_File(ByVal sourceType As Integer)
        Dim ff As Integer

        On Error GoTo NotFound

        ff = FreeFile()
        ' This open only tests whether the file exists. A missing file jumps to NotFound before
        ' either reader runs.
        FileOpen(ff, INI_FileName, OpenMode.Input)

        'If   not opened then will not have erred
        FileClose(ff)
        ' Each reader opens the file on its own, so the test handle is closed first.
        Read_INI_UnitPref(sourceType)
        Read_INI_PropertyDatabase()

        FileClose(ff)
        Return

NotFound:
        'use application defaults
        FileClose(ff)
    End Sub


    ''' <summary>
    ''' Rewrites the [Unit Preferences] section from current memory and keeps every other section. A
    ''' missing INI file is first created empty. Any other failure leaves the original file as it
    ''' was.
    ''' </summary>
    Friend Sub Write_INI_UnitPref()
        Dim FileName As String
        Dim lastsection As String
        Dim ff As Integer
        Dim ininum As Integer
        Dim msg As String

        On Error GoTo AddItem

        ' Output goes to a temporary file, which replaces the INI file only after all of it has
        ' been written.
        FileName = Common.BuildFilePath("fthmtemp.fil", 8, 0)
        ff = FreeFile()
        FileOpen(ff, FileName, OpenMode.Output)
        ininum = FreeFile()
        FileOpen(ininum, INI_FileName, OpenMode.Input)

        lastsection = ""
        ' Lines are copied trimmed up to and including the section header. When the header never
        ' appears, every line is copied and the loop ends at the end of the file.
        Do Until lastsection = "[Unit Preferences]"  Or  EOF(ininum)
            lastsection = LineInput(ininum)
            lastsection = Trim(lastsection)
            PrintLine(ff, New Object() {lastsection})
        Loop

        ' A new section is therefore added at the end of the copied content.
        If lastsection <> "[Unit Preferences]" Then         ' not found so print it
            PrintLine(ff, New Object() {"[Unit Preferences]"})
        End If

        ' Save program defaults first (use ff since it will be open)
        SaveUnitPref(ff)

        ' Now transfer all the other sections from INI file to fthmtemp.fil
        lastsection = ""
        ' Lines of the old section are read and discarded until a line starting with "[" marks the
        ' next section.
        Do Until Left(lastsection, 1) = "["  Or  EOF(ininum)
            lastsection = LineInput(ininum)
        Loop
        If Not EOF(ininum) Then
            'Line above is first [ section so save it
            PrintLine(ff, New Object() {lastsection})
            lastsection = ""
            Do Until EOF(ininum)
                lastsection = LineInput(ininum)
                lastsection = Trim(lastsection)
                PrintLine(ff, New Object() {lastsection})
            Loop
        End If

        ' Ends the rebuilt file with a blank line.
        PrintLine(ff)
        FileClose(ff)
        FileClose(ininum)
        ' The INI file is overwritten only after both handles are closed, and then the temporary
        ' file is deleted.
        FileCopy(FileName, INI_FileName)
        Kill(FileName)
        Return

AddItem:
        FileClose(ininum)
        ' Error 53 is the runtime's "file not found".
        If Err.Number = 53 Then     ' file not found make it.
            FileOpen(ininum, INI_FileName, OpenMode.Output)
            FileClose(ininum)
            ' Resume retries the statement that failed, normally the open of the INI file for
            ' input, which now succeeds on the empty file.
            Resume
        End If
        ' For any other error the user is told, and the partly written temporary file is deleted,
        ' so the INI file stays untouched.
        msg = "Error updating initialization file. User updates not made."
        MsgBox(msg, vbInformation, RENVEVIAAppName)
        FileClose(ff)
        FileClose(ininum)
        Kill(FileName)
    End Sub

    ''' <summary>
    ''' Writes the unit-preference lines to an already open file. The keys are the same ones
    ''' UnitPrefRead looks up: unit system, all 38 preferred units, the unit configuration and
    ''' atmospheric pressure.
    ''' </summary>
    Friend Sub SaveUnitPref(ByVal FileNum As Integer)
        Dim Index As Integer

        ' In EXE mode, write errors are ignored. Otherwise they propagate to the caller's handler,
        ' which is AddItem in Write_INI_UnitPref.
        If EXE_Mode Then
            On Error Resume Next
        End If
        PrintLine(FileNum, "Unit System= " & ParameterData.UnitSystem)
        Print(FileNum, "Preferred Units= ")
        ' Indices 0 to 37 are joined with commas and no trailing comma, so the line holds 38
        ' entries.
        For Index = 0 To 37
            Print(FileNum, ParameterData.PreferredUnits(Index))
            If Index < 37 Then
                Print(FileNum, ",")
            End If
        Next Index
        Print(FileNum, vbCrLf)
        Call Units.WriteUnitConfig(FileNum)

        ' Value and units are joined by a comma, for example "Atmospheric Pressure= 14.7,psia",
        ' and SplitValueAndUnits takes that pair apart again on reading.
        PrintLine(FileNum, "Atmospheric Pressure= " & ParameterData.AtmosphericPressure & "," & ParameterData.AtmosphericPressureUnits)
    End Sub

    ''' <summary>
    ''' Returns True when the [Unit Preferences] section was found and parsed without error. Returns
    ''' False when it fell back to the defaults loaded by LoadUnitPrefDefaults.
    ''' </summary>
    Friend Function Read_INI_UnitPref(ByRef SourceType As Integer) As Boolean
        Dim ff As Integer
        Dim sectionLen As Long
        Dim buffer, msg As String

        buffer = ""
        msg = ""

        On Error GoTo EODErr

        ' SourceType is ByRef, so the caller's variable becomes 0 whenever this path is taken.
        If SourceType = 1 Then SourceType = 0   ' sourcetype 1 is from Chempak and has [Unit Preferences] section

        ' With SourceType 0, the loop runs once against the INI file. Any other value first tries
        ' the handle as it stands, and a missing section then switches to the INI file for a
        ' second pass.
        Do
            If SourceType = 0 Then  ' read defaults
                buffer = "Opening " & INI_FileName
                Call LoadUnitPrefDefaults()

                ff = FreeFile()
                FileOpen(ff, INI_FileName, OpenMode.Input)
            End If
            ' sectionLen comes back nonzero only when the heading was found, and the file is then
            ' positioned for GetInputLine.
            Call LoadHeadingData(ff, "[Unit Preferences]", sectionLen, False)

            If sectionLen <> 0 Then        ' If [Unit Preferences] is in the INI file, read it
                Exit Do
            Else                    ' If it is not, default, update the file & reload
                If SourceType = 0 Then
                    FileClose(ff)
                    Return False	' use defaults
                End If

                FileClose(ff)
                SourceType = 0	' reload the .fnx file
            End If
        Loop

        ' buffer is passed as ErrLocation. It is overwritten with an empty string, or with the
        ' name of the item that failed to parse.
        Call UnitPrefRead(0, buffer)

        ' An empty error location means every value was accepted.
        If Len(buffer) <= 0 Then
            FileClose(ff)
            Return True	' return if successful
        End If

EODErr:
        ' Errors that leave the file at its end are not reported; a file that could not be opened
        ' is. Defaults are reloaded in either case.
        If Not FileExists(INI_FileName) OrElse EOF(ff) = False Then
            msg = "Error reading " & INI_FileName & " custom unit preferences. "
            msg = msg & AppName & " default unit preferences were used."

            If Len(buffer) > 0 Then
                msg = msg & vbCrLf & buffer
            End If

            Beep()
            MsgBox(msg, vbExclamation, RENVEVIAAppName)
        End If

        ' Defaults replace anything UnitPrefRead had already stored, so a partly read section
        ' never stays in memory.
        Call LoadUnitPrefDefaults()
        FileClose(ff)
        Return False	' if there was an error
    End Function

    ''' <summary>
    ''' Parses the current section into ParameterData. When AllRequired is nonzero, a missing key
    ''' stops parsing at ReadEOD and ErrLocation keeps what GetInputLine set. When it is zero,
    ''' missing keys leave the values in memory unchanged.
    ''' </summary>
    Friend Sub UnitPrefRead(ByVal AllRequired As Integer, ByRef ErrLocation As String)

        Dim paramptr As Integer
        Dim buffer As String
        Dim Length As Long = 0

        buffer = ""
        ErrLocation = ""

        GetInputLine("Unit System", Length, buffer, ErrLocation)
        If (Length = 0 And AllRequired <> 0) Then GoTo ReadEOD
        ' The unit system is stored before preferred units are checked, because GetDefaultUnits
        ' uses it to choose replacements.
        If (Length > 0) Then ParameterData.UnitSystem = CInteger(buffer)

        GetInputLine("Preferred Units", Length, buffer, ErrLocation)
        If (Length = 0 And AllRequired <> 0) Then GoTo ReadEOD

        If (Length > 0) Then
            Dim index As Integer
            Dim RequiredCount As Integer
            RequiredCount = 25
            ErrLocation = "Preferred Units"

            GetStringArray(buffer, 0, RequiredCount, ParameterData.PreferredUnits, paramptr, ErrLocation)
            ' A nonzero paramptr from GetStringArray ends the read here, skipping the unit
            ' configuration and pressure entries.
            If (paramptr > 0) Then Return
            ' Each preferred unit that does not belong to its family is replaced by that family's
            ' default for the current unit system, so one bad entry does not reject the whole
            ' line.
            For index = 0 To 37
                If Not IsUnitsInFamily(index, ParameterData.PreferredUnits(index)) Then
                    ParameterData.PreferredUnits(index) = GetDefaultUnits(index, ParameterData.UnitSystem)
                End If
            Next
        End If


        Call ReadUnitConfig(ErrLocation)

        GetInputLine("Atmospheric Pressure", Length, buffer, ErrLocation)
        If (Length = 0 And AllRequired <> 0) Then GoTo ReadEOD
        If (Length > 0) Then
            ErrLocation = "Atmospheric Pressure"
            ' A value and units pair that fails to split leaves ErrLocation set and skips the
            ' conversion.
            SplitValueAndUnits(buffer, ParameterData.AtmosphericPressure, ParameterData.AtmosphericPressureUnits, ErrLocation)

            If Len(ErrLocation) > 0 Then GoTo ReadEOD

            ' PAtmPSIA always holds the pressure in psia, whatever units were read.
            ParameterData.PAtmPSIA = ConvertPressure(ParameterData.AtmosphericPressure, _
                ParameterData.AtmosphericPressureUnits, "psia")

        Else
            ' Without the key, PAtmPSIA is set to 14.7, while AtmosphericPressure and its units
            ' keep their earlier values.
            ParameterData.PAtmPSIA = 14.7
        End If

        ' Integer Not is used here. With AllRequired 0, Not gives -1, so ErrLocation is cleared.
        ' With -1, Not gives 0, so any message left by ReadUnitConfig or GetInputLine survives.
        If (Not AllRequired) <> 0 Then
            ErrLocation = ""
        End If

ReadEOD:
    End Sub

    ''' <summary>
    ''' Sets CalcASME from the [Property Database] entry. A missing file, a missing section or any
    ''' error leaves CalcASME unchanged.
    ''' </summary>
    Friend Sub Read_INI_PropertyDatabase()
        Dim ff As Integer

        On Error GoTo UseDefaults

        Dim AllRequired As Boolean = False

        ff = FreeFile()
        FileOpen(ff, INI_FileName, OpenMode.Input)

        Dim SectionLen As Long = 0
        LoadHeadingData(ff, "[Property Database]", SectionLen, False)
        If SectionLen = 0 Then       ' no data in file
            FileClose(ff)
            Return
        End If

        Dim buffer As String = ""
        Dim errLocation As String = ""
        Dim itemNum As Long = 0
        GetInputLine("Property Database", itemNum, buffer, errLocation)
        If (itemNum = 0 And AllRequired) Then Return

        Dim InitPos As Integer = 1
        Dim SeparatorType As sepTypeEnum = sepTypeEnum.sepTypeComma
        Dim DatabaseCode As Integer = 0
        Dim EndPos As Integer = 0
        ' The integer is parsed from the first character up to a comma separator.
        GetIntegerData(buffer, InitPos, SeparatorType, DatabaseCode, EndPos)

        ' Code 0 selects the ASME calculation, and any other number turns it off.
        ' Write_INI_PropertyDatabase writes 0 or 1 to match.
        If DatabaseCode = 0 Then
            CalcASME = True
        Else
            CalcASME = False
        End If

        FileClose(ff)
        Return

UseDefaults:
        FileClose(ff)
    End Sub

    ''' <summary>
    ''' Rewrites the [Property Database] section with the same copy-through-a-temporary-file steps
    ''' as Write_INI_UnitPref. Failures other than a missing INI file are dropped without a message.
    ''' </summary>
    Friend Sub Write_INI_PropertyDatabase()
        Dim FileName As String
        Dim lastsection As String
        Dim ff As Integer
        Dim ininum As Integer

        On Error GoTo AddItem

        FileName = Common.BuildFilePath("fthmtemp.fil", 8, 0)
        ff = FreeFile()
        FileOpen(ff, FileName, OpenMode.Output)
        ininum = FreeFile()
        FileOpen(ininum, INI_FileName, OpenMode.Input)

        lastsection = ""
        Do Until lastsection = "[Property Database]" Or EOF(ininum)
            lastsection = LineInput(ininum)
            lastsection = Trim(lastsection)
            PrintLine(ff, New Object() {lastsection})
        Loop

        If lastsection <> "[Property Database]" Then         ' not found so print it
            PrintLine(ff, New Object() {"[Property Database]"})
        End If

        ' now save data from current run
        If CalcASME Then
            ' The mapping is the reverse of the reader's: True is stored as 0 and False as 1.
            PrintLine(ff, New Object() {"Property Database= " & 0})
        Else
            PrintLine(ff, New Object() {"Property Database= " & 1})
        End If

        ' next record
        PrintLine(ff)

        ' Now transfer all the other sections from INI file to fthmtemp.fil
        lastsection = ""
        ' Old lines of the section are skipped up to the next header line.
        Do Until Left(lastsection, 1) = "[" Or EOF(ininum)
            lastsection = LineInput(ininum)
        Loop
        If Not EOF(ininum) Then
            'Line above is first [ section so save it
            PrintLine(ff, New Object() {lastsection})
            lastsection = ""
            Do Until EOF(ininum)
                lastsection = LineInput(ininum)
                lastsection = Trim(lastsection)
                PrintLine(ff, New Object() {lastsection})
            Loop
        End If

        FileClose(ff)
        FileClose(ininum)
        FileCopy(FileName, INI_FileName)
        Kill(FileName)
        Return

AddItem:
        FileClose(ininum)
        ' On error 53, an empty INI file is created and the failing statement is retried.
        If Err.Number = 53 Then     ' file not found make it.
            FileOpen(ininum, INI_FileName, OpenMode.Output)
            FileClose(ininum)
            Resume
        End If
        ' Any other error discards the temporary file, and the INI file is not changed.
        FileClose(ff)
        FileClose(ininum)
        Kill(FileName)
    End Sub

    ''' <summary>
    ''' Rewrites the [Output Preferences] section from OutputData, using the same temporary-file
    ''' rebuild as the other writers, and reports any failure other than a missing file.
    ''' </summary>
    Friend Sub Write_INI_OutputPref()
        Dim FileName As String
        Dim lastsection As String
        Dim ff As Integer
        Dim ininum As Integer
        Dim msg As String

        On Error GoTo AddItem

        FileName = Common.BuildFilePath("fthmtemp.fil", 8, 0)
        ff = FreeFile()
        FileOpen(ff, FileName, OpenMode.Output)
        ininum = FreeFile()
        FileOpen(ininum, INI_FileName, OpenMode.Input)

        lastsection = ""
        Do Until lastsection = "[Output Preferences]" Or EOF(ininum)
            lastsection = LineInput(ininum)
            lastsection = Trim(lastsection)
            PrintLine(ff, New Object() {lastsection})
        Loop

        If lastsection <> "[Output Preferences]" Then         ' not found so print it
            PrintLine(ff, New Object() {"[Output Preferences]"})
        End If

        ' The new section body comes from SaveOutputPrefs while the INI file is still open at the
        ' end of the old section header.
        SaveOutputPrefs(ff)

        ' Now transfer all the other sections from INI file to fthmtemp.fil
        lastsection = ""
        Do Until Left(lastsection, 1) = "[" Or EOF(ininum)
            lastsection = LineInput(ininum)
        Loop
        If Not EOF(ininum) Then
            'Line above is first [ section so save it
            PrintLine(ff, New Object() {lastsection})
            lastsection = ""
            Do Until EOF(ininum)
                lastsection = LineInput(ininum)
                lastsection = Trim(lastsection)
                PrintLine(ff, New Object() {lastsection})
            Loop
        End If

        PrintLine(ff)
        FileClose(ff)
        FileClose(ininum)
        FileCopy(FileName, INI_FileName)
        Kill(FileName)
        Return

AddItem:
        FileClose(ininum)
        If Err.Number = 53 Then     ' file not found make it.
            FileOpen(ininum, INI_FileName, OpenMode.Output)
            FileClose(ininum)
            Resume
        End If
        msg = "Error updating initialization file. User updates not made."
        MsgBox(msg, vbInformation, RENVEVIAAppName)
        FileClose(ff)
        FileClose(ininum)
        Kill(FileName)
    End Sub

    ''' <summary>
    ''' Writes the output-preference keys to an open file: two comma-separated lists that share the
    ''' order of OutputData.ShownParameters, then one line per setting.
    ''' </summary>
    Friend Sub SaveOutputPrefs(ByVal fileNum As Integer)
        Dim lineNum As Integer
        Dim paramNum As Integer

        If EXE_Mode Then
            On Error Resume Next
        End If

        Print(fileNum, "Property Order= ")
        ' The loop starts at 1, so element 0 is never written. An array of length 4 gives three
        ' entries, with commas before the second and third.
        For lineNum = 1 To OutputData.ShownParameters.Length - 1
            If (lineNum > 1) Then Print(fileNum, ",")
            ' Str puts a leading space before non-negative numbers, and Trim removes it.
            Print(fileNum, Trim(Str(OutputData.ShownParameters(lineNum).PropertyIndex)))
        Next
        Print(fileNum, vbCrLf)

        Print(fileNum, "Property Units= ")
        For paramNum = 1 To OutputData.ShownParameters.Length - 1
            If (paramNum > 1) Then Print(fileNum, ",")
            ' Blank units are written as EMPTY_VALUE so the units list keeps one entry per
            ' parameter and stays aligned with Property Order.
            If String.IsNullOrWhiteSpace(OutputData.ShownParameters(paramNum).Units) Then
                Print(fileNum, EMPTY_VALUE)
            Else
                Print(fileNum, OutputData.ShownParameters(paramNum).Units)
            End If
        Next
        Print(fileNum, vbCrLf)

        PrintLine(fileNum, "Digits= " & OutputData.Digits)
        PrintLine(fileNum, "Use Exponential= " & OutputData.Exponential)
        PrintLine(fileNum, "Column Alignment= " & OutputData.DecAlign)
        PrintLine(fileNum, "Magnitude Limit= " & OutputData.Limit)
        ' The two-element settings are written as "first,second" pairs.
        PrintLine(fileNum, "Use Short Names= " & OutputData.ShortNames(0) & "," & OutputData.ShortNames(1))
        PrintLine(fileNum, "Wrap Headers= " & OutputData.WrapHeaders(0) & "," & OutputData.WrapHeaders(1))
        PrintLine(fileNum, "Row Col Order= " & OutputData.RowColOrder(0) & "," & OutputData.RowColOrder(1))
    End Sub

    ''' <summary>
    ''' Shuts the application's objects down and returns True when it finishes. At startup only
    ''' EndCrypKey runs; otherwise the current user is removed from the log when logging is on, and
    ''' all application objects are cleared.
    ''' </summary>
    Friend Function Quit(Optional ByVal checkIsAtStartup As Boolean = False, _
                         Optional showMsgBox As Boolean = True) As Boolean
        If EXE_Mode Then
            On Error Resume Next
        End If

        If checkIsAtStartup = False Then
            ' The wait cursor is set only on a normal shutdown.
            Cursor.Current = Cursors.WaitCursor
            If LogUsersToFile = True Then
                RemoveCurrentUser(logfileTypeEnum.logfileApp)
            End If
        End If

        If checkIsAtStartup = False Then
            ClearAppObjects()
        Else
            Call EndCrypKey()
        End If

        Return True
    End Function

    ''' <summary>
    ''' Reads the two [INI Controls] keys. Any conversion error jumps to ReadEOD, so a key that
    ''' fails keeps the value it had, and anything already set stays set.
    ''' </summary>
    Friend Sub INIControlsRead(ByVal allRequired As Integer, ByRef errLocation As String)
        On Error GoTo ReadEOD
        Dim length As Long = 0
        Dim buffer As String = ""
        errLocation = ""

        GetInputLine("EXE_Mode", length, buffer, errLocation)
        If length > 0 Then
            ' Any nonzero numeric value turns EXE mode on; Val of text that does not start with a
            ' number gives 0, which turns it off.
            EXE_Mode = Not (Val(buffer) = 0)
        End If

        'added deliberately so that we not break INI files with [INI Controls] section in it
        GetInputLine("LogUsersToFile", length, buffer, errLocation)
        If length > 0 Then
            ' CBool accepts "True", "False" or a number. Other text raises an error and leaves
            ' LogUsersToFile unchanged.
            LogUsersToFile = CBool(buffer)
        End If

ReadEOD:
    End Sub

    ''' <summary>
    ''' Loads INI-control defaults and then overrides them from the [INI Controls] section. When the
    ''' section is missing, control falls through to UseDefaults.
    ''' </summary>
    Friend Sub Read_INI_INIControls()
        Dim ff As Integer
        Dim SectionLen As Long
        Dim AllRequired As Boolean
        Dim ResultMessage As String
        Dim msg As String

        On Error GoTo UseDefaults

        ResultMessage = "Opening " & INI_FileName
        ff = FreeFile()
        FileOpen(ff, INI_FileName, OpenMode.Input)

        LoadHeadingData(ff, "[INI Controls]", SectionLen, False)
        If SectionLen = 0 Then         ' no data in file
            If EOF(ff) = True Then
                'ok do nothing
            End If
        Else
            AllRequired = False
            ' Defaults are loaded before parsing, so a key absent from the section keeps its
            ' default.
            Call LoadINIControlDefaults()
            ' CInt(False) is 0, so keys are optional.
            Call INIControlsRead(CInt(AllRequired), ResultMessage)
            FileClose(ff)
            Return
        End If

UseDefaults:
        Call LoadINIControlDefaults()

        ' A file that could not be opened has no end to test and is reported as well.
        If Not FileExists(INI_FileName) OrElse EOF(ff) = False Then
            msg = "Error reading " & INI_FileName & " [INI Controls] section."
            msg = msg & AppName & " default parameters were used."
            If ResultMessage.Length > 0 Then msg = msg & vbCrLf & ResultMessage
            Beep()
            MsgBox(msg, vbExclamation, RENVEVIAAppName)
        End If

        FileClose(ff)
    End Sub

    ''' <summary>
    ''' Ends the key and logging subsystems, logs out from the USB key once when any protection mode
    ''' uses one, then releases the shared tables.
    ''' </summary>
    Friend Sub ClearAppObjects()
        Call EndCrypKey()
        Call elEnd()

        ' The ElseIf chain means only the first matching mode triggers the logout, so
        ' LogOutFromUSBKey is called at most once.
        If ProtectionMode = protectmodeEnum.protectmodeUSBKey Then
            USBKeyMod.LogOutFromUSBKey()
        ElseIf ProtectionModeGSC = protectmodeEnum.protectmodeUSBKey _
            Or ProtectionModeSSL = protectmodeEnum.protectmodeUSBKey _
            Or ProtectionModeXTS = protectmodeEnum.protectmodeUSBKey _
            Or ProtectionModeAPS = protectmodeEnum.protectmodeUSBKey _
            Or ProtectionModeANS = protectmodeEnum.protectmodeUSBKey Then
            USBKeyMod.LogOutFromUSBKey()
        ElseIf ChempakProtectionMode = protectmodeEnum.protectmodeUSBKey Then
            USBKeyMod.LogOutFromUSBKey()
        End If

        ' After this, PathObj and the unit-family table are Nothing, so no path or unit lookups
        ' can follow.
        PropOutputParams = Nothing

        Units.UnitFamily = Nothing

        PathObj = Nothing
    End Sub


    ''' <summary>
    ''' Returns the install folder for appName. Outside EXE mode this is the application base
    ''' directory; in EXE mode it comes from the registry, and a missing value returns Nothing.
    ''' </summary>
    Friend Function FindAppDir(ByVal appName As String) As String
        Dim appPath As String
        Dim keyVal, szSubKey, valName As String

        If EXE_Mode = False Then
            'for data import files
            appPath = System.AppDomain.CurrentDomain.BaseDirectory
            ' The last character of BaseDirectory, its trailing separator, is dropped so callers
            ' can append "\" plus a name.
            Return appPath.Substring(0, appPath.Length - 1)
        End If

        valName = "InstallFolder"
        ' A 32-bit process on 64-bit Windows reads the WOW6432Node branch, where 32-bit installs
        ' keep their keys.
        If System.Environment.Is64BitOperatingSystem = True And
            System.Environment.Is64BitProcess = False Then
            szSubKey = "HKEY_LOCAL_MACHINE\SOFTWARE\WOW6432Node\BrimeRia\" & appName
        Else
            szSubKey = "HKEY_LOCAL_MACHINE\SOFTWARE\BrimeRia\" & appName
        End If
        keyVal = CStr(Microsoft.Win32.Registry.GetValue(szSubKey, valName, Nothing))

        If Not keyVal Is Nothing Then
            ' Remove leading and trailing "
            keyVal = keyVal.Trim(Chr(34))
            ' Remove trailing \
            keyVal = keyVal.TrimEnd(Chr(92))
        End If

        ' A value stored as a quoted path with a trailing backslash comes back with neither.
        Return keyVal
    End Function

    ''' <summary>
    ''' Creates the PathObj table and applies the control file's [CONTROL FLAGS] and [SEARCH PATHS]
    ''' entries. When a required path is missing, the process is ended.
    ''' </summary>
    Friend Sub SetupGlobalPaths()
        Dim ok_msg As String
        Dim pathstring As String
        ' Slots 0 to 7 exist, but only the INI, key-licence and log entries are created here; the
        ' others stay Nothing and are skipped below.
        ReDim PathObj(7)

        PathObj(INI_PATH) = New CPathObj()
        ' The INI file name carries the first element of AppVer, so each major version has its own
        ' file.
        PathObj(INI_PATH).SetUpPathObj("INIFilePath", "StmCalc" & AppVer(0) & ".ini", BuildFilePath("", 8, 0))
        pathstring = "C:\RENVEVIA Products"

        PathObj(CRYPKEY_PATH) = New CPathObj()
        PathObj(CRYPKEY_PATH).SetUpPathObj("CrypKeyPath", "renvevia_ck.lic", pathstring & "\CrypKey")

        PathObj(LOG_PATH) = New CPathObj()
        PathObj(LOG_PATH).SetUpPathObj("UsageLogPath", EMPTY_VALUE, AppDir & "\Logs")

        Dim ff As Integer
        Dim KeyVal As String
        Dim errLocation As String

        ff = FreeFile()
        Dim RENVEVIAPath As String

        ' first try Windows directory
        RENVEVIAPath = BuildFilePath("Control.renvevia", 8, 0)
        ' Control.renvevia is looked for in location 8 first, then location 1.
        If Not FileExists(RENVEVIAPath) Then
            ' next try the working directory root
            RENVEVIAPath = BuildFilePath("Control.renvevia", 1, 0)
        End If

        If Not FileExists(RENVEVIAPath) Then
            ' Returning here leaves LogUsersToFile as it was. It is set False only after a
            ' Control.renvevia has been read.
            Exit Sub    ' no CONTROL.RENVEVIA file anywhere. 
        End If

        Dim checkDirV As Boolean

        FileOpen(ff, RENVEVIAPath, OpenMode.Input)

        KeyVal = ""
        errLocation = ""

        ' set up pointers
        Dim Length As Long = 0
        Dim SectionLen As Long = 0

        LoadHeadingData(ff, "[CONTROL FLAGS]", SectionLen, False)
        If (SectionLen > 0) Then
            'I want the ProtectType field from the Control.renvevia file
            'default (not in control.renvevia the file) = no protection
            GetInputLine("ProtectionType", Length, KeyVal, errLocation)
            If (Length > 0) Then
                ' When the key is absent, protection defaults to none.
                ProtectionCheckType = CInteger(KeyVal)
            Else
                ProtectionCheckType = protectmodeEnum.protectmodeNoProtection
            End If

            GetInputLine("DebugTokens", Length, KeyVal, errLocation)
            If Length > 0 Then
                DebugTokens = CBoolean(KeyVal)
            Else
                DebugTokens = False
            End If

            GetInputLine("USBIdleTime", Length, KeyVal, errLocation)
            If Length > 0 Then
                ' A missing idle time defaults to 12 * 60 = 720.
                USBNetworkIdleTimeMin = CLong(KeyVal, False)
            Else
                USBNetworkIdleTimeMin = 12 * 60
            End If
        End If

        Dim PathNdx As Integer
        Dim FoundAt As Integer = 0
        LoadHeadingData(ff, "[SEARCH PATHS]", SectionLen, False)
        If SectionLen > 0 Then
            ' Each PathObj's FileKeyWord is looked up in [SEARCH PATHS], and a found value
            ' replaces its FullPathString.
            For PathNdx = 0 To 7 Step 1
                If PathObj(PathNdx) Is Nothing Then Continue For

                GetInputLine(PathObj(PathNdx).FileKeyWord, Length, KeyVal, errLocation)
                If Length > 0 Then
                    With PathObj(PathNdx)
                        checkDirV = True

                        .FullPathString = Trim(KeyVal)
                        Select Case PathNdx
                            ' For these two paths FindPathToFile gets True as its second argument,
                            ' and checkDirV is cleared, so a failed search does not end the
                            ' program.
                            Case CRYPKEY_PATH, LOG_PATH
                                FoundAt = .FindPathToFile(1, True)
                                checkDirV = False
                            Case Else
                                FoundAt = .FindPathToFile(1, False)
                        End Select

                        If checkDirV Then
                            ' A result of -1 for any other path shows a critical message and ends
                            ' the process with exit code 0.
                            If FoundAt = -1 Then
                                Beep()
                                ok_msg = "Could not find " & .FileNameAndPath & "."
                                ok_msg = ok_msg & vbCrLf
                                ok_msg = ok_msg & vbCrLf & "Make sure you have a valid directory set in your control.renvevia file."
                                MsgBox(ok_msg, vbCritical, RENVEVIAAppName)
                                Environment.Exit(0)
                            End If
                        End If
                    End With
                End If
            Next
        End If

        FileClose(ff)
        LogUsersToFile = False
    End Sub

    ''' <summary>
    ''' Writes one PathObj entry back to [SEARCH PATHS] in the control file, creating an empty
    ''' control file first if none exists in either location.
    ''' </summary>
    Friend Sub UpdateControlRENVEVIA(ByVal UpdateParameter As Integer)
        Dim Msg As String

        On Error GoTo Control_Renvevia_Err

        Dim ff As Integer
        ff = FreeFile()
        Dim RENVEVIAPath As String


        RENVEVIAPath = BuildFilePath("Control.renvevia", 8, 0)
        If Not FileExists(RENVEVIAPath) Then
            RENVEVIAPath = BuildFilePath("Control.renvevia", 1, 0)
        End If

        ' When neither location has the file, it is created at location 1 so the profile write has
        ' a target.
        If Not FileExists(RENVEVIAPath) Then
            RENVEVIAPath = BuildFilePath("Control.renvevia", 1, 0)
            FileOpen(ff, RENVEVIAPath, OpenMode.Output)  'hopefully, can open or create file.  Should complain if cant write ?
            FileClose(ff)
        End If

        Dim R As Long
        With PathObj(UpdateParameter)
            ' The section name is given without brackets, as the Win32 profile API expects, and
            ' the key is replaced or added in place.
            R = WritePrivateProfileString("SEARCH PATHS", .FileKeyWord, .FullPathString, RENVEVIAPath)
        End With

        ' WritePrivateProfileString returns zero when it fails.
        If R = 0 Then
            Msg = "Updating CONTROL.RENVEVIA failed - this is typically caused by a write protected file."
            MsgBox(Msg, vbExclamation, RENVEVIAAppName)
        End If

        Exit Sub

Control_Renvevia_Err:
        Msg = "Updating CONTROL.RENVEVIA failed - this is typically caused by a write protected file. Please contact your network administrator."
        MsgBox(Msg, vbExclamation, RENVEVIAAppName)

    End Sub

    ''' <summary>
    ''' Shows a warning naming where the read failed and telling the user that defaults are used.
    ''' </summary>
    Friend Sub DispErrMsg(ByVal errLocation As String)
        Dim tmpString As String

        Beep()
        tmpString = "An error occurred reading file into " & RENVEVIAAppName & "."
        tmpString = tmpString & vbCrLf & errLocation & "."
        tmpString = tmpString & vbCrLf & "Using " & AppName & " defaults."
        MsgBox(tmpString, MsgBoxStyle.Exclamation, RENVEVIAAppName)
    End Sub

    ''' <summary>
    ''' Returns the stored "App Key Type" from [PROTECTION TYPE], or -1 when the key is absent or
    ''' negative.
    ''' </summary>
    Friend Function Get_INI_LastKeyType() As USBKeyMod.renveviaHASPKeyType
        Dim sectionName, keyName, defaultValue As String
        Dim value As Integer

        Dim lpBuffer As New System.Text.StringBuilder(128)

        sectionName = "PROTECTION TYPE"
        keyName = "App Key Type"
        defaultValue = "-1"

        ' When the key is missing, the API copies the "-1" default into the 128-character buffer.
        Call GetPrivateProfileString(sectionName, keyName,
                                     defaultValue, lpBuffer, lpBuffer.Capacity, INI_FileName)
        value = CInt(lpBuffer.ToString())
        If value > -1 Then
            Return value
        End If

        Return CType(-1, USBKeyMod.renveviaHASPKeyType)
    End Function

    ''' <summary>
    ''' Returns the last saved protection mode for the product picked by checkType. A missing,
    ''' unparsable or negative entry gives protectmodeNoProtection.
    ''' </summary>
    Friend Function Get_INI_LastProtection(ByRef checkType As logfileTypeEnum) As protectmodeEnum
        Dim sectionName, keyName, defaultValue As String
        Dim value As Integer

        Dim lpBuffer As New System.Text.StringBuilder(128)

        ' Every case reads the same section with a default of "-1" and differs only in key name.
        Select Case checkType
            Case logfileTypeEnum.logfileApp
                sectionName = "PROTECTION TYPE"
                keyName = "App Protection"
                defaultValue = "-1"
                Call GetPrivateProfileString(sectionName, keyName,
                                             defaultValue, lpBuffer, lpBuffer.Capacity, INI_FileName)
            Case logfileTypeEnum.logfileGSC
                sectionName = "PROTECTION TYPE"
                keyName = "GSC Protection"
                defaultValue = "-1"
                Call GetPrivateProfileString(sectionName, keyName,
                                             defaultValue, lpBuffer, lpBuffer.Capacity, INI_FileName)
            Case logfileTypeEnum.logfileXTS
                sectionName = "PROTECTION TYPE"
                keyName = "XTS Protection"
                defaultValue = "-1"
                Call GetPrivateProfileString(sectionName, keyName,
                                             defaultValue, lpBuffer, lpBuffer.Capacity, INI_FileName)
            Case logfileTypeEnum.logfileAPS
                sectionName = "PROTECTION TYPE"
                keyName = "APS Protection"
                defaultValue = "-1"
                Call GetPrivateProfileString(sectionName, keyName,
                                             defaultValue, lpBuffer, lpBuffer.Capacity, INI_FileName)
            Case logfileTypeEnum.logfileANS
                sectionName = "PROTECTION TYPE"
                keyName = "ANS Protection"
                defaultValue = "-1"
                Call GetPrivateProfileString(sectionName, keyName,
                                             defaultValue, lpBuffer, lpBuffer.Capacity, INI_FileName)
            Case logfileTypeEnum.logfileSSL
                sectionName = "PROTECTION TYPE"
                keyName = "SSL Protection"
                defaultValue = "-1"
                Call GetPrivateProfileString(sectionName, keyName,
                                             defaultValue, lpBuffer, lpBuffer.Capacity, INI_FileName)
            Case logfileTypeEnum.logfileChempak
                sectionName = "PROTECTION TYPE"
                keyName = "Chempak Data Protection"
                defaultValue = "-1"
                Call GetPrivateProfileString(sectionName, keyName,
                                             defaultValue, lpBuffer, lpBuffer.Capacity, INI_FileName)
        End Select

        ' A checkType with no case leaves the buffer empty. CInt("") then throws, the catch sets
        ' -1, and the result is no protection.
        value = -1
        Try
            value = CInt(lpBuffer.ToString())
        Catch ex As Exception
            value = -1
        End Try

        ' Zero and positive values are returned as they were stored.
        If value > -1 Then
            Return value
        End If

        Return protectmodeEnum.protectmodeNoProtection
    End Function

End Module
