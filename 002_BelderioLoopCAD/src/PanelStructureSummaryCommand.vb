' Builds one HTML table per radiant panel structure from the provider's panel structures. Each
' table shows the structure's name, category, type, spacings, water temperature limit, layer
' depths and tube types. Most of these values come from the attachment method the structure points
' to. Values that break the attachment method's rules are marked in bold as INVALID. The finished
' HTML is shown in a WebBrowser filling a modal form built at run time.
Imports Belderio.CAD.Application
Imports System.Text
Imports System.Windows.Forms
Imports Belderio.Radiant
Imports Belderio.HeatLoss
Imports Belderio.Units
Imports System.String
Imports System.ServiceModel.Description
Public Class PanelStructureSummaryCommand
    Inherits CommandBase

    Public Overrides Sub Execute()
        Dim sb As New StringBuilder
        For Each ps As Belderio.Radiant.RadiantPanelStructure In LoopCADAddOnBase.RadiantProvider.PanelStructures
            ' The attachment method is looked up by the structure's ID. Every spacing range, the
            ' maximum water temperature and the tube type rows below come from this method, not
            ' from the panel structure.
            Dim rdp As Belderio.Radiant.AttachmentMethod = LoopCADAddOnBase.RadiantProvider.SafeGetAttachmentMethod(ps.AttachmentMethod)
            sb.AppendLine("<table border=1>")
            sb.AppendLine("<tr><td>Name</td><td>" & ps.Name & "</td></tr>")
            sb.AppendLine("<tr><td>Category</td><td>" & ps.Category & "</td></tr>")
            sb.AppendLine("<tr><td>Type</td><td>" & ps.PanelType.ToString & "</td></tr>")
            sb.AppendLine("<tr><td>Description</td><td>" & ps.Description & "</td></tr>")
            Dim DefaultSpacing As String
            ' The default spacing is checked only against the IMP spacing template. In both
            ' branches it is shown through the generic circuit spacing template, with the INVALID
            ' marker added when the check fails.
            If Not rdp.IMPSpacingInputTemplate.ValidateValue(ps.DefaultSpacing) Then
                DefaultSpacing = LoopCADAddOnBase.MeasureInputTemplates.GenericCircuitSpacingTemplate.ValueUnitsText(ps.DefaultSpacing) & " - <b>INVALID!</b>"
                sb.AppendLine("<tr><td>Default Spacing</td><td>" & DefaultSpacing & "</td></tr>")
            Else
                DefaultSpacing = LoopCADAddOnBase.MeasureInputTemplates.GenericCircuitSpacingTemplate.ValueUnitsText(ps.DefaultSpacing)
                sb.AppendLine("<tr><td>Default Spacing</td><td>" & DefaultSpacing & "</td></tr>")
            End If
            sb.AppendLine($"<tr><td>Max WT Spacing</td><td>{LoopCADAddOnBase.MeasureInputTemplates.GenericCircuitSpacingTemplate.ValueUnitsText(ps.MaxSpacingForWaterTempCalculation)}</td></tr>")
            sb.AppendLine($"<tr><td>AttachID</td><td>{ps.AttachmentMethod}</td></tr>")
            Dim tempStr As String

            ' The range text is written as "min-max". When the template has discrete values, each
            ' is added with a trailing comma. For example, min "4", max "12" and values "6" and
            ' "9" give "4-12 (6,9, )".
            tempStr = rdp.IMPSpacingInputTemplate.ValueText(rdp.IMPSpacingInputTemplate.Min)
            tempStr &= "-" & rdp.IMPSpacingInputTemplate.ValueText(rdp.IMPSpacingInputTemplate.Max)
            If rdp.IMPSpacingInputTemplate.ValueList.Count > 0 Then
                tempStr &= " ("
                For Each dv As MeasureInputValueItem In rdp.IMPSpacingInputTemplate.ValueList
                    tempStr &= dv.Text & ","

                Next
                tempStr &= " )"
            End If
            sb.AppendLine($"<tr><td>IMP Spacing</td><td>{tempStr}</td></tr>")
            ' The SI template's range is built the same way as the IMP range above.
            tempStr = rdp.SISpacingInputTemplate.ValueText(rdp.SISpacingInputTemplate.Min)
            tempStr &= "-" & rdp.SISpacingInputTemplate.ValueText(rdp.SISpacingInputTemplate.Max)
            If rdp.SISpacingInputTemplate.ValueList.Count > 0 Then
                tempStr &= " ("
                For Each dv As MeasureInputValueItem In rdp.SISpacingInputTemplate.ValueList
                    tempStr &= dv.Text & ","

                Next
                tempStr &= " )"
            End If
            sb.AppendLine($"<tr><td>SI Spacing</td><td>{tempStr}</td></tr>")
            sb.AppendLine($"<tr><td>Fastner ID</td><td>{ps.FastenerTypeID}</td></tr>")
            sb.AppendLine($"<tr><td>Max WT</td><td>{LoopCADAddOnBase.MeasureInputTemplates.WaterTemperatureTemplate.ValueUnitsText(rdp.MaxWaterTemperature)}</td></tr>")
            sb.AppendLine($"<tr><td>Tube Layer Thickness</td><td>{LoopCADAddOnBase.MeasureInputTemplates.SlabThicknessTemplate.ValueUnitsText(ps.TubingLayer.Thickness)}</td></tr>")
            sb.AppendLine($"<tr><td>Tubing Depth</td><td>{LoopCADAddOnBase.MeasureInputTemplates.SlabThicknessTemplate.ValueUnitsText(ps.TubingLayer.TubeDepth)}</td></tr>")
            ' The default tube type is flagged INVALID when its ID is not in the attachment
            ' method's compatible tube type list.
            If rdp.CompatibleTubeTypes.Contains(rdp.DefaultTubeType.ID) Then
                sb.AppendLine($"<tr><td>Default Tubetype</td><td>{rdp.DefaultTubeType.ID} - {rdp.DefaultTubeType.Text}</td></tr>")
            Else
                sb.AppendLine($"<tr><td>Default Tubetype</td><td>{rdp.DefaultTubeType.ID} - {rdp.DefaultTubeType.Text}-<b>INVALID!</b></td></tr>")
            End If
            Dim tl As String = rdp.CompatibleTubeTypes.TextList
            ' Replace matches the default ID as plain text, so every occurrence of that text in
            ' the list is wrapped in bold, including occurrences inside longer IDs.
            tl = tl.Replace(rdp.DefaultTubeType.ID, "<b>" & rdp.DefaultTubeType.ID & "</b>")
            sb.AppendLine($"<tr><td>Tubetype List</td><td>{tl}</td></tr>")
            sb.AppendLine("</Table><br>")
        Next
        ' ShowDialog blocks until the user closes the form, and then the form and its browser are
        ' disposed.
        Dim ofrm As New Form
        Dim ob As New WebBrowser()
        ofrm.Controls.Add(ob)
        ob.Dock = DockStyle.Fill
        ob.DocumentText = sb.ToString
        ofrm.ShowDialog()
        ofrm.Dispose()


    End Sub

    Public Overrides ReadOnly Property Text As String
        Get
            Return "Show panel structure summary"
        End Get
    End Property

End Class
