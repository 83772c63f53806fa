' Builds the text of a circuit's label from a configuration string. A config starting with "TABLE"
' instead fills a two-column table on the label, with one row per line. Any other config has each
' bracketed token such as [LENGTH] swapped for a circuit value. GetValue maps each token name to a
' value from the circuit or its CircuitPropertyView. Measured values are formatted through
' GetOutputDisplayValueByTemplate, and a leading underscore inside the brackets drops the unit
' symbol.
Imports Belderio.Radiant
Imports Belderio.Radiant.Extensions
Imports Belderio.Units
Imports Belderio.LoopCAD.PropertyViews
Imports Belderio.CAD.Document.DrawingEntities
Imports System.Text.RegularExpressions

Public Class CustomCircuitLabel
    ''' <summary>
    ''' Writes the result straight onto circuit.Label. A table config sets Label.Text empty and
    ''' replaces the table; a token config sets Label.Text.
    ''' </summary>
    Public Shared Sub SetupLabel(circuit As Circuit, config As String)
        ' The lazy ".*?" stops at the first closing bracket, so "[NAME] [FLOW]" yields two matches
        ' rather than one spanning both.
        Dim pattern As New Regex("\[.*?\]")


        'test for tables
        Dim strFinalString As String

        Dim cirPropView As New CircuitPropertyView(circuit)

        ' The check is case-sensitive, so only an uppercase "TABLE" prefix takes this branch.
        If config.StartsWith("TABLE") Then

            circuit.Label.Text = String.Empty
            circuit.Label.Table = New Table

            ' The first part is the "TABLE" header line and is skipped below, which is why the
            ' table has split.Length - 1 rows. For example, "TABLE" + vbCr + "A" + vbCr + "B"
            ' gives 3 parts and 2 rows.
            Dim split = config.Split(vbCr) 'Cr to stop the label editor to wrap
            Dim tbl = circuit.Label.Table
            tbl.Style.DefaultStyle.BackColor = circuit.Label.FillColor
            tbl.Style.DefaultStyle.FontSize = circuit.Label.EntityTextStyle.FontSize
            tbl.Style.DefaultStyle.FontName = circuit.Label.EntityTextStyle.FontName
            tbl.SetTableSize(split.Length - 1, 2) 'size row 2
            Dim rowIndex = 0

            For Each sFirstLine As String In split.Skip(1)
                ' Both columns receive the same raw line, and bracket tokens are not resolved in
                ' this branch.
                tbl.Cell(rowIndex, 0).Text = sFirstLine

                tbl.Cell(rowIndex, 1).Text = sFirstLine
                rowIndex += 1
            Next

            Return
        End If

        'get all matches
        Dim circStr As MatchCollection = pattern.Matches(config)

        ' String.Replace swaps every occurrence of a token at once. With "[NAME]-[NAME]", the
        ' first match replaces both, and the second match then finds nothing left to change.
        strFinalString = config
        For Each str As Match In circStr

            Dim value As String = GetValue(circuit, cirPropView, str.Value)

            strFinalString = strFinalString.Replace(str.Value, value)
        Next


        circuit.Label.Text = strFinalString
    End Sub

    Private Shared Function GetValue(circuit As Circuit, circuitPropertyView As CircuitPropertyView, _
                                   config As String) As String

        Dim bShowunit = True

        ' Strips the surrounding brackets and uppercases the name, so tokens are case-insensitive.
        ' For example, "[_flow]" becomes "_FLOW", then "FLOW" with units hidden.
        Dim strOnly = config.Substring(1, config.Length - 2).ToUpper
        'Check for hidden unit (for example underlined [_SPACINGRANGE]
        If strOnly.StartsWith("_") Then 'hide unit
            strOnly = strOnly.Substring(1, strOnly.Length - 1)
            bShowunit = False
        End If

        Dim intNumber As Integer
        Select Case strOnly
            Case "NAME" : Return circuit.FullNumber
            Case "NUMBER" : intNumber = circuit.Number : Return intNumber.ToString
            Case "COIL" : Return circuitPropertyView.Coil
            Case "MANIFOLD" : Return circuitPropertyView.Manifold
            ' Returns "#" when the circuit has no connected manifold.
            Case "MANIFOLDNUMBER" : If circuit.IsManifoldConnected Then Return circuit.Manifold.Number Else Return "#"
            Case "TUBETYPE" : Return circuitPropertyView.TubeType
            Case "TUBESIZE" : Return circuitPropertyView.TubeSize
            Case "LENGTH" : Return GetOutputDisplayValueByTemplate(circuit.Length, LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate, bShowunit)
            Case "TOTALUNITLOAD" : Return circuitPropertyView.TotalUnitLoad
            Case "FLOW" : Return GetOutputDisplayValueByTemplate(circuit.FlowRate, LoopCADAddOnBase.MeasureInputTemplates.CircuitFlowTemplate, bShowunit)
            Case "VALVESETTING" : Return circuit.ValveSetting
            Case "PRESSUREDROP"
                If circuit.HeadlossToSupply IsNot Nothing Then
                    Dim dPrec As Double
                    ' Formats the value in psi for imperial designs and in kPa otherwise, with one
                    ' decimal place. For example, 12.46 becomes "12.5".
                    If circuit.Document.DesignUnits.UnitSystem = Units.UnitSystem.Imperial Then
                        dPrec = circuit.HeadlossToSupply.ConvertTo(Belderio.Units.UnitPressure.Psi)
                        Return If(bShowunit, dPrec.ToString("##0.0") + " " + Belderio.Units.UnitPressure.Psi.Symbol,
                              dPrec.ToString("##0.0"))
                    Else
                        dPrec = circuit.HeadlossToSupply.ConvertTo(UnitPressure.kPa)
                        Return If(bShowunit, dPrec.ToString("##0.0") + " " + Belderio.Units.UnitPressure.kPa.Symbol, dPrec.ToString("##0.0"))
                    End If
                End If

                ' Reached only when there is no headloss value, giving an empty label field.
                Return String.Empty

            Case "VELOCITY"
                Dim tubeType = LoopCADAddOnBase.RadiantProvider.SafeGetTubeType(circuit.TubeTypeID)
                ' Velocity is derived from the tube type and the flow rate. Without a flow rate
                ' the field is empty.
                If circuit.FlowRate IsNot Nothing Then Return GetOutputDisplayValueByTemplate(tubeType.AverageVelocity(circuit.FlowRate), LoopCADAddOnBase.MeasureInputTemplates.CircuitVelocityTemplate, bShowunit)
                Return String.Empty

            Case "SPACING" : Return circuitPropertyView.Spacing
            ' Returns the same spacing text as SPACING.
            Case "SPACINGRANGE" : Return circuitPropertyView.Spacing
            Case "ZONE"
                If circuit.Zone IsNot Nothing Then Return circuit.Zone.Name
                Return String.Empty

            ' DESIGNDELTAT and DELTAT are aliases for the same value.
            Case "DESIGNDELTAT", "DELTAT" : Return GetOutputDisplayValueByTemplate(circuit.Heating_DesignDeltaT, LoopCADAddOnBase.MeasureInputTemplates.DesignDeltaTUnitTemplate, bShowunit)
            Case "MAXDELTAT" : Return GetOutputDisplayValueByTemplate(circuit.Heating_ActualDeltaT, LoopCADAddOnBase.MeasureInputTemplates.DesignDeltaTUnitTemplate, bShowunit)
            Case "REQUIREDTEMP" : Return GetOutputDisplayValueByTemplate(circuit.Heating_SupplyTempRequired, LoopCADAddOnBase.MeasureInputTemplates.WaterTemperatureTemplate, bShowunit)
            Case "SUPPLYTEMP" : Return GetOutputDisplayValueByTemplate(circuit.Heating_SupplyTemperature, LoopCADAddOnBase.MeasureInputTemplates.WaterTemperatureTemplate, bShowunit)
            Case "HASACTUATOR" : Return circuitPropertyView.Actuator
            Case "HEADLOSS" : Return GetOutputDisplayValueByTemplate(circuit.HeadlossToSupply, LoopCADAddOnBase.MeasureInputTemplates.PressureTemplate, bShowunit)
            Case "TOTALLOAD" : Return GetOutputDisplayValueByTemplate(circuit.Heating_TotalRequiredPower, LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate, bShowunit)

        End Select
        ' An unrecognised token returns its original bracketed text, so Replace leaves it
        ' unchanged in the label.
        Return config
    End Function

    ''' <summary>
    ''' Returns an empty string for a missing measure. The unit symbol is read from the same
    ''' template object viewed as an IMeasureViewTemplate.
    ''' </summary>
    Private Shared Function GetOutputDisplayValueByTemplate(measureBase As MeasureBase, imeasureInputTemplate As IMeasureInputTemplate, showUnit As Boolean) As Object
        If measureBase Is Nothing Then Return String.Empty
        If showUnit Then
            Return imeasureInputTemplate.Format(measureBase) + " " + DirectCast(imeasureInputTemplate, IMeasureViewTemplate).Unit.Symbol
        End If

        Return imeasureInputTemplate.Format(measureBase)

    End Function

End Class
