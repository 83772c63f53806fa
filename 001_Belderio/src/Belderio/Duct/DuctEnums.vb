Imports System.ComponentModel

Namespace Belderio.Duct

    ''' <summary>
    ''' Which way air runs in a duct system.
    ''' </summary>
    Public Enum DuctFlowType
        <Description("Supply")> Supply = 0
        <Description("Return")> [Return] = 1
        <Description("Exhaust")> Exhaust = 2
    End Enum

    ''' <summary>
    ''' The cross-section of a duct. Circular and RoundDuct are other names of Round.
    ''' </summary>
    Public Enum DuctShape
        <Description("Round")> Round = 0
        <Description("Rectangular")> Rectangular = 1
        <Description("Round")> Circular = Round
        <Description("Round")> RoundDuct = Round
    End Enum

    ''' <summary>
    ''' How a duct is run.
    ''' </summary>
    Public Enum DuctType
        <Description("Hanging duct")> HangingDuct = 0
    End Enum

    ''' <summary>
    ''' What a duct is made of; it sets the wall roughness used for friction.
    ''' </summary>
    Public Enum DuctMaterial
        <Description("Spiral galvanized steel")> SpirialGalvanizedSteel = 0
    End Enum

End Namespace
