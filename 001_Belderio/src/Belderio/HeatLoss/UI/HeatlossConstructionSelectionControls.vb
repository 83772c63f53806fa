Imports System.IO
Imports System.Globalization
Imports Belderio.Units
Imports Belderio.HeatLoss

Namespace Belderio.Heatloss.UI
    ''' <summary>
    ''' The constructions a heat loss method offers for each kind of element, and the dialog that
    ''' picks one. Besides the method's list it offers the constructions the user entered by R value
    ''' before (kept in UserConstructions.txt in the settings folder) and a new entry by R value.
    ''' </summary>
    Public Class HeatlossConstructionSelectionControls

        ''' <summary>Name of the file in the settings folder that keeps the user's constructions.</summary>
        Public Const UserConstructionsFile As String = "UserConstructions.txt"

        ''' <summary>
        ''' The method's constructions for a kind of element (IP R values, films included; glazing
        ''' with its SHGC). The base list holds common residential assemblies.
        ''' </summary>
        Public Overridable Function GetConstructions(structureType As StructureConstructionTypes) As List(Of BuildingConstruction)
            Dim list As New List(Of BuildingConstruction)
            Select Case structureType
                Case StructureConstructionTypes.Wall, StructureConstructionTypes.InteriorWall
                    list.Add(Make("2x4 wood frame, R-13 batt", 14.0, structureType))
                    list.Add(Make("2x6 wood frame, R-19 batt", 19.5, structureType))
                    list.Add(Make("2x6 wood frame, R-21 batt + R-5 sheathing", 26.0, structureType))
                Case StructureConstructionTypes.BasementWall, StructureConstructionTypes.BasementConstruction
                    list.Add(Make("8 in concrete, uninsulated", 1.4, structureType))
                    list.Add(Make("8 in concrete + R-10 board", 11.4, structureType))
                    list.Add(Make("8 in concrete + 2x4 R-13 furring wall", 15.0, structureType))
                Case StructureConstructionTypes.Window, StructureConstructionTypes.Fenestration
                    list.Add(Glazing("Single glazed, U-1.04", 1.04, 0.8, structureType))
                    list.Add(Glazing("Double glazed clear, U-0.49", 0.49, 0.6, structureType))
                    list.Add(Glazing("Double glazed low-e, U-0.30", 0.3, 0.3, structureType))
                Case StructureConstructionTypes.Skylight
                    list.Add(Glazing("Double glazed skylight, U-0.55", 0.55, 0.5, structureType))
                    list.Add(Glazing("Double glazed low-e skylight, U-0.45", 0.45, 0.3, structureType))
                Case StructureConstructionTypes.Door
                    list.Add(Make("Solid wood door, U-0.40", 2.5, structureType))
                    list.Add(Make("Insulated steel door, U-0.20", 5.0, structureType))
                Case StructureConstructionTypes.Roof, StructureConstructionTypes.Ceiling
                    list.Add(Make("Attic, R-30 insulation", 31.0, structureType))
                    list.Add(Make("Attic, R-38 insulation", 39.0, structureType))
                    list.Add(Make("Attic, R-49 insulation", 50.0, structureType))
                    list.Add(Make("Cathedral, R-30 batt", 31.0, structureType))
                Case StructureConstructionTypes.FloorCovering
                    list.Add(Make("Carpet and fibrous pad", 2.08, structureType))
                    list.Add(Make("Hardwood, 3/4 in", 0.68, structureType))
                    list.Add(Make("Vinyl", 0.2, structureType))
                    list.Add(Make("Ceramic tile", 0.05, structureType))
                Case Else
                    list.Add(Make("Wood floor, uninsulated", 4.0, structureType))
                    list.Add(Make("Wood floor, R-19 batt", 21.0, structureType))
                    list.Add(Make("Wood floor, R-30 batt", 32.0, structureType))
            End Select
            Return list
        End Function

        Private Shared Function Make(name As String, r As Double, type As StructureConstructionTypes) As BuildingConstruction
            Return New BuildingRv(name, r * UnitRValue.R) With {.StructureType = type}
        End Function

        Private Shared Function Glazing(name As String, u As Double, shgc As Double, type As StructureConstructionTypes) As BuildingConstruction
            Dim c = Make(name, 1 / u, type)
            c.SHGC = shgc
            Return c
        End Function

#Region "User constructions"
        ''' <summary>The user's constructions of a kind kept in the settings folder; none where the file is missing.</summary>
        Public Shared Function LoadUserConstructions(settingsPath As String, structureType As StructureConstructionTypes) As List(Of BuildingConstruction)
            Dim list As New List(Of BuildingConstruction)
            If String.IsNullOrEmpty(settingsPath) Then Return list
            Dim file = Path.Combine(settingsPath, UserConstructionsFile)
            If Not IO.File.Exists(file) Then Return list
            For Each line In IO.File.ReadAllLines(file)
                Dim f = line.Split(ControlChars.Tab)
                If f.Length < 3 Then Continue For
                Dim r As Double
                If f(0) <> structureType.ToString OrElse Not Double.TryParse(f(2), NumberStyles.Float, CultureInfo.InvariantCulture, r) Then Continue For
                list.Add(New BuildingRv(f(1), r * UnitRValue.R) With {.StructureType = structureType, .Source = "User"})
            Next
            Return list
        End Function

        ''' <summary>Adds a construction to the user's file in the settings folder.</summary>
        Public Shared Sub SaveUserConstruction(settingsPath As String, construction As BuildingConstruction)
            If String.IsNullOrEmpty(settingsPath) Then Return
            Directory.CreateDirectory(settingsPath)
            Dim line = String.Join(ControlChars.Tab, construction.StructureType.ToString, construction.Name.Replace(ControlChars.Tab, " "c),
                                   construction.Rv.ConvertTo(UnitRValue.R).ToString("R", CultureInfo.InvariantCulture))
            IO.File.AppendAllLines(Path.Combine(settingsPath, UserConstructionsFile), {line})
        End Sub
#End Region

#Region "Dialog"
        ''' <summary>
        ''' Shows the choices for a kind of element with <paramref name="current"/> selected and
        ''' returns the one picked, or Nothing where the dialog is cancelled. A construction entered
        ''' by name and R value is kept in the user's file.
        ''' </summary>
        Public Overridable Function ShowSelectionDialog(owner As IWin32Window, current As BuildingConstruction, structureType As StructureConstructionTypes, settingsPath As String) As BuildingConstruction
            Dim choices = GetConstructions(structureType)
            choices.AddRange(LoadUserConstructions(settingsPath, structureType))
            Using dlg As New Form With {.Text = "Select Construction", .FormBorderStyle = FormBorderStyle.FixedDialog, .StartPosition = FormStartPosition.CenterParent,
                                       .MinimizeBox = False, .MaximizeBox = False, .ClientSize = New Size(420, 330), .ShowInTaskbar = False}
                Dim list As New ListBox With {.Location = New Point(10, 10), .Size = New Size(400, 210)}
                For Each c In choices
                    list.Items.Add(New ConstructionItem(c))
                Next
                Dim nameLabel As New Label With {.Text = "Or enter a name and R value:", .Location = New Point(10, 228), .AutoSize = True}
                Dim nameBox As New TextBox With {.Location = New Point(10, 250), .Width = 290}
                Dim rBox As New TextBox With {.Location = New Point(310, 250), .Width = 100}
                Dim ok As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Location = New Point(250, 292), .Width = 75}
                Dim cancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel, .Location = New Point(335, 292), .Width = 75}
                dlg.Controls.AddRange(New Control() {list, nameLabel, nameBox, rBox, ok, cancel})
                dlg.AcceptButton = ok
                dlg.CancelButton = cancel
                If current IsNot Nothing Then
                    For i = 0 To list.Items.Count - 1
                        If CType(list.Items(i), ConstructionItem).Construction.IsEqualTo(current) Then list.SelectedIndex = i
                    Next
                End If
                If dlg.ShowDialog(owner) <> DialogResult.OK Then Return Nothing
                Dim r As Double
                If nameBox.Text.Trim.Length > 0 AndAlso Double.TryParse(rBox.Text, NumberStyles.Float, CultureInfo.CurrentCulture, r) AndAlso r > 0 Then
                    Dim entered = New BuildingRv(nameBox.Text.Trim, r * UnitRValue.R) With {.StructureType = structureType, .Source = "User"}
                    SaveUserConstruction(settingsPath, entered)
                    Return entered
                End If
                If list.SelectedItem Is Nothing Then Return Nothing
                Return CType(list.SelectedItem, ConstructionItem).Construction.Clone
            End Using
        End Function

        ''' <summary>A list entry showing a construction's name and R value.</summary>
        Private Class ConstructionItem
            Public ReadOnly Construction As BuildingConstruction

            Public Sub New(c As BuildingConstruction)
                Construction = c
            End Sub

            Public Overrides Function ToString() As String
                Return Construction.Name & "  (R-" & Construction.Rv.ConvertTo(UnitRValue.R).ToString("0.##") & ")"
            End Function
        End Class
#End Region
    End Class

    ''' <summary>Construction choices of the Manual J method.</summary>
    Public Class ManualJHeatlossConstructionSelectionControls
        Inherits HeatlossConstructionSelectionControls
    End Class

    ''' <summary>Construction choices of the ASHRAE method.</summary>
    Public Class ASHRAEHeatlossConstructionSelectionControls
        Inherits HeatlossConstructionSelectionControls
    End Class

    ''' <summary>Construction choices of the CSA F280-90 method.</summary>
    Public Class CSAHeatlossConstructionSelectionControls
        Inherits HeatlossConstructionSelectionControls
    End Class

    ''' <summary>Construction choices of the CSA F280-12 method.</summary>
    Public Class CSAF28012HeatlossConstructionSelectionControls
        Inherits HeatlossConstructionSelectionControls
    End Class

    ''' <summary>Construction choices of the user entered (manual) method.</summary>
    Public Class ManualHeatlossConstructionSelectionControls
        Inherits HeatlossConstructionSelectionControls
    End Class
End Namespace
