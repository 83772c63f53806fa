' Checks that the TableBuilderBase helpers turn a view class's browsable properties into table
' fields. Display names that repeat are told apart by category, and footnotes carry over. A stored
' comma list then picks fields in its own order. ProbeBuilder builds OptionalFields by reflection
' over ProbeView and reads values back through GetPropertyValue on a fresh ProbeView.
Imports System.ComponentModel
Imports Belderio.CAD.Application

Namespace Application

    Public Class TableBuilderTests

        ''' <summary>
        ''' Both loads share the display name "Load", so the field names can only differ through
        ''' their categories; Hidden is marked not browsable.
        ''' </summary>
        Public Class ProbeView
            <DisplayName("Load"), Category("Heating"), Footnote("At design conditions.")>
            Public ReadOnly Property HeatLoad As String = "1,200"
            <DisplayName("Load"), Category("Cooling")>
            Public ReadOnly Property CoolLoad As String = "800"
            <Browsable(False)>
            Public ReadOnly Property Hidden As String = "x"
        End Class

        Private Class ProbeBuilder
            Inherits TableBuilderBase
            Public Overrides ReadOnly Property TableID As String
                Get
                    Return "PROBE"
                End Get
            End Property
            Public Overrides Function SetUpDefaultFields(drawing As Belderio.CAD.Document.CADDrawing) As TableFieldCollection
                Return New TableFieldCollection
            End Function
            Public Overrides ReadOnly Property OptionalFields As TableFieldCollection
                Get
                    Dim fields As New TableFieldCollection
                    ' GetPropertyBrowsable filters out Hidden. Each field ID is the property name
                    ' upper-cased, for example HEATLOAD.
                    For Each p In GetType(ProbeView).GetProperties().Where(Function(i) GetPropertyBrowsable(i))
                        fields.Add(p.Name.ToUpper(), GetPropertyDisplayName(p), GetPropertyCategory(p)).Footnote = GetPropFootnote(p)
                    Next
                    PostProcessFieldNames(fields)
                    Return fields
                End Get
            End Property
            Public Overrides Function GenerateTable(drawing As Belderio.CAD.Document.CADDrawing, configData As Belderio.CAD.Document.DrawingEntities.TableConfigData) As Belderio.CAD.Document.DrawingEntities.Table
                Return New Belderio.CAD.Document.DrawingEntities.Table
            End Function
            Public Function Value(field As TableField) As Object
                Return GetPropertyValue(New ProbeView, field)
            End Function
        End Class

        <Fact>
        Public Sub Columns_come_from_the_views_properties_and_a_stored_list_picks_them_in_its_order()
            Dim builder As New ProbeBuilder
            Dim fields = builder.OptionalFields
            Assert.Equal({"HEATLOAD", "COOLLOAD"}, fields.Select(Function(f) f.ID))
            Assert.Equal({"Load (Heating)", "Load (Cooling)"}, fields.Select(Function(f) f.Name))
            ' Lower-case "heatload" finds the field with ID HEATLOAD.
            Assert.Equal("At design conditions.", fields("heatload").Footnote)

            ' The list yields "COOLLOAD,HEATLOAD": the space is trimmed, the unknown "missing" is
            ' dropped, and the repeated COOLLOAD is kept once, at its first place.
            Dim chosen = fields.GetListFromString("COOLLOAD, missing,HEATLOAD,COOLLOAD")
            Assert.Equal("COOLLOAD,HEATLOAD", chosen.ToListString())
            Assert.Equal("800", builder.Value(chosen(0)))
            ' A field whose ID matches no property of ProbeView yields an empty string rather than
            ' an error.
            Assert.Equal("", builder.Value(New TableField("NOPE", "No")))
        End Sub

    End Class

End Namespace
