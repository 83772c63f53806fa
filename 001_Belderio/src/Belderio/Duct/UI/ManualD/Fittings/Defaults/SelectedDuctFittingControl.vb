Imports System.ComponentModel
Imports Belderio.Duct.ManualD.Fittings

Namespace Belderio.Duct.UI.ManualD.Fittings.Defaults

    ''' <summary>
    ''' Picks a duct fitting by number from the fittings of one flow type and shape: a title, a
    ''' list of the fittings and the chosen fitting's loss coefficient. SelectedFitting is the
    ''' chosen number and can be bound; SelectedFittingChanged tells the binding it changed.
    ''' </summary>
    Public Class SelectedDuctFittingControl
        Inherits UserControl

#Region "Fields"
        Private ReadOnly m_TitleLabel As New Label
        Private ReadOnly m_FittingComboBox As New ComboBox
        Private ReadOnly m_DetailLabel As New Label
        Private m_FlowTypeFilter As DuctFlowType = DuctFlowType.Supply
        Private m_ShapeFilter As DuctShape = DuctShape.Round
        Private m_SelectedFitting As String
        Private m_Filling As Boolean
        Private m_Fittings As DuctFittingCollection
#End Region

#Region "Events"
        ''' <summary>Raised when the selected fitting changes.</summary>
        Public Event SelectedFittingChanged As EventHandler
#End Region

        ''' <summary>
        ''' A control listing the round supply fittings.
        ''' </summary>
        Public Sub New()
            Me.New(Nothing)
        End Sub

        ''' <summary>
        ''' A control listing the round supply fittings of the given catalogue (the standard
        ''' fittings when Nothing).
        ''' </summary>
        Public Sub New(ByVal fittings As DuctFittingCollection)
            m_Fittings = fittings
            Dim layout As New TableLayoutPanel With {.ColumnCount = 1, .RowCount = 3, .Dock = DockStyle.Fill, .AutoSize = True}
            m_TitleLabel.AutoSize = True
            m_TitleLabel.Font = New Font(Me.Font, FontStyle.Bold)
            m_FittingComboBox.DropDownStyle = ComboBoxStyle.DropDownList
            m_FittingComboBox.Width = 360
            m_DetailLabel.AutoSize = True
            layout.Controls.Add(m_TitleLabel, 0, 0)
            layout.Controls.Add(m_FittingComboBox, 0, 1)
            layout.Controls.Add(m_DetailLabel, 0, 2)
            Controls.Add(layout)
            AddHandler m_FittingComboBox.SelectedIndexChanged, AddressOf FittingComboBox_SelectedIndexChanged
            FillList()
        End Sub

#Region "Properties"
        ''' <summary>The text above the list.</summary>
        <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)>
        Public Property Title As String
            Get
                Return m_TitleLabel.Text
            End Get
            Set(ByVal value As String)
                m_TitleLabel.Text = value
            End Set
        End Property

        ''' <summary>The flow type whose fittings are listed.</summary>
        Public Property FlowTypeFilter As DuctFlowType
            Get
                Return m_FlowTypeFilter
            End Get
            Set(ByVal value As DuctFlowType)
                m_FlowTypeFilter = value
                FillList()
            End Set
        End Property

        ''' <summary>The duct shape whose fittings are listed.</summary>
        Public Property ShapeFilter As DuctShape
            Get
                Return m_ShapeFilter
            End Get
            Set(ByVal value As DuctShape)
                m_ShapeFilter = value
                FillList()
            End Set
        End Property

        ''' <summary>The chosen fitting's number, or Nothing.</summary>
        <Bindable(True)>
        Public Property SelectedFitting As String
            Get
                Return m_SelectedFitting
            End Get
            Set(ByVal value As String)
                If m_SelectedFitting = value Then Return
                m_SelectedFitting = value
                ShowSelection()
                RaiseEvent SelectedFittingChanged(Me, EventArgs.Empty)
            End Set
        End Property
#End Region

#Region "Methods"
        ''' <summary>The fittings listed: the catalogue given, else the standard fittings.</summary>
        Private ReadOnly Property Catalogue As DuctFittingCollection
            Get
                Return If(m_Fittings, DuctFittingCollection.Standard)
            End Get
        End Property

        Private Sub FillList()
            m_Filling = True
            m_FittingComboBox.Items.Clear()
            For Each f In Catalogue.Filter(m_FlowTypeFilter, m_ShapeFilter)
                m_FittingComboBox.Items.Add(f)
            Next
            m_Filling = False
            ShowSelection()
        End Sub

        Private Sub ShowSelection()
            m_Filling = True
            Dim fitting = Catalogue.Find(m_SelectedFitting)
            m_FittingComboBox.SelectedItem = If(fitting IsNot Nothing AndAlso m_FittingComboBox.Items.Contains(fitting), fitting, Nothing)
            m_DetailLabel.Text = If(fitting Is Nothing, String.Empty, "Loss coefficient C = " & fitting.LossCoefficient.ToString("0.00"))
            m_Filling = False
        End Sub

        Private Sub FittingComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
            If m_Filling Then Return
            Dim fitting = TryCast(m_FittingComboBox.SelectedItem, DuctFitting)
            SelectedFitting = If(fitting Is Nothing, Nothing, fitting.FittingNumber)
        End Sub
#End Region

    End Class

End Namespace
