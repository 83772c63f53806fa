' Holds a heat-loss summary and exposes its figures to data binding through three nested binder
' classes, each implementing INotifyPropertyChanged and reading this control's private fields
' directly. The binders divide absolute losses in Btu per hour by the summary's UnitLoadArea to
' get per-area fluxes, or multiply a flux by it for manual loss. They return Nothing when an input
' holds multiple values or when edits are pending. summaryData, the PropertyValue fields,
' propertyValues and totalsBinder must all be assigned before any binder getter or the Validated
' handler runs, because only manualLossEnabledValue is ever checked for Nothing.
Imports Belderio.Library
Imports Belderio.HeatLoss
Imports Belderio.Units

Public Class HeatlossSummaryControl


#Region "Properties"

    ''' <summary>
    ''' Every binder calculation reads UnitLoadArea and the loss totals from this object.
    ''' </summary>
    Private summaryData As Belderio.HeatLoss.HeatlossSummary

    Public Enum HLSummaryMode As Integer
        FloorplanMode = 0
        RoomMode = 1
    End Enum

    ''' <summary>
    ''' Setting Mode only stores it in modeValue; it raises no change notification and recomputes
    ''' nothing.
    ''' </summary>
    Public Property Mode As HLSummaryMode
        Get
            Return Me.modeValue
        End Get
        Set(value As HLSummaryMode)
            Me.modeValue = value
        End Set
    End Property


    ''' <summary>
    ''' Each PropertyValue reports HasMultipleValues when its input is mixed, and each binder then
    ''' returns Nothing rather than picking one value.
    ''' </summary>
    Private additionalLossValue As PropertyValue(Of Measure(Of UnitPower))
    Private manualLossFluxValue As PropertyValue(Of Measure(Of UnitPowerFlux))
    Private manualLossEnabledValue As PropertyValue(Of Boolean)
    Private propertyValues As PropertyValueCollection
    Private totalsBinder As HeatLossTotalsBinder
    Private modeValue As HLSummaryMode
    Private showInteriorAreaValue As Boolean = True

    ''' <summary>
    ''' Binds the additional-loss input and its per-area equivalent to the owner's
    ''' additionalLossValue.
    ''' </summary>
    Friend Class AdditionalLossBinder
        Implements System.ComponentModel.INotifyPropertyChanged

        Public Event PropertyChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs) Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged


        Private owner As HeatlossSummaryControl
        Public Sub New(summaryControl As HeatlossSummaryControl)
            owner = summaryControl
        End Sub


        Public Property AdditionalLosses As Measure(Of UnitPower)
            Get
                Return owner.additionalLossValue.Value
            End Get
            Set(value As Measure(Of UnitPower))
                ' Writes straight through to the owner's field without raising PropertyChanged, so
                ' bound views refresh only after VealidatedAdditionalLossesMeasureInputTextBox is
                ' called.
                owner.additionalLossValue.Value = value
            End Set
        End Property

        Public ReadOnly Property AdditionalLossesUnit As Measure(Of UnitPowerFlux)
            Get
                ' The area test comes before the mixed-value test, so a load area below 1 ft2
                ' yields zero even when the input is mixed. For example, 0.5 ft2 gives 0
                ' Btu/h/ft2, while 4000 Btu/h over 2000 ft2 gives 2 Btu/h/ft2.
                If owner.summaryData.UnitLoadArea < 1 * UnitArea.Feet2 Then
                    Return 0 * UnitPowerFlux.Btu_per_Hour_per_ft2
                ElseIf owner.additionalLossValue.HasMultipleValues Then
                    Return Nothing
                Else
                    Return owner.additionalLossValue.Value / owner.summaryData.UnitLoadArea
                End If
            End Get
        End Property


        Public Sub VealidatedAdditionalLossesMeasureInputTextBox()
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("AdditionalLossesUnit"))
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("AdditionalLosses"))
        End Sub
    End Class

    Friend Class ManualLossBinder
        Implements System.ComponentModel.INotifyPropertyChanged

        Private owner As HeatlossSummaryControl

        Public Event PropertyChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs) Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        Public Sub New(summaryControl As HeatlossSummaryControl)
            owner = summaryControl
        End Sub

        ''' <summary>
        ''' Converts the manual flux to an absolute loss. It returns Nothing when the enabled flag
        ''' is missing or mixed, or when the flux is mixed, and returns zero when the flag is off.
        ''' </summary>
        Public ReadOnly Property ManualLoss As Measure(Of UnitPower)
            Get
                If owner.manualLossEnabledValue IsNot Nothing Then
                    If owner.manualLossEnabledValue.HasMultipleValues Then
                        Return Nothing
                    Else
                        If owner.manualLossEnabledValue.Value Then
                            If owner.manualLossFluxValue.HasMultipleValues Then
                                Return Nothing
                            Else
                                ' For example, 5 Btu/h/ft2 over 1200 ft2 gives 6000 Btu/h. No
                                ' small-area guard is needed here because this multiplies rather
                                ' than divides.
                                Return owner.manualLossFluxValue.Value * owner.summaryData.UnitLoadArea
                            End If
                        Else
                            Return 0 * UnitPower.Btu_per_Hour
                        End If
                    End If
                Else
                    Return Nothing
                End If
            End Get
        End Property


        ''' <summary>
        ''' Follows the same decision chain as ManualLoss but returns the stored flux unchanged.
        ''' </summary>
        Public ReadOnly Property ManualLossUnit As Measure(Of UnitPowerFlux)
            Get
                If owner.manualLossEnabledValue IsNot Nothing Then
                    If owner.manualLossEnabledValue.HasMultipleValues Then
                        Return Nothing
                    Else
                        If owner.manualLossEnabledValue.Value Then
                            If owner.manualLossFluxValue.HasMultipleValues Then
                                Return Nothing
                            Else
                                Return owner.manualLossFluxValue.Value
                            End If
                        Else
                            Return 0 * UnitPowerFlux.Btu_per_Hour_per_ft2
                        End If
                    End If
                Else
                    Return Nothing
                End If
            End Get
        End Property


        Public Sub VealidatedManualLossesMeasureInputTextBox()
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("ManualLossUnit"))
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("ManualLoss"))
        End Sub

    End Class

    ''' <summary>
    ''' Totals read from summaryData. While propertyValues reports any changed value, every getter
    ''' here returns Nothing instead of a figure.
    ''' </summary>
    Friend Class HeatLossTotalsBinder
        Implements System.ComponentModel.INotifyPropertyChanged

        Private owner As HeatlossSummaryControl

        Public Event PropertyChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs) Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        Public Sub New(summaryControl As HeatlossSummaryControl)
            owner = summaryControl
        End Sub

        Public ReadOnly Property TotalHeatLoss As Measure(Of UnitPower)
            Get
                If owner.propertyValues.HasAnyValueChanged Then
                    Return Nothing
                Else
                    Return owner.summaryData.TotalHeatloss + owner.summaryData.FloorPanelLoss
                End If
            End Get
        End Property

        Public ReadOnly Property TotalHeatLossUnit As Measure(Of UnitPowerFlux)
            Get
                If owner.propertyValues.HasAnyValueChanged Then
                    Return Nothing
                Else
                    ' The 1 ft2 threshold prevents dividing by a zero or near-zero area.
                    If owner.summaryData.UnitLoadArea < 1 * UnitArea.Feet2 Then
                        Return 0 * UnitPowerFlux.Btu_per_Hour_per_ft2
                    ElseIf owner.additionalLossValue.HasMultipleValues Then
                        Return Nothing
                    Else
                        ' The flux includes the additional loss, but TotalHeatLoss itself does
                        ' not. For example, 30000 plus 2000 of floor-panel loss gives 32000;
                        ' adding 4000 of additional loss over 1800 ft2 gives 36000 / 1800 = 20
                        ' Btu/h/ft2.
                        Return (TotalHeatLoss + owner.additionalLossValue.Value) / owner.summaryData.UnitLoadArea
                    End If
                End If
            End Get
        End Property

        Public ReadOnly Property NetHeatLoss As Measure(Of UnitPower)
            Get
                If owner.propertyValues.HasAnyValueChanged Then
                    Return Nothing
                Else
                    ' The net figure is the total plus RecoveredPanelLoss as summaryData reports
                    ' it.
                    Return owner.summaryData.TotalHeatloss + owner.summaryData.FloorPanelLoss + owner.summaryData.RecoveredPanelLoss
                End If
            End Get
        End Property

        Public ReadOnly Property NetHeatLossUnit As Measure(Of UnitPowerFlux)
            Get
                If owner.propertyValues.HasAnyValueChanged Then
                    Return Nothing
                Else
                    If owner.summaryData.UnitLoadArea < 1 * UnitArea.Feet2 Then
                        Return 0 * UnitPowerFlux.Btu_per_Hour_per_ft2
                    Else
                        ' Unlike TotalHeatLossUnit, this flux leaves out the additional loss and
                        ' needs no mixed-value check.
                        Return NetHeatLoss / owner.summaryData.UnitLoadArea
                    End If
                End If
            End Get
        End Property

        ''' <summary>
        ''' Raises a notification for all four totals, so a single call makes bound views re-read
        ''' every total getter.
        ''' </summary>
        Public Sub NotifyTotalsChanged()
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("TotalHeatLoss"))
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("TotalHeatLossUnit"))
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("NetHeatLoss"))
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("NetHeatLossUnit"))
        End Sub

    End Class

    ''' <summary>
    ''' Only stored; nothing in this class reads it.
    ''' </summary>
    Public Property ShowInteriorArea As Boolean
        Get
            Return Me.showInteriorAreaValue
        End Get
        Set(value As Boolean)
            Me.showInteriorAreaValue = value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Refreshes only the totals binder; it does not raise change events for the additional-loss
    ''' binder's own properties.
    ''' </summary>
    Private Sub AdditionalLossesMeasureInputTextBox_Validated(sender As Object, e As EventArgs) Handles AdditionalLossesMeasureInputTextBox.Validated
        totalsBinder.NotifyTotalsChanged()
    End Sub

End Class
