Imports Belderio.Radiant
Imports Belderio.Radiant.GenericMaterials

Namespace Materials

    ''' <summary>
    ''' Fixed keys of the generic product data the add-on refers to by name.
    ''' </summary>
    Public Class Constants

        ''' <summary>Tube family IDs.</summary>
        Public Class TubeFamilies
            ''' <summary>The PEX family supply/return schedules default to.</summary>
            Public Const _BPEX As String = "BPEX"
        End Class

        ''' <summary>
        ''' The manifold models of the generic product data, read from it on each call (Nothing when
        ''' the data lacks the model).
        ''' </summary>
        Public Class ManifoldTypes

            Private Shared Function FindType(id As String) As ManifoldType
                Dim types = LoopCADData.Instance.ManifoldTypes
                If types.Contains(id) Then Return types(id)
                Return Nothing
            End Function

            ''' <summary>1" copper header.</summary>
            Public Shared ReadOnly Property __MANCOPPER_1 As ManifoldType
                Get
                    Return FindType("MANCOPPER_1")
                End Get
            End Property

            ''' <summary>1-1/2" copper header.</summary>
            Public Shared ReadOnly Property __MANCOPPER_1_12 As ManifoldType
                Get
                    Return FindType("MANCOPPER_1_12")
                End Get
            End Property

            ''' <summary>2" copper header.</summary>
            Public Shared ReadOnly Property __MANCOPPER_2 As ManifoldType
                Get
                    Return FindType("MANCOPPER_2")
                End Get
            End Property

            ''' <summary>Assembled panel manifold.</summary>
            Public Shared ReadOnly Property __MANASSEMBLEDPANEL As ManifoldType
                Get
                    Return FindType("MANASSEMBLEDPANEL")
                End Get
            End Property

            ''' <summary>Brass manifold with flow meters.</summary>
            Public Shared ReadOnly Property __MANBRASS As ManifoldType
                Get
                    Return FindType("MANBRASS")
                End Get
            End Property

            ''' <summary>Modular plastic manifold.</summary>
            Public Shared ReadOnly Property __MANMODULARPLASTIC As ManifoldType
                Get
                    Return FindType("MANMODULARPLASTIC")
                End Get
            End Property

            ''' <summary>Stainless steel manifold with flow meters.</summary>
            Public Shared ReadOnly Property __MANSTAINLESSSTEEL As ManifoldType
                Get
                    Return FindType("MANSTAINLESSSTEEL")
                End Get
            End Property

            ''' <summary>High flow manifold.</summary>
            Public Shared ReadOnly Property __MANHIFLOW As ManifoldType
                Get
                    Return FindType("MANHIFLOW")
                End Get
            End Property

        End Class

    End Class

End Namespace
