' Validates manifolds for generic projects, returning only the two limit checks: loop count and
' flow. Both rule objects are created on first access from LoopCADData.Instance.ManifoldTypes and
' then reused for every manifold.
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document.DesignValidation
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.Radiant.GenericMaterials
Imports Belderio.LoopCAD.DesignValidation.DesignErrors
Imports Belderio.LoopCAD.DesignValidation.DesignRules

Namespace DesignValidation
    Friend Class GenericProjectDesignValidator
        Inherits ProjectDesignValidator

        ''' <summary>
        ''' The returned collection holds only the errors produced by ValidateManifoldLimits.
        ''' </summary>
        Protected Overrides Function ValidateManifold(manifold As Manifold) As DesignErrorCollection
            Dim errors As DesignErrorCollection = MyBase.ValidateManifold(manifold)

            errors = New Belderio.CAD.Document.DesignValidation.DesignErrorCollection()

            errors.AddRange(ValidateManifoldLimits(manifold))

            Return errors
        End Function

        ''' <summary>
        ''' Circuit-count errors are added before flow errors. Flow is skipped for a manifold over
        ''' its loop limit, so that manifold yields only the circuit-count error.
        ''' </summary>
        Private Function ValidateManifoldLimits(manifold As Manifold) As DesignErrorCollection

            ''general checks
            Dim errors = New DesignErrorCollection

            '' Max circuits rule
            errors.AddRange(Me.MaxManifoldCircuits.Validate(manifold))

            '' Max flow per manifold
            errors.AddRange(Me.MaxManifoldFlow.Validate(manifold))


            Return errors
        End Function

#Region "QuotationDesignRules"

        ''' <summary>
        ''' The rule is created on the first call and cached in m_MaxManifoldCircuits. Later calls
        ''' reuse the instance and the collection reference it was given.
        ''' </summary>
        Public Overrides Function MaxManifoldCircuits() As MaxManifoldCircuitsRule
            If m_MaxManifoldCircuits Is Nothing Then
                m_MaxManifoldCircuits = New MaxManifoldCircuitsRule(LoopCADData.Instance.ManifoldTypes)
            End If
            Return m_MaxManifoldCircuits
        End Function
        Private m_MaxManifoldCircuits As MaxManifoldCircuitsRule

        ''' <summary>
        ''' Cached the same way as MaxManifoldCircuits.
        ''' </summary>
        Public Overrides Function MaxManifoldFlow() As MaxManifoldFlowRule
            If m_MaxManifoldFlow Is Nothing Then
                m_MaxManifoldFlow = New MaxManifoldFlowRule(LoopCADData.Instance.ManifoldTypes)
            End If
            Return m_MaxManifoldFlow
        End Function
        Private m_MaxManifoldFlow As MaxManifoldFlowRule

#End Region


    End Class

End Namespace
