Namespace Belderio.Library

    ''' <summary>
    ''' An object that can write its state into a <see cref="Storage"/> and read it back.
    ''' A class implementing it needs a public constructor without parameters, so that
    ''' <see cref="Storage.ReadObject"/> can create it again from its saved form.
    ''' </summary>
    Public Interface IObjectState

        ''' <summary>
        ''' Returns a new storage holding the object's state.
        ''' </summary>
        Function SaveState() As Storage

        ''' <summary>
        ''' Sets the object's state from a storage written by SaveState.
        ''' </summary>
        Sub RestoreState(storage As Storage)

    End Interface

End Namespace
