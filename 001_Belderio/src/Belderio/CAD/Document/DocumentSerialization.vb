' Supplies a serialization surrogate for any type that is not marked serializable and is not an
' interface, pointer or delegate. Such an object is written as every instance field of its class
' chain, except delegate fields, each keyed by declaring class and field name. On reading, the
' same fields are set on the object the formatter supplies. The selector keeps the next selector
' in the chain for the formatter to reach.
Imports System.Reflection
Imports System.Runtime.Serialization

Namespace Belderio.CAD.Document

    ''' <summary>
    ''' Lets the project file hold objects of classes not marked serializable (constructions, fluids
    ''' and measures of the other libraries): such an object is written as its instance fields and
    ''' read back by setting them on a new uninitialised object.
    ''' </summary>
    Friend Class FieldSurrogateSelector
        Implements ISurrogateSelector

        Private ReadOnly m_Surrogate As New FieldSurrogate
        Private m_Next As ISurrogateSelector

        Public Sub ChainSelector(ByVal selector As ISurrogateSelector) Implements ISurrogateSelector.ChainSelector
            m_Next = selector
        End Sub

        Public Function GetNextSelector() As ISurrogateSelector Implements ISurrogateSelector.GetNextSelector
            Return m_Next
        End Function

        Public Function GetSurrogate(ByVal type As Type, ByVal context As StreamingContext, ByRef selector As ISurrogateSelector) As ISerializationSurrogate Implements ISurrogateSelector.GetSurrogate
            ' These types get no surrogate from this selector, so the formatter handles them its
            ' own way; setting selector to Nothing reports that none was found here.
            If type.IsSerializable OrElse type.IsInterface OrElse type.IsPointer OrElse GetType([Delegate]).IsAssignableFrom(type) Then
                selector = Nothing
                Return Nothing
            End If
            ' One shared FieldSurrogate serves every other type; it keeps no per-object state.
            selector = Me
            Return m_Surrogate
        End Function

        Private Class FieldSurrogate
            Implements ISerializationSurrogate

            ''' <summary>
            ''' Walks from the object's type up to, but not including, Object. DeclaredOnly yields
            ''' each field once, at its declaring class. Delegate fields, such as event handlers,
            ''' are skipped and are not restored.
            ''' </summary>
            Private Shared Iterator Function Fields(ByVal t As Type) As IEnumerable(Of FieldInfo)
                Dim level = 0
                While t IsNot Nothing AndAlso t IsNot GetType(Object)
                    For Each f In t.GetFields(BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.DeclaredOnly)
                        If GetType([Delegate]).IsAssignableFrom(f.FieldType) Then Continue For
                        Yield f
                    Next
                    t = t.BaseType
                    level += 1
                End While
            End Function

            ''' <summary>
            ''' Prefixing the declaring class keeps same-named private fields apart, for example
            ''' Base.m_Name and Derived.m_Name.
            ''' </summary>
            Private Shared Function KeyOf(ByVal f As FieldInfo) As String
                Return f.DeclaringType.Name & "." & f.Name
            End Function

            Public Sub GetObjectData(ByVal obj As Object, ByVal info As SerializationInfo, ByVal context As StreamingContext) Implements ISerializationSurrogate.GetObjectData
                For Each f In Fields(obj.GetType())
                    info.AddValue(KeyOf(f), f.GetValue(obj), f.FieldType)
                Next
            End Sub

            ''' <summary>
            ''' Every non-delegate field is read back under the key GetObjectData wrote, so the
            ''' class layout must match the one that was saved.
            ''' </summary>
            Public Function SetObjectData(ByVal obj As Object, ByVal info As SerializationInfo, ByVal context As StreamingContext, ByVal selector As ISurrogateSelector) As Object Implements ISerializationSurrogate.SetObjectData
                For Each f In Fields(obj.GetType())
                    f.SetValue(obj, info.GetValue(KeyOf(f), f.FieldType))
                Next
                ' Returning obj keeps the formatter's own instance as the result.
                Return obj
            End Function

        End Class

    End Class

End Namespace
