' Provides four undoable commands that reset per-room and per-quick-design-area construction
' overrides in the current document, for ceilings, unheated floors, slabs and basement width. Each
' command keeps the reference construction it was built with, and Execute compares every room and
' quick design area in every floorplan against it. Only items whose value differs are opened for
' write and cleared, all inside one transaction that is committed at the end. The shared
' DoCustomizationsExist functions run the same comparison without changing anything. They check
' rooms for LoopCAD documents and quick design areas for all other document types, and return True
' at the first difference.
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.Building
Imports Belderio.CAD.Document.DrawingEntities


''' <summary>
''' Compares ceiling constructions in rooms and roof constructions in quick design areas against one
''' reference construction, and clears those that differ.
''' </summary>
Public Class ResetCeilingsConstructionsToDefaultsCommand
    Inherits CommandBase

    ''' <summary>
    ''' Reference construction passed to the constructor; Execute clears only items that do not
    ''' match it.
    ''' </summary>
    Private myConstruction As HeatLoss.BuildingConstruction

    ''' <summary>
    ''' Only stores the reference; the document is not read until Execute or CanExecute runs.
    ''' </summary>
    Public Sub New(construction As HeatLoss.BuildingConstruction)
        Me.myConstruction = construction
    End Sub

    ''' <summary>
    ''' The command is available whenever a document is open, whether or not any ceiling differs
    ''' from the reference.
    ''' </summary>
    Public Overrides Function CanExecute() As Boolean
        Return Not App.AW.CurrentDocument Is Nothing
    End Function

    ''' <summary>
    ''' Execute checks the document again, so a call while no document is open does nothing and
    ''' starts no transaction.
    ''' </summary>
    Public Overrides Sub Execute()
        If App.AW.CurrentDocument IsNot Nothing Then

            ' Every change below falls inside this one transaction, so the whole reset is
            ' committed as a single step under this label.
            App.AW.BeginTransaction("Reset Ceiling Settings")

            ' Execute visits both rooms and quick design areas in every floorplan, whatever the
            ' document type, unlike DoCustomizationsExist, which checks only one of the two
            ' collections.
            For Each flrplan In App.AW.CurrentDocument.Floorplans
                For Each r In flrplan.Rooms
                    ' Uses IsEqualTo on the construction objects rather than reference equality,
                    ' so a room holding an equal but separate construction is left as is.
                    If Not r.CeilingConstruction.IsEqualTo(myConstruction) Then
                        ' Called just before the assignment and only for rooms that differ, so
                        ' rooms that already match are never opened or modified.
                        r.OpenForWrite()
                        ' The room's own ceiling setting is set to Nothing, which the command text
                        ' describes as resetting it to the default.
                        r.CeilingConstruction = Nothing
                    End If
                Next
                ' For quick design areas, the ceiling counterpart is the Roof entry of their
                ' Constructions.
                For Each qda As QuickDesignArea In flrplan.QuickDesignAreas
                    If Not qda.Constructions.Roof.IsEqualTo(myConstruction) Then
                        qda.OpenForWrite()
                        qda.Constructions.Roof = Nothing
                    End If
                Next
            Next

            ' Reached only after both loops finish; every cleared room and area from all
            ' floorplans is committed together.
            App.AW.CommitTransaction()

        End If
    End Sub

    ''' <summary>
    ''' Menu caption; ToolTipText below gives the longer description.
    ''' </summary>
    Public Overrides ReadOnly Property Text As String
        Get
            Return "Reset Existing Ceilings"
        End Get
    End Property

    Public Overrides ReadOnly Property ToolTipText As String
        Get
            Return $"Resets existing ceilings to the default settings."
        End Get
    End Property

    ''' <summary>
    ''' Read-only check with the same comparison as Execute. It returns True as soon as one
    ''' differing item is found, so its cost depends on where the first difference lies.
    ''' </summary>
    Public Shared Function DoCustomizationsExist(construction As HeatLoss.BuildingConstruction) As Boolean

        If Not App.AW.CurrentDocument Is Nothing Then

            ' LoopCAD documents check only rooms; any other document type checks only quick design
            ' areas.
            If App.AW.CurrentDocument.DocumentType = DocumentType.LoopCAD Then
                For Each flrplan In App.AW.CurrentDocument.Floorplans
                    For Each r In flrplan.Rooms
                        If Not r.CeilingConstruction.IsEqualTo(construction) Then
                            Return True
                        End If
                    Next
                Next
            Else
                For Each flrplan In App.AW.CurrentDocument.Floorplans
                    For Each d In flrplan.QuickDesignAreas
                        If Not d.Constructions.Roof.IsEqualTo(construction) Then
                            Return True
                        End If
                    Next
                Next
            End If

            ' Reached when nothing differs, or when the checked collections are empty. With no
            ' document open, the function ends without a Return, and Visual Basic then yields the
            ' Boolean default, False.
            Return False

        End If

    End Function

End Class

''' <summary>
''' Same pattern as the ceiling command, applied to room floor constructions and the UnheatedFloor
''' entry of quick design areas.
''' </summary>
Public Class ResetFloorConstructionsToDefaultsCommand
    Inherits CommandBase

    ''' <summary>
    ''' Reference construction that room and area floor settings are compared against.
    ''' </summary>
    Private myConstruction As HeatLoss.BuildingConstruction

    Public Sub New(construction As HeatLoss.BuildingConstruction)
        Me.myConstruction = construction
    End Sub

    Public Overrides Function CanExecute() As Boolean
        Return Not App.AW.CurrentDocument Is Nothing
    End Function

    ''' <summary>
    ''' Mirrors the ceiling Execute: one transaction, with every room and area in every floorplan
    ''' compared and cleared when it differs.
    ''' </summary>
    Public Overrides Sub Execute()

        If Not App.AW.CurrentDocument Is Nothing Then

            App.AW.BeginTransaction("Reset Unheated Floor Settings")

            For Each plan In App.AW.CurrentDocument.Floorplans
                For Each room In plan.Rooms
                    ' IsEqualTo decides the match, so only floors whose construction differs from
                    ' the reference are opened and cleared.
                    If Not room.FloorConstruction.IsEqualTo(myConstruction) Then
                        room.OpenForWrite()
                        room.FloorConstruction = Nothing
                    End If
                Next
                For Each qda As QuickDesignArea In plan.QuickDesignAreas
                    ' Quick design areas keep their floor setting under
                    ' Constructions.UnheatedFloor rather than on the area itself.
                    If Not qda.Constructions.UnheatedFloor.IsEqualTo(myConstruction) Then
                        qda.OpenForWrite()
                        qda.Constructions.UnheatedFloor = Nothing
                    End If
                Next
            Next

            App.AW.CommitTransaction()

        End If

    End Sub

    Public Overrides ReadOnly Property Text As String
        Get
            Return "Reset Existing Unheated Floors"
        End Get
    End Property

    Public Overrides ReadOnly Property ToolTipText As String
        Get
            Return $"Resets existing unheated floors to the default settings."
        End Get
    End Property

    ''' <summary>
    ''' Matches Execute's comparison but reads rooms only for LoopCAD documents and quick design
    ''' areas only for other document types, returning at the first difference.
    ''' </summary>
    Public Shared Function DoCustomizationsExist(construction As HeatLoss.BuildingConstruction) As Boolean

        If Not App.AW.CurrentDocument Is Nothing Then

            If App.AW.CurrentDocument.DocumentType = DocumentType.LoopCAD Then
                For Each flrplan In App.AW.CurrentDocument.Floorplans
                    For Each r In flrplan.Rooms
                        If Not r.FloorConstruction.IsEqualTo(construction) Then
                            Return True
                        End If
                    Next
                Next
            Else
                For Each flrplan In App.AW.CurrentDocument.Floorplans
                    For Each d In flrplan.QuickDesignAreas
                        If Not d.Constructions.UnheatedFloor.IsEqualTo(construction) Then
                            Return True
                        End If
                    Next
                Next
            End If

            Return False

        End If

    End Function

End Class

''' <summary>
''' Resets slab settings. Which property holds the slab depends on the document's heat-loss method
''' and, for some methods, on its foundation loss model.
''' </summary>
Public Class ResetSlabConstructionsToDefaultsCommand
    Inherits CommandBase

    ''' <summary>
    ''' Holds a full ConstructionDefaults rather than one construction, because different branches
    ''' compare JSlabInsulationConfig, CSASlabFoundation or CSASlab from it.
    ''' </summary>
    Private myConstruction As ConstructionDefaults

    Public Sub New(construction As ConstructionDefaults)
        Me.myConstruction = construction
    End Sub

    Public Overrides Function CanExecute() As Boolean
        Return Not App.AW.CurrentDocument Is Nothing
    End Function

    ''' <summary>
    ''' One transaction covers all floorplans. Within it, the heat-loss method decides, for each
    ''' room and area, which slab property is compared and cleared.
    ''' </summary>
    Public Overrides Sub Execute()

        If Not App.AW.CurrentDocument Is Nothing Then

            App.AW.BeginTransaction("Reset Slab Settings")

            For Each flrplan In App.AW.CurrentDocument.Floorplans
                For Each r In flrplan.Rooms
                    ' The method ID is read again for every room, but it is a document-wide
                    ' setting, so every room goes down the same branch. A method ID not listed
                    ' here changes nothing.
                    Select Case App.AW.CurrentDocument.DesignSettings.HeatlossMethodID
                        ' Manual J keeps the slab setting as a string; it is compared with = and
                        ' reset to String.Empty rather than Nothing.
                        Case ManualJHeatloss.MethodID
                            If Not r.JSlabInsulationConfig = myConstruction.JSlabInsulationConfig Then
                                r.OpenForWrite()
                                r.JSlabInsulationConfig = String.Empty
                            End If
                        ' For ASHRAE, any foundation model other than SlabOnGrade uses
                        ' CSASlabFoundation, and SlabOnGrade uses the room's Slab. For example,
                        ' with SlabOnGrade, a room whose Slab save state differs from the
                        ' defaults' CSASlab has its Slab cleared.
                        Case ASHRAEHeatloss.MethodID
                            If Not App.AW.CurrentDocument.DesignSettings.FoundationLossModel = FoundationLossModel.SlabOnGrade Then
                                ' Objects are compared through their SaveState values, so two
                                ' separate objects holding the same settings count as equal.
                                If Not r.CSASlabFoundation.SaveState.IsEqualTo(myConstruction.CSASlabFoundation.SaveState) Then
                                    r.OpenForWrite()
                                    r.CSASlabFoundation = Nothing
                                End If
                            Else
                                ' The room property is named Slab, while the default it is checked
                                ' against comes from CSASlab in ConstructionDefaults.
                                If Not r.Slab.SaveState.IsEqualTo(myConstruction.CSASlab.SaveState) Then
                                    r.OpenForWrite()
                                    r.Slab = Nothing
                                End If
                            End If
                        ' CSA 2012 always uses the foundation object, whatever the foundation loss
                        ' model.
                        Case CSA2012Heatloss.MethodID
                            If Not r.CSASlabFoundation.SaveState.IsEqualTo(myConstruction.CSASlabFoundation.SaveState) Then
                                r.OpenForWrite()
                                r.CSASlabFoundation = Nothing
                            End If
                        ' The manual method branches on the foundation loss model in the same way
                        ' as ASHRAE.
                        Case ManualHeatlossMethod.MethodID
                            If Not App.AW.CurrentDocument.DesignSettings.FoundationLossModel = FoundationLossModel.SlabOnGrade Then
                                If Not r.CSASlabFoundation.SaveState.IsEqualTo(myConstruction.CSASlabFoundation.SaveState) Then
                                    r.OpenForWrite()
                                    r.CSASlabFoundation = Nothing
                                End If
                            Else
                                If Not r.Slab.SaveState.IsEqualTo(myConstruction.CSASlab.SaveState) Then
                                    r.OpenForWrite()
                                    r.Slab = Nothing
                                End If
                            End If
                        ' The CSA method always uses the plain slab, whatever the foundation loss
                        ' model.
                        Case CSAHeatloss.MethodID
                            If Not r.Slab.SaveState.IsEqualTo(myConstruction.CSASlab.SaveState) Then
                                r.OpenForWrite()
                                r.Slab = Nothing
                            End If
                    End Select
                Next
                ' Quick design areas follow the same method branches as rooms, but they read and
                ' clear properties on their Constructions object.
                For Each qda As QuickDesignArea In flrplan.QuickDesignAreas
                    Select Case App.AW.CurrentDocument.DesignSettings.HeatlossMethodID
                        Case ManualJHeatloss.MethodID
                            If Not qda.Constructions.JSlabInsulationConfig = myConstruction.JSlabInsulationConfig Then
                                qda.OpenForWrite()
                                qda.Constructions.JSlabInsulationConfig = String.Empty
                            End If
                        Case ASHRAEHeatloss.MethodID
                            If Not App.AW.CurrentDocument.DesignSettings.FoundationLossModel = FoundationLossModel.SlabOnGrade Then
                                If Not qda.Constructions.CSASlabFoundation.SaveState.IsEqualTo(myConstruction.CSASlabFoundation.SaveState) Then
                                    qda.OpenForWrite()
                                    qda.Constructions.CSASlabFoundation = Nothing
                                End If
                            Else
                                ' Areas store the plain slab as Constructions.CSASlab, so both
                                ' sides of this comparison use the same property name.
                                If Not qda.Constructions.CSASlab.SaveState.IsEqualTo(myConstruction.CSASlab.SaveState) Then
                                    qda.OpenForWrite()
                                    qda.Constructions.CSASlab = Nothing
                                End If
                            End If
                        Case CSA2012Heatloss.MethodID
                            If Not qda.Constructions.CSASlabFoundation.SaveState.IsEqualTo(myConstruction.CSASlabFoundation.SaveState) Then
                                qda.OpenForWrite()
                                qda.Constructions.CSASlabFoundation = Nothing
                            End If
                        Case ManualHeatlossMethod.MethodID
                            If Not App.AW.CurrentDocument.DesignSettings.FoundationLossModel = FoundationLossModel.SlabOnGrade Then
                                If Not qda.Constructions.CSASlabFoundation.SaveState.IsEqualTo(myConstruction.CSASlabFoundation.SaveState) Then
                                    qda.OpenForWrite()
                                    qda.Constructions.CSASlabFoundation = Nothing
                                End If
                            Else
                                If Not qda.Constructions.CSASlab.SaveState.IsEqualTo(myConstruction.CSASlab.SaveState) Then
                                    qda.OpenForWrite()
                                    qda.Constructions.CSASlab = Nothing
                                End If
                            End If
                        Case CSAHeatloss.MethodID
                            If Not qda.Constructions.CSASlab.SaveState.IsEqualTo(myConstruction.CSASlab.SaveState) Then
                                qda.OpenForWrite()
                                qda.Constructions.CSASlab = Nothing
                            End If
                    End Select
                Next
            Next

            App.AW.CommitTransaction()

        End If

    End Sub

    Public Overrides ReadOnly Property Text As String
        Get
            Return "Reset Existing Slabs"
        End Get
    End Property

    Public Overrides ReadOnly Property ToolTipText As String
        Get
            Return $"Resets existing slabs to the default settings."
        End Get
    End Property

    ''' <summary>
    ''' Repeats Execute's method and foundation-model branching, but only for rooms in LoopCAD
    ''' documents and only for quick design areas in other document types. It stops at the first
    ''' differing item.
    ''' </summary>
    Public Shared Function DoCustomizationsExist(construction As ConstructionDefaults) As Boolean

        If Not App.AW.CurrentDocument Is Nothing Then

            ' The document type picks the collection; the heat-loss method then picks which slab
            ' property within it is compared.
            If App.AW.CurrentDocument.DocumentType = DocumentType.LoopCAD Then
                For Each flrplan In App.AW.CurrentDocument.Floorplans
                    For Each r In flrplan.Rooms
                        Select Case App.AW.CurrentDocument.DesignSettings.HeatlossMethodID
                            Case ManualJHeatloss.MethodID
                                If Not r.JSlabInsulationConfig = construction.JSlabInsulationConfig Then
                                    Return True
                                End If
                            Case ASHRAEHeatloss.MethodID
                                If Not App.AW.CurrentDocument.DesignSettings.FoundationLossModel = FoundationLossModel.SlabOnGrade Then
                                    If Not r.CSASlabFoundation.SaveState.IsEqualTo(construction.CSASlabFoundation.SaveState) Then
                                        Return True
                                    End If
                                Else
                                    If Not r.Slab.SaveState.IsEqualTo(construction.CSASlab.SaveState) Then
                                        Return True
                                    End If
                                End If
                            Case CSA2012Heatloss.MethodID
                                If Not r.CSASlabFoundation.SaveState.IsEqualTo(construction.CSASlabFoundation.SaveState) Then
                                    Return True
                                End If
                            Case ManualHeatlossMethod.MethodID
                                If Not App.AW.CurrentDocument.DesignSettings.FoundationLossModel = FoundationLossModel.SlabOnGrade Then
                                    If Not r.CSASlabFoundation.SaveState.IsEqualTo(construction.CSASlabFoundation.SaveState) Then
                                        Return True
                                    End If
                                Else
                                    If Not r.Slab.SaveState.IsEqualTo(construction.CSASlab.SaveState) Then
                                        Return True
                                    End If
                                End If
                            Case CSAHeatloss.MethodID
                                If Not r.Slab.SaveState.IsEqualTo(construction.CSASlab.SaveState) Then
                                    Return True
                                End If
                        End Select
                    Next
                Next
            Else
                For Each flrplan In App.AW.CurrentDocument.Floorplans
                    For Each d In flrplan.QuickDesignAreas
                        Select Case App.AW.CurrentDocument.DesignSettings.HeatlossMethodID
                            Case ManualJHeatloss.MethodID
                                If Not d.Constructions.JSlabInsulationConfig = construction.JSlabInsulationConfig Then
                                    Return True
                                End If
                            Case ASHRAEHeatloss.MethodID
                                If Not App.AW.CurrentDocument.DesignSettings.FoundationLossModel = FoundationLossModel.SlabOnGrade Then
                                    If Not d.Constructions.CSASlabFoundation.SaveState.IsEqualTo(construction.CSASlabFoundation.SaveState) Then
                                        Return True
                                    End If
                                Else
                                    If Not d.Constructions.CSASlab.SaveState.IsEqualTo(construction.CSASlab.SaveState) Then
                                        Return True
                                    End If
                                End If
                            Case CSA2012Heatloss.MethodID
                                If Not d.Constructions.CSASlabFoundation.SaveState.IsEqualTo(construction.CSASlabFoundation.SaveState) Then
                                    Return True
                                End If
                            Case ManualHeatlossMethod.MethodID
                                If Not App.AW.CurrentDocument.DesignSettings.FoundationLossModel = FoundationLossModel.SlabOnGrade Then
                                    If Not d.Constructions.CSASlabFoundation.SaveState.IsEqualTo(construction.CSASlabFoundation.SaveState) Then
                                        Return True
                                    End If
                                Else
                                    If Not d.Constructions.CSASlab.SaveState.IsEqualTo(construction.CSASlab.SaveState) Then
                                        Return True
                                    End If
                                End If
                            Case CSAHeatloss.MethodID
                                If Not d.Constructions.CSASlab.SaveState.IsEqualTo(construction.CSASlab.SaveState) Then
                                    Return True
                                End If
                        End Select
                    Next
                Next
            End If

            ' False when no checked item differs; a method ID with no matching Case also leads
            ' here.
            Return False

        End If

    End Function

End Class

''' <summary>
''' Has the same shape as the other reset commands, but its members do not read or change any room
''' or area.
''' </summary>
Public Class ResetBasementShortestWidthToDefaultsCommand
    Inherits CommandBase

    ''' <summary>
    ''' Set by the constructor but not read by any member of this class.
    ''' </summary>
    Private myConstruction As HeatLoss.BuildingConstruction

    Public Sub New(construction As HeatLoss.BuildingConstruction)
        Me.myConstruction = construction
    End Sub

    Public Overrides Function CanExecute() As Boolean
        Return Not App.AW.CurrentDocument Is Nothing
    End Function

    ''' <summary>
    ''' The body is empty, so running this command starts no transaction and leaves the document
    ''' unchanged.
    ''' </summary>
    Public Overrides Sub Execute()

    End Sub

    Public Overrides ReadOnly Property Text As String
        Get
            Return "Reset Basement Width"
        End Get
    End Property

    Public Overrides ReadOnly Property ToolTipText As String
        Get
            Return $"Resets existing basement widths to default settings."
        End Get
    End Property

    ''' <summary>
    ''' Always returns False, without looking at the document or the passed construction.
    ''' </summary>
    Public Shared Function DoCustomizationsExist(construction As HeatLoss.BuildingConstruction) As Boolean
        Return False
    End Function

End Class
