' Copies the layout settings' fields into a key-value Storage and reads them back under the same
' keys, so the settings can be saved and later restored.
Imports Belderio.Library

Namespace Belderio.CAD.Document

    ' The layout settings' values kept and put back (a dialog edits a copy and the area takes its values).
    Partial Public Class CircuitLayoutSettings

        ''' <summary>Every layout value, in a storage.</summary>
        Public Function SaveState() As Storage
            ' Each call builds a fresh storage. Every key written here must match the key
            ' RestoreState reads; if a key is renamed on one side only, that value silently keeps
            ' its current value on restore.
            Dim s As New Storage
            s.WriteValue("LayoutPatternID", m_LayoutPatternID)
            s.WriteValue("Spacing", m_Spacing)
            s.WriteValue("EntrySpacing", m_EntrySpacing)
            s.WriteValue("NumCircuits", m_NumCircuits)
            s.WriteValue("AutoCalculateNumCircuits", m_AutoCalculateNumCircuits)
            s.WriteValue("EqualizeCircuits", m_EqualizeCircuits)
            s.WriteValue("SmoothPolygon", m_SmoothPolygon)
            s.WriteValue("StraightenPolygon", m_StraightenPolygon)
            s.WriteValue("RotationCount", m_RotationCount)
            s.WriteValue("Mirrored", m_Mirrored)
            s.WriteValue("FillReversed", m_FillReversed)
            s.WriteValue("UserTargetLength", m_UserTargetLength)
            s.WriteValue("IsOuterBandSpacingEnabled", m_IsOuterBandSpacingEnabled)
            s.WriteValue("OuterBandSpacing", m_OuterBandSpacing)
            s.WriteValue("OuterBandWidth", m_OuterBandWidth)
            ' The enum is stored as its integer. RestoreState casts that integer back, so
            ' renumbering the members of CircuitAngularDirection changes what a saved number turns
            ' into.
            s.WriteValue("AngularDirection", CInt(m_AngularDirection))
            s.WriteValue("OffsetFromWalls", m_OffsetFromWalls)
            Return s
        End Function

        ''' <summary>Takes the values SaveState wrote (values missing from the storage are kept).</summary>
        Public Sub RestoreState(ByVal s As Storage)
            ' A Nothing storage leaves every field as it is.
            If s Is Nothing Then Exit Sub
            ' Each read passes the field's present value as the default. For example, a storage
            ' holding only "Spacing" changes m_Spacing and leaves every other field unchanged.
            m_LayoutPatternID = s.ReadString("LayoutPatternID", m_LayoutPatternID)
            m_Spacing = s.ReadDouble("Spacing", m_Spacing)
            m_EntrySpacing = s.ReadDouble("EntrySpacing", m_EntrySpacing)
            m_NumCircuits = s.ReadInteger("NumCircuits", m_NumCircuits)
            m_AutoCalculateNumCircuits = s.ReadBoolean("AutoCalculateNumCircuits", m_AutoCalculateNumCircuits)
            m_EqualizeCircuits = s.ReadBoolean("EqualizeCircuits", m_EqualizeCircuits)
            m_SmoothPolygon = s.ReadBoolean("SmoothPolygon", m_SmoothPolygon)
            m_StraightenPolygon = s.ReadBoolean("StraightenPolygon", m_StraightenPolygon)
            m_RotationCount = s.ReadInteger("RotationCount", m_RotationCount)
            m_Mirrored = s.ReadBoolean("Mirrored", m_Mirrored)
            m_FillReversed = s.ReadBoolean("FillReversed", m_FillReversed)
            m_UserTargetLength = s.ReadDouble("UserTargetLength", m_UserTargetLength)
            m_IsOuterBandSpacingEnabled = s.ReadBoolean("IsOuterBandSpacingEnabled", m_IsOuterBandSpacingEnabled)
            m_OuterBandSpacing = s.ReadDouble("OuterBandSpacing", m_OuterBandSpacing)
            m_OuterBandWidth = s.ReadDouble("OuterBandWidth", m_OuterBandWidth)
            ' CType does not check the number against the enum's members, so an integer matching
            ' no member is still assigned.
            m_AngularDirection = CType(s.ReadInteger("AngularDirection", CInt(m_AngularDirection)), CircuitAngularDirection)
            m_OffsetFromWalls = s.ReadDouble("OffsetFromWalls", m_OffsetFromWalls)
        End Sub

    End Class

End Namespace
