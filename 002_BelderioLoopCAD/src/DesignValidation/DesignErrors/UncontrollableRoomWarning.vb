' Defines the warning for a room that may overheat because it shares a zone with rooms needing
' hotter water. The tooltip is the resource text followed by a fourth hint. That hint names the
' zone's room with the highest design required water temperature when one is found. The only
' solution offered switches to the zoning view.
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Document.DesignValidation

Namespace DesignValidation.DesignErrors
    Public Class UncontrollableRoomWarning
        Inherits DesignError
        Private uncontrollableRoomsRule As DesignRules.UncontrollableRoomsRule

        Public Sub New(rule As DesignRules.UncontrollableRoomsRule, roomInError As Room)
            MyBase.New(roomInError)
            uncontrollableRoomsRule = rule
            m_ErrorHelpContextID = 0
            m_Severity = Belderio.Library.ErrorSeverity.Error_Warning
            m_Name = "Overheated Room"
            m_Description = $"'{roomInError.Name}' may be overheated because it is it is on the same zone ({roomInError.Zone.Name}) as other rooms that require a higher water temperature."
            Me.ToolTipText = My.Resources.Resources.OverHeatedRoomErrorText

            ' GetHighestTempReqRoom returns Nothing when no room qualifies or when the scan
            ' throws; either case selects the generic hint.
            Dim haltRoom As Room = GetHighestTempReqRoom(roomInError.Zone)
            If haltRoom IsNot Nothing Then
                ' Appended directly after the resource text, with no separator added here.
                Me.ToolTipText &= $"4.  Check the floor coverage and temperature requirements in '{haltRoom.Name}' which has the highest water temperature requirements on this zone."
            Else
                Me.ToolTipText &= $"4.  Increase floor coverage of other rooms in this zone."
            End If

        End Sub

        ''' <summary>
        ''' Scans the zone's rooms, keeping only radiant rooms that have a floor panel, and returns
        ''' the one with the strictly highest Heating_DesignRequiredWaterTemp. On a tie the earlier
        ''' room stays, so required temperatures of 110, 125 and 125 °F pick the second room.
        ''' </summary>
        Private Function GetHighestTempReqRoom(roomZone As CAD.Document.Zone) As Room
            Dim haltRoom As Room = Nothing

            Try

                For Each r As Room In roomZone.Rooms
                    If r.HeatingType = HeatLoss.HeatingType.Radiant AndAlso r.FloorRadiantPanel Is Nothing = False Then
                        If haltRoom IsNot Nothing Then
                            If r.FloorRadiantPanel.Heating_DesignRequiredWaterTemp > haltRoom.FloorRadiantPanel.Heating_DesignRequiredWaterTemp Then
                                haltRoom = r
                            End If
                        Else
                            haltRoom = r
                        End If
                    End If
                Next

                Return haltRoom
            Catch
                Return Nothing
            End Try

        End Function

        Public Overrides Function GetSolutions() As CAD.Document.DesignValidation.DesignSolutionCollection
            Dim sc As New CAD.Document.DesignValidation.DesignSolutionCollection
            ' The solution runs ShowStepCommand with the 'ZONES' step and is labelled 'Show Zoning
            ' View' for the user.
            Dim sc1 As New CAD.Application.CommandDesignErrorSolution(New CAD.Application.ShowStepCommand("ZONES"), "Show Zoning View")
            sc.Add(sc1)

            Return sc
        End Function
    End Class

End Namespace
