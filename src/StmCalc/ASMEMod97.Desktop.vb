''' <summary>The desktop's piece of ASMEMod97: one state's shown properties into the output table.</summary>
Partial Friend Module ASMEMod97

    ''' <summary>
    ''' Calculates every shown property of one state and stores it at set SetNumber of
    ''' SteamMod.ResultsMatrix, in the units of its output row or column, laid out as
    ''' SteamMod.CalcOutputProps lays the NBS results. An input error shows ErrorMessage and sets
    ''' Cancel_Op; two saturation solutions (error 9295) show MultipleSolutionResultsForm, and the
    ''' one chosen is calculated.
    ''' </summary>
    Friend Sub CalcASME97Props(ByVal SetNumber As Integer, ByVal Property1Type As Integer, ByVal Property1Value As Double, _
            ByVal Property1Units As String, ByVal Property2Type As Integer, ByVal Property2Value As Double, _
            ByVal Property2Units As String, ByRef Cancel_Op As Boolean)

        Dim prop, RowIndex, ColIndex As Integer
        Dim result As Double
        Dim tempRowColOrder As rowcolEnum = MainForm.RowColumnOrder

        For ParamIndex As Integer = 1 To OutputData.ShownParameters.Length - 1
            prop = OutputData.ShownParameters(ParamIndex).PropertyIndex

            result = CalcASME97Props(Property1Type, Property1Value, Property1Units, Property2Type, _
                                     Property2Value, Property2Units, CType(prop, propertyEnum), Cancel_Op)
            If Cancel_Op Then Exit Sub

            ' The state is the same for every property, so the first error ends the set.
            If ErrorFlag Then
                If ErrorNumber = 9295 Then
                    Dim SolutionForm As New MultipleSolutionResultsForm
                    ' The chosen solution's state fills the set; the choice serves this state only.
                    If SolutionForm.ShowDialog() = DialogResult.OK Then
                        CalcASME97Props(SetNumber, Property1Type, Property1Value, Property1Units, Property2Type, _
                                        Property2Value, Property2Units, Cancel_Op)
                        EnthalpyRange = 0
                        Exit Sub
                    End If
                Else
                    MsgBox(ErrorMessage(), MsgBoxStyle.Exclamation, RENVEVIAAppName)
                End If
                Cancel_Op = True
                Exit Sub
            End If

            ' CalcASME97Props answers in the preferred units; the output may show others.
            If Not PropOutputParams(prop).TextOnlyOutput AndAlso PropOutputParams(prop).UsesUnits AndAlso _
                    result > GetSpecialOutputFlags(0, True) Then
                result = ConvertUnitsInFamily(PropOutputParams(prop).UnitType, result, DefaultOutputUnits(prop), _
                    OutputData.ShownParameters(ParamIndex).Units)
            End If

            If tempRowColOrder = rowcolEnum.rowcolColData Then
                RowIndex = ParamIndex
                ColIndex = SetNumber
            Else
                RowIndex = SetNumber
                ColIndex = ParamIndex
            End If
            SteamMod.ResultsMatrix(RowIndex, ColIndex) = result
        Next

    End Sub

End Module
