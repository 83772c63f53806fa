' A marker attribute that holds no data and can be applied once to a class or structure.
Imports Belderio.LoopCAD
Namespace Global.IntelliLock

    ''' <summary>
    ''' Derived types do not inherit the mark.
    ''' </summary>
    <AttributeUsage(AttributeTargets.Class Or AttributeTargets.Struct, AllowMultiple:=False, Inherited:=False)>
    Friend NotInheritable Class DialogBoxAttribute
        Inherits Attribute

        Public Sub New()
        End Sub
    End Class
End Namespace
