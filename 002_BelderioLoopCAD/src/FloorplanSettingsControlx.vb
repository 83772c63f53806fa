''' <summary>
''' Declares a memberless class with no behavior, accessible only within its assembly.
''' </summary>
Friend Class FloorplanSettingsControlx

End Class
