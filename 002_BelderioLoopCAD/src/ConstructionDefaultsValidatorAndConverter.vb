Imports Belderio.CAD.Document
Imports Belderio.HeatLoss

''' <summary>
''' Makes a project's default constructions fit for one heat loss method, converting those that
''' are not.
''' </summary>
Public Interface ConstructionDefaultsValidatorAndConverter
    ''' <summary>Checks the project's default constructions and converts each one its method can't use.</summary>
    Sub ValidateAndConvertProjectConstructionDefaults(project As CADDocument)
End Interface

''' <summary>
''' The CSA F280 rules for default constructions: the default window and skylight must be building
''' glazing (a building glazing construction with the same name, source and R value replaces any
''' other kind, so the openings that fall back on them are building glazing too), and in a project with cooling a default
''' door taken from the ASHRAE library becomes a CSA door with the same R value.
''' </summary>
Public Class CsaConstructionDefaultsValidatorAndConverterImp
    Implements ConstructionDefaultsValidatorAndConverter

    ''' <summary>Converts the default window, skylight and door of project where CSA can't use them.</summary>
    Public Sub ValidateAndConvertProjectConstructionDefaults(project As CADDocument) Implements ConstructionDefaultsValidatorAndConverter.ValidateAndConvertProjectConstructionDefaults
        With project.ConstructionDefaults
            .Window = AsGlazing(.Window)
            .Skylight = AsGlazing(.Skylight)
            If project.HasCooling Then .Door = CsaDoorValidatorAndConverterImp.AsCsaDoor(.Door)
        End With
    End Sub

    ''' <summary>
    ''' construction itself when it is building glazing, as the CSA reports read it (or Nothing),
    ''' else a building glazing construction with its name, description, source and R value, and
    ''' the SHGC and cooling data of other glazing (a Manual J window's).
    ''' </summary>
    Friend Shared Function AsGlazing(construction As BuildingConstruction) As BuildingConstruction
        If construction Is Nothing OrElse TypeOf construction Is BuildingGlazingConstruction Then Return construction
        Dim glazing As New BuildingGlazingConstruction(construction.Name, construction.Rv, construction.SHGC)
        glazing.HasCoolingData = TypeOf construction Is IGlazingConstruction AndAlso construction.HasCoolingData
        glazing.Description = construction.Description
        glazing.Source = construction.Source
        glazing.Code = construction.Code
        Return glazing
    End Function
End Class
