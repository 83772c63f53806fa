' Provides the editor for a supply/return pipe on top of the base LoopCAD pipe editor: it adds
' manifold connectors to snapping, builds the right-click menu and fills the tooltip. Menu items
' are bound to private handlers that act on the pipe held in m_Pipe. Each handler opens a named
' transaction, calls OpenForWrite on the pipe, sets properties and then commits. Choosing a
' specific tube type switches auto sizing off and runs a radiant quick update. Choosing a tube
' family for auto size switches auto sizing on. The tooltip reads tube type, length, flow, head
' loss and velocity from the same pipe.
Imports Belderio.CAD.Application

Public Class SRPipeEditor
    Inherits Belderio.LoopCAD.PipeEditor

    ''' <summary>
    ''' Same pipe object that is passed to the base constructor, kept here so the menu builders and
    ''' handlers can reach its typed members.
    ''' </summary>
    Private m_Pipe As CAD.Document.DrawingEntities.Pipe

    Public Sub New(ByVal pipe As CAD.Document.DrawingEntities.Pipe)

        MyBase.New(pipe)
        m_Pipe = pipe

    End Sub

    'Add the supply/return connector points of the manifolds to the snap points
    Protected Overrides Sub SetupSnap()

        ' The base snap setup runs first and fills the inherited m_SnapData; both connector points
        ' of every manifold on the current floorplan are then appended to it.
        MyBase.SetupSnap()

        For Each e As CAD.Document.DrawingEntities.Manifold In App.AW.CurrentDocument.CurrentFloorplan.Entities.EntitiesByType(GetType(CAD.Document.DrawingEntities.Manifold))
            m_SnapData.SnapPoints.Add(e.SRConnector1.Point)
            m_SnapData.SnapPoints.Add(e.SRConnector2.Point)
        Next

    End Sub

    'Sets the new tubetype
    Private Sub TubeTypeHandler(ByVal tubeType As Object)

        App.AW.BeginTransaction("Change Pipe Type")
        Dim s As String
        ' The menu passes the tube type object itself; if any other object arrives, its ToString
        ' text is stored as the ID instead.
        If TypeOf tubeType Is Radiant.TubeType Then
            Dim t As Radiant.TubeType = CType(tubeType, Radiant.TubeType)
            s = t.ID
        Else
            s = tubeType.ToString
        End If
        m_Pipe.OpenForWrite()

        m_Pipe.TubeTypeID = s
        ' An explicitly chosen tube type fixes the size, so auto sizing is turned off, and
        ' QuickUpdate runs while the transaction is still open.
        m_Pipe.AutoSize = False

        LoopCADAddOnBase.RadiantCalculations.QuickUpdate()
        App.AW.CommitTransaction()

    End Sub

    'Sets the tube family to auto size with
    Private Sub TubeFamilyAutoSizeHandler(ByVal tubeFamily As Radiant.TubeFamily)

        App.AW.BeginTransaction("Change Pipe Type")
        m_Pipe.OpenForWrite()
        ' Only the family ID and the flag are stored here; unlike TubeTypeHandler, no QuickUpdate
        ' is called.
        m_Pipe.AutoSize = True
        m_Pipe.TubeFamilyID = tubeFamily.ID
        App.AW.CommitTransaction()

    End Sub

    'Set the additional length
    Private Sub AdditionalLengthHandler(ByVal value As Belderio.Units.Measure(Of Belderio.Units.UnitLength))

        App.AW.BeginTransaction("Set Pipe Additional Length")
        m_Pipe.OpenForWrite()
        m_Pipe.AdditionalLength = value
        ' The refresh event is raised before the transaction is committed.
        RaiseRefreshEvent()
        App.AW.CommitTransaction()

    End Sub

    'Create the autosize sub-menu for the pipe popup menu
    Public Function CreateTubeFamilyAutoSizeCommands() As CAD.Application.MenuItemCollection

        Dim com As New CAD.Application.MenuItemCollection

        For Each tubeFamily As Radiant.TubeFamily In LoopCADAddOnBase.RadiantProvider.SupplyReturnPlumbingData.TubeTypes.TubeFamilies

            Dim text As String = "Auto Size - " & tubeFamily.Name
            ' The bold "(Current)" label needs both auto sizing on and a matching family ID; a
            ' matching ID alone with auto sizing off shows the plain text.
            If m_Pipe.AutoSize And m_Pipe.TubeFamilyID = tubeFamily.ID Then
                text = "<b>Auto Size - " & tubeFamily.Name & " (Current)</b>"
            End If

            ' Inserting at index 0 reverses the provider's order, so families A, B, C appear as C,
            ' B, A in the submenu.
            com.Insert(0, New CAD.Application.CommandRouterWithData(text, AddressOf TubeFamilyAutoSizeHandler, tubeFamily))

        Next

        Return com

    End Function

    'Create the pipe popup menu
    Protected Overrides Function CreatePopup() As CAD.Application.MenuItemCollection

        Dim com As New CAD.Application.MenuItemCollection

        ' The empty collection created above is replaced by the base class popup, which is then
        ' extended.
        com = MyBase.CreatePopup

        com.Add(New CAD.Application.LengthButtonMenu("Additional Length:", Me.m_Pipe.AdditionalLength,
                                                 App.AW.MeasureInputTemplates.DistanceLengthTemplate,
                                                 AddressOf AdditionalLengthHandler, True))
        com.AddSeparator()

        Dim tubePopup As New CAD.Application.PopUpMenu("Pipe Type")
        tubePopup.SubMenuItems.AddRange(CreateTubeFamilyAutoSizeCommands)
        tubePopup.SubMenuItems.Add(New CAD.Application.SeparatorMenuItem)


        ' Holds the family of the previous tube type so a separator can be placed where the family
        ' changes; while it is empty no item has been added yet, so no separator precedes the
        ' first type.
        Dim lastTubeFamilyID As String = String.Empty
        For Each tubeType As Radiant.TubeType In LoopCADAddOnBase.RadiantProvider.SupplyReturnPlumbingData.TubeTypes

            Dim text As String
            ' The pipe's current tube type is shown in bold and tagged "(Auto)" or "(Current)"
            ' depending on whether the pipe is auto sized.
            If tubeType.ID = m_Pipe.TubeTypeID Then
                If m_Pipe.AutoSize Then
                    text = tubeType.ShortText & " (Auto)"
                Else
                    text = tubeType.ShortText & " (Current)"
                End If
                text = "<b>" & text & "</b>"
            Else
                text = tubeType.ShortText
            End If

            ' Example: types T1, T2 in family F1 and T3 in F2 give T1, T2, separator, T3; if the
            ' provider's list mixes families, a separator appears at every change.
            If (Not lastTubeFamilyID = String.Empty) And (Not lastTubeFamilyID = tubeType.TubeTypeFamily.ID) Then
                tubePopup.SubMenuItems.Add(New CAD.Application.SeparatorMenuItem)
            End If

            tubePopup.SubMenuItems.Add(New CAD.Application.CommandRouterWithData(text, AddressOf TubeTypeHandler, tubeType))

            lastTubeFamilyID = tubeType.TubeTypeFamily.ID

        Next

        com.Add(tubePopup)

        com.Add(New CAD.Application.DeleteEntityCommand(m_Pipe))

        ' Only the conversion to the other path kind is offered: a polyline path can become a
        ' spline and a spline path a polyline.
        If TypeOf m_Pipe.Path Is CAD.Geometry.PolylinePath Then

            com.Add(New CAD.Application.CommandRouterWithData("Convert To Flex Piping", AddressOf ConvertToSplineHandler, Nothing))

        End If

        If TypeOf m_Pipe.Path Is CAD.SplinePath Then

            com.Add(New CAD.Application.CommandRouterWithData("Convert To Rigid Piping", AddressOf ConvertToPolylineHandler, Nothing))

        End If

        com.AddSeparator()

        com.Add(New CAD.Application.StartOperationCommand(New InsertPipeBreakOperation(m_Pipe.Domain), "Insert Break/Coupler"))
        com.Add(New CAD.Application.StartOperationCommand(New InsertPipeNodeOperation(m_Pipe.Domain), "Insert Node"))

        ' Joining is offered only when exactly one pipe is selected and the join command reports
        ' that it can execute.
        If App.AW.CurrentDocument.SelectedObjects.FilterByType(GetType(CAD.Document.DrawingEntities.Pipe)).Count = 1 Then

            Dim joinCommand As New JoinAllPipeSegments(CType(App.AW.CurrentDocument.SelectedObjects.FilterByType(GetType(CAD.Document.DrawingEntities.Pipe))(0), CAD.Document.DrawingEntities.Pipe))
            If joinCommand.CanExecute Then
                com.Add(joinCommand)
            End If

        End If

        com.AddSeparator()


        Return com

    End Function

    Private Sub ConvertToSplineHandler(ByVal obj As Object)

        App.AW.BeginTransaction("Convert to flex piping")

        ' The new spline reuses the existing control points, so only the path type changes.
        Dim path As New CAD.SplinePath(m_Pipe.Path.ControlPoints)

        m_Pipe.OpenForWrite()


        m_Pipe.Path = path
        App.AW.CommitTransaction()

    End Sub
    Private Sub ConvertToPolylineHandler(ByVal obj As Object)

        App.AW.BeginTransaction("Convert to rigid pipe")

        ' Mirror of the spline conversion: the polyline is built from the same control points.
        Dim path As New CAD.Geometry.PolylinePath(m_Pipe.Path.ControlPoints)

        m_Pipe.OpenForWrite()


        m_Pipe.Path = path
        App.AW.CommitTransaction()

    End Sub
    Public Overrides ReadOnly Property ToolTipData As UI.ToolTipData
        Get

            Dim td = MyBase.ToolTipData

            Dim t As Radiant.TubeType = Nothing

            Dim s As String
            ' If the stored tube type ID is not in the provider's list, "N/A" is shown and t stays
            ' Nothing, which also leaves out the velocity row.
            If LoopCADAddOnBase.RadiantProvider.SupplyReturnPlumbingData.TubeTypes.Contains(Me.m_Pipe.TubeTypeID) Then
                t = LoopCADAddOnBase.RadiantProvider.SupplyReturnPlumbingData.TubeTypes(Me.m_Pipe.TubeTypeID)
                s = t.ShortText
            Else
                s = "N/A"
            End If

            td.PropertyList.Add("Tube Type:", s)

            td.PropertyList.Add("Length:", LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.ValueUnitsText(Me.m_Pipe.Length))
            td.PropertyList.Add("Flowrate:", LoopCADAddOnBase.MeasureInputTemplates.CircuitFlowTemplate.ValueUnitsText(Me.m_Pipe.FlowRate))
            If Me.m_Pipe.TotalHeadloss IsNot Nothing Then
                ' The displayed head loss is twice the stored TotalHeadloss value, and the row is
                ' skipped when no head loss is set.
                td.PropertyList.Add("Head Loss", LoopCADAddOnBase.MeasureInputTemplates.PressureTemplate.ValueUnitsText(2 * Me.m_Pipe.TotalHeadloss))
            End If
            If t IsNot Nothing Then
                td.PropertyList.Add("Velocity:", LoopCADAddOnBase.MeasureInputTemplates.CircuitVelocityTemplate.ValueUnitsText(t.AverageVelocity(Me.m_Pipe.FlowRate)))
            End If

            ' In prototype mode, a header row with an empty value is followed by each fitting's
            ' equivalent length.
            If App.AW.PrototypeMode Then
                td.PropertyList.Add("Head Loss Data:", String.Empty)
                For Each hf As Radiant.SupplyReturn.ConnectionHeadlossData In Me.m_Pipe.FittingHeadlossData
                    td.PropertyList.Add(hf.Name, LoopCADAddOnBase.MeasureInputTemplates.PipeLengthTemplate.ValueUnitsText(hf.EquivalentLength))
                Next
            End If


            Return td

        End Get
    End Property
    Public Overrides Function GetTranslateSnap(deltaX As Double, deltaY As Double, deltaZ As Double, dragPoint As CAD.Geometry.PointG) As CAD.Application.Snap.SnapResult
        ' Snapping is tested on a translated clone so the real pipe does not move; only the
        ' clone's path start and end points are checked against the snap data.
        Dim translatedPipe = CType(Me.m_Pipe.Clone, CAD.Document.DrawingEntities.Pipe)
        translatedPipe.Translate(deltaX, deltaY, deltaZ)
        Dim points = New CAD.Geometry.PointCollection
        points.Add(translatedPipe.Path.StartPoint)
        points.Add(translatedPipe.Path.EndPoint)
        Dim result = CAD.Application.Snap.SnapCalculator.SnapMultiplePoints(Me.m_SnapData, points)
        If result Is Nothing Then

        End If

        Return result
    End Function
End Class
