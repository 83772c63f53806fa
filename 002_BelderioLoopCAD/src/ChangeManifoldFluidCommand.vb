Imports Belderio.CAD.Application
Imports Belderio.Radiant

''' <summary>
''' Changes the heating fluid of the given manifolds. A supply shared with unselected manifolds is
''' never changed directly; the selected manifolds move out of it instead.
''' </summary>
Public Class ChangeManifoldFluidCommand
    Inherits CommandBase

#Region " CONSTRUCTOR "

    Public Sub New(mc As CAD.Document.EntityCollection, f As Fluid)
        _Manifolds = mc
        _Fluid = f
    End Sub

#End Region
#Region " PRIVATE SHARED FIELDS "
#End Region
#Region " PRIVATE FIELDS "

    Private _Manifolds As CAD.Document.EntityCollection
    Private _Fluid As Fluid

#End Region
#Region " SHARED PROPERTIES "
#End Region
#Region " SHARED METHODS "
#End Region
#Region " PUBLIC PROPERTIES "

    Public Overrides ReadOnly Property Text As String
        Get
            Return "Change Manifold Fluid"
        End Get
    End Property

#End Region
#Region " PUBLIC METHODS "

    ''' <summary>
    ''' Disabled if any manifold has no water temperature supply. Otherwise enabled only when at
    ''' least one manifold's fluid differs from the target, so an empty collection gives False.
    ''' </summary>
    Public Overrides Function CanExecute() As Boolean

        If App.AW.CurrentDocument IsNot Nothing AndAlso _Manifolds IsNot Nothing Then

            For Each entity As CAD.Document.DrawingEntities.Manifold In _Manifolds
                If entity.WaterTemperatureSupply Is Nothing Then
                    Return False
                End If
            Next

            For Each m As CAD.Document.DrawingEntities.Manifold In _Manifolds
                If Not m.Fluid.IsEqualTo(_Fluid) Then
                    Return True
                End If
            Next
        End If

        Return False

    End Function

    ''' <summary>
    ''' Despite the name, this returns True as soon as any manifold in ec belongs to mc, not only
    ''' when all of them do.
    ''' </summary>
    Private Function AllManifoldsInSameWaterTemp(
        mc As CAD.Document.ManifoldCollection,
        ec As CAD.Document.EntityCollection) As Object

        For Each m As CAD.Document.DrawingEntities.Manifold In ec
            If mc.Contains(m) Then
                Return True
            End If
        Next

        Return False

    End Function

    Public Overrides Sub Execute()

        If CanExecute() Then

            ' A single manifold always takes the per-manifold path, so it joins or splits off a
            ' supply instead of overriding the whole supply.
            If _Manifolds.Count = 1 Then
                'change the fluid of one manifold
                ChangeManifoldFluid(_Manifolds(0))
            Else

                ' This loops over a copy, because moving manifolds may add new supplies to the
                ' collection while the loop runs.
                For Each w As CAD.Document.WaterTemperatureSupply In App.AW.CurrentDocument.RadiantHeatingSystem.WaterTempSupplies.ShallowCopy
                    'first check if we need to change the fluid of a water temp, and we
                    'are not overriding the fluid of other water temps in the project that
                    'we don't want to change.
                    If CBool(AllManifoldsInSameWaterTemp(w.Manifolds, _Manifolds)) Then

                        'manifolds of selected manifolds, and manifolds of selected manifolds not in the collection
                        Dim resetTemps As Boolean = False
                        Dim changeFluidManifolds As New CAD.Document.ManifoldCollection

                        For Each m As CAD.Document.DrawingEntities.Manifold In w.Manifolds
                            If _Manifolds.Contains(m) Then
                                changeFluidManifolds.Add(m)
                            Else
                                'collection contains one or more manifolds not in the selection
                                resetTemps = True
                            End If
                        Next

                        ' A supply holding unselected manifolds must keep its fluid. Only its
                        ' selected manifolds are moved to a matching or new supply.
                        If resetTemps Then
                            'change the fluid of manifolds in this water temp if one or more 
                            'manifolds are not in the selection.
                            If changeFluidManifolds.Count > 0 Then
                                For Each m In changeFluidManifolds
                                    'change the fluid
                                    'creates new water temp as needed.
                                    ChangeManifoldFluid(m)
                                Next
                            End If
                        Else
                            'water temp entire collection was in the selection, so 
                            'change the fluid property of the base water temp.
                            w.OpenForWrite()
                            w.FluidOverride = _Fluid
                        End If

                    End If
                Next

            End If

        End If

    End Sub

    ''' <summary>
    ''' Reuses an existing supply with the target fluid and room for more circuits. The limit is the
    ''' snow-melt or radiant maximum, depending on the manifold.
    ''' </summary>
    Private Sub ChangeManifoldFluid(manifold As CAD.Document.DrawingEntities.Manifold)

        Dim maxCircuits As Integer

        If manifold.IsSnowMelt Then
            maxCircuits = LoopCADAddOnBase.RadiantCalculations.MaxCircuitsPerSnowmeltWaterTemp
        Else
            maxCircuits = LoopCADAddOnBase.RadiantCalculations.MaxCircuitsPerRadiantWaterTemp
        End If

        Dim w As CAD.Document.WaterTemperatureSupply = manifold.Document.RadiantHeatingSystem.WaterTempSupplies.FindExistingWaterTempForManifold(manifold, _Fluid, maxCircuits)

        If w Is Nothing Then

            ' The move must come before the override below. Otherwise the override would change
            ' the fluid of every other manifold still sharing the supply.
            If manifold.WaterTemperatureSupply.Manifolds.Count > 1 Then
                Dim cmd As New MoveManifoldToNewWaterTempCommand(manifold)
                cmd.Execute()
            End If

            manifold.WaterTemperatureSupply.OpenForWrite()
            manifold.WaterTemperatureSupply.FluidOverride = _Fluid

        Else
            manifold.WaterTemperatureSupply = w
        End If

        ' The supply list is locked after every change, whether a supply was reused or split off.
        manifold.Document.RadiantHeatingSystem.WaterTempSupplies.IsLocked = True

    End Sub

#End Region
#Region " EVENT HANDLERS "
#End Region
End Class
