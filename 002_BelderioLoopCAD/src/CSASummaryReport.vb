' Fills an HTML summary-report template for a CSA building heat-loss model by swapping
' tilde-delimited tokens for project, location, climate, ventilation and contact values. BuiltText
' passes the template embedded in the project resources to GenerateHTML. GenerateHTML reads from
' the building object, the optional field-info record, and the application's current document
' header and unit settings. Construction styles are gathered into two small HTML tables, which are
' substituted last: walls, exposed floors and windows on the left, and ceilings, doors and
' skylights on the right.
Imports Belderio.HeatLoss.CSA2012
Imports Belderio.Units
Imports Belderio.EnumHelper.EnumHelper
Imports Belderio.CAD.Application

''' <summary>
''' Holds only shared members and no instance state, so each call works from its arguments plus the
''' application's current document and unit settings.
''' </summary>
Public Class CSASummaryReport
#Region " BuildText public function "

    ''' <summary>
    ''' Uses the report template compiled into the project resources; a caller that wants another
    ''' template can call GenerateHTML directly.
    ''' </summary>
    Public Shared Function BuiltText(ByVal building As CSABuilding, ByVal fieldInfo As Belderio.HeatLoss.CSASummarySheetFieldInfo) As String
        Return GenerateHTML(My.Resources.CSASummaryReportTemplate, building, fieldInfo)
    End Function

#End Region

#Region " GenerateHTML "
    ''' <summary>
    ''' Each Replace swaps every occurrence of a token across the accumulated string, so a token
    ''' that appears several times is filled everywhere, and a token missing from the template is
    ''' ignored. Because the steps run in sequence, a value inserted earlier that happens to contain
    ''' a later token would also be replaced.
    ''' </summary>
    Public Shared Function GenerateHTML(ByVal HTMLTemplate As String, ByVal building As CSABuilding, ByVal fieldInfo As Belderio.HeatLoss.CSASummarySheetFieldInfo) As String
        'Brings in the HTML Template
        Dim result As String = HTMLTemplate

        Dim tempUnit As New MeasureTemplate(Of UnitTemperature)(UnitTemperature.Celcius, "#0.0")

        ' A missing field-info record is replaced with a fresh default instance, so the
        ' user-entered fields below can be read without null checks and take whatever values the
        ' defaults hold.
        If fieldInfo Is Nothing Then
            fieldInfo = New HeatLoss.CSASummarySheetFieldInfo()
        End If

#Region " Header "
        result = result.Replace("~NAME~", fieldInfo.Name)
        ' Project number and model name come from the document open in the application, not from
        ' the building argument.
        result = result.Replace("~PROJECTNO~", App.AW.CurrentDocument.Header.Number)
        result = result.Replace("~MODEL~", App.AW.CurrentDocument.Header.Name)
#End Region

#Region " Project Location "
        result = result.Replace("~SITE~", fieldInfo.Site)
        result = result.Replace("~ADDRESS~", fieldInfo.Address)
        result = result.Replace("~LOT~", fieldInfo.Lot)
        result = result.Replace("~CITYPROV~", fieldInfo.CityProv)
        result = result.Replace("~POSTALCODE~", fieldInfo.PostalCode)
        result = result.Replace("~DIMENINFOBASED~", fieldInfo.DimInfoBased)
        result = result.Replace("~ATTACHMENT~", GetDescription(building.InfiltrationSettings.ProjectBuildingType))
        result = result.Replace("~FRONTFACING~", fieldInfo.FrontFacing)
        ' IIf maps the Assumed flag to the text Yes or No.
        result = result.Replace("~FRONTFACEASSUMED~", IIf(fieldInfo.Assumed, "Yes", "No"))
        result = result.Replace("~NOSTORIES~", GetDescription(building.InfiltrationSettings.NumStories))
#End Region

#Region " Project Characteristic "
        result = result.Replace("~AIRTIGHTNESS~", GetDescription(building.InfiltrationSettings.BuildingAirTightness))
        'resets the airtight assumed value
        If building.InfiltrationSettings.BuildingAirTightness = AIM2.AIM2Settings.AirTightness.Assumed Then
            result = result.Replace("~AIRTIGHTASSUMED~", "Yes")
        Else
            result = result.Replace("~AIRTIGHTASSUMED~", "No")
        End If
        result = result.Replace("~WEATHERLOCATION~", building.DesignLocation.Name + ", " + building.DesignLocation.ProvState)
        ' The Boolean is converted to its string form, so the template receives True or False.
        result = result.Replace("~VENTILATED~", building.IsVentilated)
        result = result.Replace("~WINDEXPO~", GetDescription(building.InfiltrationSettings.WallsShielding))
        ' HRV reads True only when the flow rate exceeds zero CFM and the sensible effectiveness
        ' exceeds zero; VB's And evaluates both sides. For example, 50 CFM with an effectiveness
        ' of 0 gives False.
        result = result.Replace("~HRV~", building.VentilationHeating.HRVFlowRate > 0 * UnitVolumetricFlowRate.CFM And building.VentilationHeating.HRVSensibleEffectiveness > 0)
        result = result.Replace("~INTERNALSHADING~", building.Rooms.Windows.ShadingStyles())
        result = result.Replace("~OCCUPANTS~", building.NumOfPersons.ToString())
#End Region

#Region " Ventilation Characteristic "
        ' Fractions are scaled to percent and rounded to whole numbers by the #0 pattern, so 0.756
        ' becomes 75.6 and prints as 76.
        result = result.Replace("~RECOVERY%~", (building.VentilationHeating.HRVSensibleEffectiveness * 100).ToString("#0"))
        result = result.Replace("~ATRE%~", (building.VentilationCooling.ATRE_Efficiency * 100).ToString("#0"))
#End Region

#Region " Ambien Conditions "
        result = result.Replace("~UNITS~", GetDescription(App.AW.UnitSettings.UnitSystem))
        ' All five temperatures go through the Celcius template built above, so they print with
        ' one decimal place whatever unit system is reported under the UNITS token.
        result = result.Replace("~HOUTDOORTEMP~", tempUnit.ValueUnitsText(building.DesignLocation.OutdoorHeatingDesignTemp))
        result = result.Replace("~HINDOORTEMP~", tempUnit.ValueUnitsText(building.IndoorHeatingTemp))
        result = result.Replace("~MEANSOILTEMP~", tempUnit.ValueUnitsText(building.DesignLocation.MeanSoilTemp))
        result = result.Replace("~COUTDOORTEMP~", tempUnit.ValueUnitsText(building.DesignLocation.OutdoorCoolingDesignTemp))
        result = result.Replace("~CINDOORTEMP~", tempUnit.ValueUnitsText(building.IndoorCoolingTemp))
        result = result.Replace("~LATITUDE~", building.DesignLocation.Latitude)
        ' The range value is formatted as a temperature difference in Celcius, not through the
        ' temperature template.
        result = result.Replace("~STRANGE~", building.DesignLocation.Strange.ToString(UnitTemperatureDiff.Celcius))
#End Region

#Region " Supplemental Information field must be set "
        result = result.Replace("~DOCUMENTS~", fieldInfo.AttachedDocuments)
        result = result.Replace("~NOTES~", fieldInfo.Notes)
#End Region

#Region " Calculated By field must be set "
        result = result.Replace("~CALCNAME~", fieldInfo.CalcName)
        result = result.Replace("~CALCCOMPANY~", fieldInfo.CalcCompany)
        result = result.Replace("~CALCADDRESS~", fieldInfo.CalcAddress)
        result = result.Replace("~CALCCITYPROV~", fieldInfo.CalcCityProv)
        result = result.Replace("~CALCPOSTALCODE~", fieldInfo.CalcPostalCode)
        result = result.Replace("~CALCPHONE~", fieldInfo.CalcTelephone)
        result = result.Replace("~CALCFAX~", fieldInfo.CalcFax)
        result = result.Replace("~CALCEMAIL~", fieldInfo.CalcEmail)
#End Region

#Region " Left Style Column "
        ' usedHeader records whether a category header has been written yet, so only the first
        ' header in the column gets the notopborder class.
        Dim usedHeader As Boolean = False
        Dim leftString As String = "<table>"
        ' A category appears only when its unique-construction list is non-empty, and each
        ' distinct construction adds one Style row. When there are no walls, Exposed Floors
        ' becomes the first header and takes notopborder.
        If building.Rooms.Walls.GetUniqueConstructions().Count > 0 Then
            usedHeader = True
            leftString += "<tr><td colspan='4' class='thead notopborder'>Above grade walls</td></tr>"
            For Each c As HeatLoss.IBuildingConstruction In building.Rooms.Walls.GetUniqueConstructions()
                leftString += "<tr><td colspan='4' class='nobotbotder'>Style: " + c.Name + "</td></tr>"
            Next
        End If

        If building.Rooms.ExposedFloors.UniqueConstructions().Count > 0 Then
            If usedHeader = False Then
                leftString += "<tr><td colspan='4' class='thead notopborder'>Exposed Floors</td></tr>"
                usedHeader = True
            Else
                leftString += "<tr><td colspan='4' class='thead'>Exposed Floors</td></tr>"
            End If
            For Each c As HeatLoss.IBuildingConstruction In building.Rooms.ExposedFloors.UniqueConstructions()
                leftString += "<tr><td colspan='4' class='nobotbotder'>Style: " + c.Name + "</td></tr>"
            Next
        End If

        If building.Rooms.Windows.GetUniqueConstructions().Count > 0 Then
            If usedHeader = False Then
                leftString += "<tr><td colspan='4' class='thead notopborder'>Windows</td></tr>"
                usedHeader = True
            Else
                leftString += "<tr><td colspan='4' class='thead'>Windows</td></tr>"
            End If
            For Each c As HeatLoss.IBuildingConstruction In building.Rooms.Windows.GetUniqueConstructions()
                leftString += "<tr><td colspan='4' class='nobotbotder'>Style: " + c.Name + "</td></tr>"
            Next
        End If
        leftString += "</table>"

#End Region

#Region " Right Style Column "

        ' The flag is reset so that the right column's first header also gets notopborder.
        usedHeader = False
        Dim rightString As String = "<table>"

        If building.Rooms.Ceilings.UniqueConstructions().Count > 0 Then
            If usedHeader = False Then
                rightString += "<tr><td colspan='4' class='thead notopborder'>Ceilings</td></tr>"
                usedHeader = True
            Else
                rightString += "<tr><td colspan='4' class='thead'>Ceilings</td></tr>"
            End If
            For Each c As HeatLoss.IBuildingConstruction In building.Rooms.Ceilings.UniqueConstructions()
                rightString += "<tr><td colspan='4' class='nobotbotder'>Style: " + c.Name + "</td></tr>"
            Next
        End If

        If building.Rooms.Doors.GetUniqueConstructions().Count > 0 Then
            If usedHeader = False Then
                rightString += "<tr><td colspan='4' class='thead notopborder'>Doors</td></tr>"
                usedHeader = True
            Else
                rightString += "<tr><td colspan='4' class='thead'>Doors</td></tr>"
            End If
            For Each c As HeatLoss.IBuildingConstruction In building.Rooms.Doors.GetUniqueConstructions()
                rightString += "<tr><td colspan='4' class='nobotbotder'>Style: " + c.Name + "</td></tr>"
            Next
        End If

        ' Skylights are read through the ceilings collection, and their header always uses the
        ' plain thead class without checking usedHeader.
        If building.Rooms.Ceilings.Skylights.GetUniqueConstructions().Count > 0 Then
            rightString += "<tr><td colspan='4' class='thead'>Skylights</td></tr>"

            For Each c As HeatLoss.IBuildingConstruction In building.Rooms.Ceilings.Skylights.GetUniqueConstructions()
                rightString += "<tr><td colspan='4' class='nobotbotder'>Style: " + c.Name + "</td></tr>"
            Next
        End If
        ' When every category is empty, each column is an empty table element.
        rightString += "</table>"

#End Region

        ' The style columns are inserted after all the scalar tokens.
        result = result.Replace("~LEFTSTYLECOL~", leftString)
        result = result.Replace("~RIGHTSTYLECOL~", rightString)
        ' The logo token is replaced with nothing, so no marker text remains in the output.
        result = result.Replace("~LOGO~", String.Empty)
        Return result
    End Function
#End Region

End Class
