Imports System.ComponentModel
Imports Belderio.Units
Imports Belderio.UI
Imports Belderio.HeatLoss.CSA

Namespace Belderio.Heatloss.UI
    ''' <summary>
    ''' Picks a CSA F280-90 foundation table, a slab on grade or a basement (below grade), with its
    ''' floor insulation and, for a basement, its wall insulation.
    ''' </summary>
    <DesignerCategory("Code")>
    Public Class CSABasementSelectionDialog
        Inherits ListSelectionDialog

        Private ReadOnly m_Floor As New MeasureInputTextBox With {.AllowEmpty = False}
        Private ReadOnly m_Wall As New MeasureInputTextBox With {.AllowEmpty = False}
        Private ReadOnly m_WallLabel As New Label With {.Text = "Wall insulation:", .AutoSize = True}
        Private m_Value As New InsulationHolder

        Public Sub New()
            FilterBox.Visible = False
            Dim p As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .AutoSize = True}
            p.Controls.Add(New Label With {.Text = "Floor insulation:", .AutoSize = True})
            p.Controls.Add(m_Floor)
            p.Controls.Add(m_WallLabel)
            p.Controls.Add(m_Wall)
            Controls.Add(p)
        End Sub

        ''' <summary>Slab table chosen.</summary>
        Public ReadOnly Property SelectedSlabOnGradeTable As CSABasementTable
            Get
                Return TryCast(SelectedItem, CSABasementTable)
            End Get
        End Property

        ''' <summary>Basement table chosen.</summary>
        Public ReadOnly Property SelectedSlabBelowGradeTable As CSABasementTable
            Get
                Return TryCast(SelectedItem, CSABasementTable)
            End Get
        End Property

        ''' <summary>Floor insulation entered.</summary>
        Public ReadOnly Property SelectedFloorInsulation As Measure(Of UnitRValue)
            Get
                Return m_Value.FloorInsulation
            End Get
        End Property

        ''' <summary>Wall insulation entered (basements only).</summary>
        Public ReadOnly Property SelectedWallInsulation As Measure(Of UnitRValue)
            Get
                Return m_Value.WallInsulation
            End Get
        End Property

        ''' <summary>Shows the slab tables with <paramref name="table"/> selected and the floor insulation for editing.</summary>
        Public Function ShowDialogSlabOnGrade(owner As IWin32Window, table As CSABasementTable, insulation As Measure(Of UnitRValue), template As IMeasureInputTemplate) As DialogResult
            Text = "Slab On Grade"
            Return Show(owner, CSABasementTable.SlabTables, table, insulation, Nothing, template)
        End Function

        ''' <summary>Shows the basement tables with <paramref name="table"/> selected and the floor and wall insulation for editing.</summary>
        Public Function ShowDialogSlabBelowGrade(owner As IWin32Window, table As CSABasementTable, floorInsulation As Measure(Of UnitRValue), wallInsulation As Measure(Of UnitRValue), template As IMeasureInputTemplate) As DialogResult
            Text = "Basement"
            Return Show(owner, CSABasementTable.BasementTables, table, floorInsulation, If(wallInsulation, 0.0 * UnitRValue.R), template)
        End Function

        Private Overloads Function Show(owner As IWin32Window, tables As List(Of CSABasementTable), table As CSABasementTable, floor As Measure(Of UnitRValue), wall As Measure(Of UnitRValue), template As IMeasureInputTemplate) As DialogResult
            SetItems(tables, Function(o) o.ToString, tables.FirstOrDefault(Function(t) table IsNot Nothing AndAlso t.TableName = table.TableName))
            m_Value = New InsulationHolder With {.FloorInsulation = If(floor, 0.0 * UnitRValue.R), .WallInsulation = wall}
            m_Floor.BindValue(m_Value, "FloorInsulation", template)
            m_WallLabel.Visible = wall IsNot Nothing
            m_Wall.Visible = wall IsNot Nothing
            If wall IsNot Nothing Then m_Wall.BindValue(m_Value, "WallInsulation", template)
            Return MyBase.ShowDialog(owner)
        End Function

        ''' <summary>Holds the insulation the input boxes edit.</summary>
        Public Class InsulationHolder
            Public Property FloorInsulation As Measure(Of UnitRValue)
            Public Property WallInsulation As Measure(Of UnitRValue)
        End Class
    End Class
End Namespace
