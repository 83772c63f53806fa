' Builds a materials list project's diagnostics report: a group of counts, followed by three
' tables for manifolds, circuits and tubing, added in that order. Cell values are read straight
' from the project. A missing manifold setting, tube type or circuit manifold becomes an empty
' cell instead of failing.
Imports Belderio.Units

Namespace Belderio.Radiant.GenericMaterials.MLFramework

    ''' <summary>
    ''' The diagnostics report of a materials list project: its manifolds with their supply and
    ''' return piping, its circuits and the tubing by tube type.
    ''' </summary>
    Public NotInheritable Class MLReport

        ''' <summary>
        ''' The private constructor keeps the class from being instantiated, since its one member is
        ''' shared.
        ''' </summary>
        Private Sub New()
        End Sub

        ''' <summary>
        ''' The report of the project.
        ''' </summary>
        Public Shared Function GenerateReport(ByVal project As MaterialsListProject) As ReportGroup
            Dim g As New ReportGroup With {.Title = "Materials list project"}
            g.AddItem("Floor plans", project.Floorplans.Count)
            g.AddItem("Manifolds", project.ManifoldsAll.Count)
            g.AddItem("Circuits", project.CircuitsAll.Count)

            Dim manifolds As New ReportTable With {.Title = "Manifolds"}
            manifolds.Header.AddRange({"Name", "Type", "Circuits", "Flow", "Body loss", "S/R tube", "S/R length", "S/R tube head loss", "S/R fitting head loss"})
            ' ManifoldsAll builds a new list on each call, ordered by water temperature and then
            ' by manifold.
            For Each m As MLManifold In project.ManifoldsAll
                manifolds.AddRow(m.Name, If(m.ManifoldSettings Is Nothing, String.Empty, m.ManifoldSettings.TypeName), m.Circuits.Count, m.FlowRate, m.BodyLoss,
                                 If(m.SRInfo.TubeType Is Nothing, String.Empty, m.SRInfo.TubeType.ShortText), m.SRInfo.Length, m.SRInfo.TubeHeadloss, m.SRInfo.FittingHeadloss)
            Next
            g.Tables.Add(manifolds)

            Dim circuits As New ReportTable With {.Title = "Circuits"}
            circuits.Header.AddRange({"Number", "Manifold", "Rooms", "Tube", "Length", "Flow", "Head loss"})
            For Each c As MLCircuit In project.CircuitsAll
                circuits.AddRow(c.FullNumber, If(c.Manifold Is Nothing, String.Empty, c.Manifold.Name), c.RoomsServed,
                                If(c.TubeType Is Nothing, String.Empty, c.TubeType.ShortText), c.Length, c.FlowRate, c.HeadLoss)
            Next
            g.Tables.Add(circuits)

            Dim tubing As New ReportTable With {.Title = "Tubing"}
            tubing.Header.AddRange({"Tube", "Total length"})
            ' This summary draws on circuits, entered supply and return runs and drawn pipes. An
            ' entered run counts twice (supply and return), so a 30 ft run adds 60 ft to its tube
            ' type.
            For Each t As CircuitTubeTypeSummary In project.TubingSummary_AllProjectTubing_PipeNetwork_TextSR_Rooms_SnowMelt()
                tubing.AddRow(t.TubeType.ShortText, t.TotalLength)
            Next
            g.Tables.Add(tubing)
            Return g
        End Function

    End Class

End Namespace
