' Saves the header's title block (name, number, notes, preparer, location, date and building
' information) into a Storage tree and restores it from one. The building information goes into a
' child Storage under a single key. SaveState and RestoreState must use the same key names,
' because RestoreState finds each value by its key.
Imports System.Globalization
Imports Belderio.Library

Namespace Belderio.CAD.Document

    Partial Public Class DocumentFileHeader

#Region "State"
        ''' <summary>The title block's state: name, number, notes, preparer, location, date and building information.</summary>
        Public Function SaveState() As Storage
            Dim s As New Storage
            s.WriteValue("Name", m_Name)
            s.WriteValue("Number", m_Number)
            s.WriteValue("Notes", m_Notes)
            s.WriteValue("PreparedBy", m_PreparedBy)
            s.WriteValue("Location", m_Location)
            s.WriteValue("DocumentDate", m_DocumentDate)
            ' The building information is written as a child Storage, so RestoreState can read it
            ' back as one unit under "BuildingInformation".
            Dim b As New Storage
            b.WriteValue("Address", m_BuildingInformation.Address)
            b.WriteValue("City", m_BuildingInformation.City)
            b.WriteValue("ProvState", m_BuildingInformation.ProvState)
            b.WriteValue("PostalCode", m_BuildingInformation.PostalCode)
            b.WriteValue("Lot", m_BuildingInformation.Lot)
            b.WriteValue("Site", m_BuildingInformation.Site)
            b.WriteValue("Model", m_BuildingInformation.Model)
            b.WriteValue("DrawingSource", m_BuildingInformation.DrawingSource)
            s.WriteValue("BuildingInformation", b)
            Return s
        End Function

        ''' <summary>Sets the title block from a state written by SaveState; values it lacks stay as they are.</summary>
        Public Sub RestoreState(ByVal storage As Storage)
            ' A Nothing state leaves every field of the header as it is.
            If storage Is Nothing Then Return
            ' Each read passes the field's current value as the fallback, so a state written
            ' without this key keeps the value the header already holds.
            m_Name = storage.ReadString("Name", m_Name)
            m_Number = storage.ReadString("Number", m_Number)
            m_Notes = storage.ReadString("Notes", m_Notes)
            m_PreparedBy = storage.ReadString("PreparedBy", m_PreparedBy)
            m_Location = storage.ReadString("Location", m_Location)
            ' The date is read raw; when it is missing, the current date stays.
            Dim d = storage.ReadValue("DocumentDate")
            ' Converting with the invariant culture means a date stored as text is parsed the same
            ' way whatever the user's regional settings.
            If d IsNot Nothing Then m_DocumentDate = Convert.ToDateTime(d, CultureInfo.InvariantCulture)
            ' TryCast leaves the building information untouched when the key is missing or holds
            ' something other than a Storage.
            Dim b = TryCast(storage.ReadValue("BuildingInformation"), Storage)
            If b IsNot Nothing Then
                With m_BuildingInformation
                    .Address = b.ReadString("Address", .Address)
                    .City = b.ReadString("City", .City)
                    .ProvState = b.ReadString("ProvState", .ProvState)
                    .PostalCode = b.ReadString("PostalCode", .PostalCode)
                    .Lot = b.ReadString("Lot", .Lot)
                    .Site = b.ReadString("Site", .Site)
                    .Model = b.ReadString("Model", .Model)
                    .DrawingSource = b.ReadString("DrawingSource", .DrawingSource)
                End With
            End If
        End Sub
#End Region

    End Class

End Namespace
