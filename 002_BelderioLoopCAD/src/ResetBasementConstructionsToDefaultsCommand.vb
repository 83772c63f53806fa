Imports Belderio.CAD
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.Building
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.Heatloss.Modeling.Highrise2

''' <summary>
''' Clears customized basement settings on every room and quick design area whose values differ from
''' the supplied defaults. The document's heat loss method decides which setting is compared and
''' cleared. For the ASHRAE and manual methods, the foundation loss model also decides.
''' </summary>
Public Class ResetBasementConstructionsToDefaultsCommand
    Inherits CommandBase

    ''' <summary>
    ''' Used only for comparison. Reset entities get Nothing, never a copy of these defaults.
    ''' </summary>
    Private _construction As ConstructionDefaults

    Public Sub New(Construction As ConstructionDefaults)
        _construction = Construction
    End Sub

    Public Overrides Function CanExecute() As Boolean
        ' Only requires an open document, so the command can run when nothing differs. It then
        ' opens and commits a transaction with no writes.
        Return If(App.AW.CurrentDocument Is Nothing, False, True)
    End Function

    Public Overrides Sub Execute()
        If App.AW.CurrentDocument IsNot Nothing Then

            'This round, handles the basement rooms
            App.AW.BeginTransaction("Reset Basement Settings")
            ' Execute visits both rooms and quick design areas in every floorplan, whatever the
            ' document type. DoCustomizationsExist looks at rooms only in floorplan documents and
            ' at quick design areas only in other documents.
            For Each floorplan As FloorplanDrawing In App.AW.CurrentDocument.Floorplans
                For Each thisRoom As Room In floorplan.Rooms
                    ' A heat loss method ID that matches none of these cases leaves the room
                    ' untouched.
                    Select Case App.AW.CurrentDocument.DesignSettings.HeatlossMethodID
                        Case Heatloss.ManualJ.ManualJHeatloss.MethodID
                            'If this is ManualJ, only reset basement insulation settings.
                            If thisRoom.JBasementInsulation <> _construction.BasementInsulation Then
                                ' OpenForWrite comes before the assignment and is called only for
                                ' entities that differ, so matching entities are never opened.
                                thisRoom.OpenForWrite()
                                'reset to default settings
                                thisRoom.JBasementInsulation = Nothing
                            End If
                        Case HeatLoss.CSA.ASHRAEHeatloss.MethodID
                            ' With the one-dimensional model only Basement is compared and
                            ' cleared. Any other model uses CSABasementFoundation instead. The
                            ' setting not selected is left as it is.
                            If App.AW.CurrentDocument.DesignSettings.FoundationLossModel = FoundationLossModel.OneDimensional Then
                                'if room is not the same as the defaults, then open for write and reset that settings
                                If thisRoom.Basement.SaveState.IsEqualTo(_construction.CSABasement.SaveState) = False Then
                                    thisRoom.OpenForWrite()
                                    'reset to default settings
                                    thisRoom.Basement = Nothing
                                End If
                            Else
                                If thisRoom.CSABasementFoundation.SaveState.IsEqualTo(_construction.CSABasementFoundation.SaveState) = False Then
                                    'if room is not the same as the defaults, then open for write and reset that setting
                                    thisRoom.OpenForWrite()
                                    'reset to default settings
                                    thisRoom.CSABasementFoundation = Nothing
                                End If
                            End If
                        ' CSA 2012 always uses the foundation setting, whatever foundation loss
                        ' model is set.
                        Case HeatLoss.CSA2012.CSA2012Heatloss.MethodID
                            If thisRoom.CSABasementFoundation.SaveState.IsEqualTo(_construction.CSABasementFoundation.SaveState) = False Then
                                'if room is not the same as the defaults, then open for write and reset that settings
                                thisRoom.OpenForWrite()
                                'reset to default settings
                                thisRoom.CSABasementFoundation = Nothing
                            End If
                        ' Branches exactly as the ASHRAE case does on the foundation loss model.
                        Case HeatLoss.ManualHeatlossMethod.MethodID
                            If (App.AW.CurrentDocument.DesignSettings.FoundationLossModel = FoundationLossModel.OneDimensional) Then
                                'if room is not the same as the defaults, then open for write and reset that settings
                                If thisRoom.Basement.SaveState.IsEqualTo(_construction.CSABasement.SaveState) = False Then
                                    thisRoom.OpenForWrite()
                                    'reset to default settings
                                    thisRoom.Basement = Nothing
                                End If
                            Else
                                If thisRoom.CSABasementFoundation.SaveState.IsEqualTo(_construction.CSABasementFoundation.SaveState) = False Then
                                    'if room is not the same as the defaults, then open for write and reset that settings
                                    thisRoom.OpenForWrite()
                                    'reset to default settings
                                    thisRoom.CSABasementFoundation = Nothing
                                End If
                            End If
                        ' The CSA method always uses the Basement setting, whatever foundation
                        ' loss model is set.
                        Case HeatLoss.CSA.CSAHeatloss.MethodID
                            If thisRoom.Basement.SaveState.IsEqualTo(_construction.CSABasement.SaveState) = False Then
                                'if room is not the same as the defaults, then open for write and reset that settings
                                thisRoom.OpenForWrite()
                                'reset to default settings
                                thisRoom.Basement = Nothing
                            End If
                    End Select
                Next

                'handles the quick design areas.
                For Each qda As QuickDesignArea In floorplan.QuickDesignAreas()
                    ' Quick design areas follow the same method and model rules as rooms, through
                    ' their Constructions.
                    Select Case App.AW.CurrentDocument.DesignSettings.HeatlossMethodID
                        Case Heatloss.ManualJ.ManualJHeatloss.MethodID
                            'If this is ManualJ, only reset basement insulation settings.
                            If qda.Constructions.BasementInsulation <> _construction.BasementInsulation Then
                                qda.OpenForWrite()
                                'reset to default settings
                                qda.Constructions.BasementInsulation = Nothing
                            End If
                        Case HeatLoss.CSA.ASHRAEHeatloss.MethodID
                            If App.AW.CurrentDocument.DesignSettings.FoundationLossModel = FoundationLossModel.OneDimensional Then
                                'if qda is not the same as the defaults, then open for write and reset that settings
                                If qda.Constructions.CSABasement.SaveState.IsEqualTo(_construction.CSABasement.SaveState) = False Then
                                    qda.OpenForWrite()
                                    'reset to default settings
                                    qda.Constructions.CSABasement = Nothing
                                End If
                            Else
                                If qda.Constructions.CSABasementFoundation.SaveState.IsEqualTo(_construction.CSABasementFoundation.SaveState) = False Then
                                    'if qda is not the same as the defaults, then open for write and reset that setting
                                    qda.OpenForWrite()
                                    'reset to default settings
                                    qda.Constructions.CSABasementFoundation = Nothing
                                End If
                            End If
                        Case HeatLoss.CSA2012.CSA2012Heatloss.MethodID
                            If qda.Constructions.CSABasementFoundation.SaveState.IsEqualTo(_construction.CSABasementFoundation.SaveState) = False Then
                                'if qda is not the same as the defaults, then open for write and reset that settings
                                qda.OpenForWrite()
                                'reset to default settings
                                qda.Constructions.CSABasementFoundation = Nothing
                            End If
                        Case HeatLoss.ManualHeatlossMethod.MethodID
                            If (App.AW.CurrentDocument.DesignSettings.FoundationLossModel = FoundationLossModel.OneDimensional) Then
                                'if qda is not the same as the defaults, then open for write and reset that settings
                                If qda.Constructions.CSABasement.SaveState.IsEqualTo(_construction.CSABasement.SaveState) = False Then
                                    qda.OpenForWrite()
                                    'reset to default settings
                                    qda.Constructions.CSABasement = Nothing
                                End If
                            Else
                                If qda.Constructions.CSABasementFoundation.SaveState.IsEqualTo(_construction.CSABasementFoundation.SaveState) = False Then
                                    'if qda is not the same as the defaults, then open for write and reset that settings
                                    qda.OpenForWrite()
                                    'reset to default settings
                                    qda.Constructions.CSABasementFoundation = Nothing
                                End If
                            End If
                        Case HeatLoss.CSA.CSAHeatloss.MethodID
                            If qda.Constructions.CSABasement.SaveState.IsEqualTo(_construction.CSABasement.SaveState) = False Then
                                'if qda is not the same as the defaults, then open for write and reset that settings
                                qda.OpenForWrite()
                                'reset to default settings
                                qda.Constructions.CSABasement = Nothing
                            End If
                    End Select
                Next
            Next
            ' Every write in both loops belongs to this one transaction.
            App.AW.CommitTransaction()
        End If
    End Sub

    Public Overrides ReadOnly Property Text As String
        Get
            Return "Reset Existing CSA Basements"
        End Get
    End Property

    Public Overrides ReadOnly Property ToolTipText As String
        Get
            Return "Resets existing CSA basements to the default settings."
        End Get
    End Property

    ''' <summary>
    ''' Returns True at the first entity that differs from the defaults and False when none do. Its
    ''' method and model rules mirror Execute. Changing one without the other makes the offered
    ''' reset disagree with what it actually clears.
    ''' </summary>
    Public Shared Function DoCustomizationsExist(Construction As ConstructionDefaults) As Boolean
        ' Without an open document the function ends with no Return and yields False, the Boolean
        ' default.
        If App.AW.CurrentDocument IsNot Nothing Then
            ' Floorplan documents are checked by rooms only. Any other document type is checked by
            ' quick design areas only.
            If App.AW.CurrentDocument.DocumentType = DocumentType.Floorplan Then
                For Each floorplan As FloorplanDrawing In App.AW.CurrentDocument.Floorplans
                    For Each thisRoom As Room In floorplan.Rooms
                        Select Case App.AW.CurrentDocument.DesignSettings.HeatlossMethodID
                            Case Heatloss.ManualJ.ManualJHeatloss.MethodID
                                If thisRoom.JBasementInsulation <> Construction.BasementInsulation Then
                                    Return True
                                End If
                            Case HeatLoss.CSA.ASHRAEHeatloss.MethodID
                                If App.AW.CurrentDocument.DesignSettings.FoundationLossModel = FoundationLossModel.OneDimensional Then
                                    If thisRoom.Basement.SaveState.IsEqualTo(Construction.CSABasement.SaveState) = False Then
                                        Return True
                                    End If
                                Else
                                    If thisRoom.CSABasementFoundation.SaveState.IsEqualTo(Construction.CSABasementFoundation.SaveState) = False Then
                                        Return True
                                    End If
                                End If
                            Case HeatLoss.CSA2012.CSA2012Heatloss.MethodID
                                If thisRoom.CSABasementFoundation.SaveState.IsEqualTo(Construction.CSABasementFoundation.SaveState) = False Then
                                    Return True
                                End If
                            Case HeatLoss.ManualHeatlossMethod.MethodID
                                If (App.AW.CurrentDocument.DesignSettings.FoundationLossModel = FoundationLossModel.OneDimensional) Then
                                    If thisRoom.Basement.SaveState.IsEqualTo(Construction.CSABasement.SaveState) = False Then
                                        Return True
                                    End If
                                Else
                                    If thisRoom.CSABasementFoundation.SaveState.IsEqualTo(Construction.CSABasementFoundation.SaveState) = False Then
                                        Return True
                                    End If
                                End If
                            Case HeatLoss.CSA.CSAHeatloss.MethodID
                                If thisRoom.Basement.SaveState.IsEqualTo(Construction.CSABasement.SaveState) = False Then
                                    Return True
                                End If
                        End Select
                    Next
                Next
            Else
                For Each floorplan As FloorplanDrawing In App.AW.CurrentDocument.Floorplans
                    'handles the quick design areas.
                    For Each qda As QuickDesignArea In floorplan.QuickDesignAreas()
                        Select Case App.AW.CurrentDocument.DesignSettings.HeatlossMethodID
                            Case Heatloss.ManualJ.ManualJHeatloss.MethodID
                                If qda.Constructions.BasementInsulation <> Construction.BasementInsulation Then
                                    Return True
                                End If
                            Case HeatLoss.CSA.ASHRAEHeatloss.MethodID
                                If App.AW.CurrentDocument.DesignSettings.FoundationLossModel = FoundationLossModel.OneDimensional Then
                                    If qda.Constructions.CSABasement.SaveState.IsEqualTo(Construction.CSABasement.SaveState) = False Then
                                        Return True
                                    End If
                                Else
                                    If qda.Constructions.CSABasementFoundation.SaveState.IsEqualTo(Construction.CSABasementFoundation.SaveState) = False Then
                                        Return True
                                    End If
                                End If
                            Case HeatLoss.CSA2012.CSA2012Heatloss.MethodID
                                If qda.Constructions.CSABasementFoundation.SaveState.IsEqualTo(Construction.CSABasementFoundation.SaveState) = False Then
                                    Return True
                                End If
                            Case HeatLoss.ManualHeatlossMethod.MethodID
                                If (App.AW.CurrentDocument.DesignSettings.FoundationLossModel = FoundationLossModel.OneDimensional) Then
                                    If qda.Constructions.CSABasement.SaveState.IsEqualTo(Construction.CSABasement.SaveState) = False Then
                                        Return True
                                    End If
                                Else
                                    If qda.Constructions.CSABasementFoundation.SaveState.IsEqualTo(Construction.CSABasementFoundation.SaveState) = False Then
                                        Return True
                                    End If
                                End If
                            Case HeatLoss.CSA.CSAHeatloss.MethodID
                                If qda.Constructions.CSABasement.SaveState.IsEqualTo(Construction.CSABasement.SaveState) = False Then
                                    Return True
                                End If
                        End Select
                    Next
                Next
            End If

            Return False
        End If
    End Function

End Class
