Public MustInherit Class BaseObject
    Implements ICloneable

    Protected Sub New()
    End Sub

    ''' <summary>
    ''' Derived types need a public parameterless constructor for Activator.CreateInstance. Only
    ''' public fields are copied, since GetFields() is called without binding flags.
    ''' </summary>
    Public Function Clone() As Object Implements ICloneable.Clone
        Dim newObject As Object
        Dim newFields() As System.Reflection.FieldInfo
        Dim oldFields() As System.Reflection.FieldInfo
        Dim copy As ICloneable
        Dim newType As Type
        Dim oldType As Type
        Dim dictionaryType As Type
        Dim oldEnumerable As IEnumerable
        Dim newList As IList
        Dim newDictionary As IDictionary
        Dim count As Integer
        Dim index As Integer
        Dim oldObject As Object
        Dim copyObject As ICloneable
        Dim copyEntry As DictionaryEntry
        Dim fieldCount As Integer
        Dim field As System.Reflection.FieldInfo

        'New Object creation
        newObject = Activator.CreateInstance(Me.GetType())
        ' Both field arrays come from the same type, so count stays equal to fieldCount and
        ' newFields(count) matches the field being read.
        newFields = newObject.GetType.GetFields()

        'Load Old Object
        oldFields = Me.GetType.GetFields()
        For fieldCount = 0 To oldFields.Length - 1
            field = oldFields(fieldCount)

            'Clone new Object
            oldType = field.FieldType.GetInterface("ICloneable", True)
            If Not oldType Is Nothing Then
                ' An ICloneable field that holds Nothing stays Nothing. Other fields are assigned
                ' as they are, so reference values end up shared.
                copy = DirectCast(field.GetValue(Me), ICloneable)
                newFields(count).SetValue(newObject, If(copy Is Nothing, Nothing, copy.Clone()))
            Else
                newFields(count).SetValue(newObject, field.GetValue(Me))
            End If

            'IEnumurable
            oldType = field.FieldType.GetInterface("IEnumerable", True)
            If Not oldType Is Nothing AndAlso field.GetValue(Me) IsNot Nothing Then
                oldEnumerable = DirectCast(field.GetValue(Me), IEnumerable)
                newType = newFields(count).FieldType.GetInterface("IList", True)

                ' A type implementing both IList and IDictionary is handled as a list.
                dictionaryType = newFields(count).FieldType.GetInterface("IDictionary", True)

                'Index = 0
                index = 0
                'Implements IList
                If Not newType Is Nothing Then
                    ' This is the value just stored in the new field above, either a clone or the
                    ' original's own list, which is then replaced by a copy of its own. An element
                    ' that is Nothing makes GetType throw.
                    newList = DirectCast(newFields(count).GetValue(newObject), IList)
                    If newList Is oldEnumerable Then
                        newList = DirectCast(Activator.CreateInstance(newFields(count).FieldType, oldEnumerable), IList)
                        newFields(count).SetValue(newObject, newList)
                    End If
                    For Each oldObject In oldEnumerable
                        newType = oldObject.GetType.GetInterface("ICloneable", True)
                        'Only clones objects implementing the ICloneable interface
                        If Not newType Is Nothing Then
                            copyObject = DirectCast(oldObject, ICloneable)
                            newList(index) = copyObject.Clone()
                        End If
                        'Index += 1
                        index += 1
                    Next
                ElseIf Not dictionaryType Is Nothing Then
                    'Implements IDictionary
                    newDictionary = DirectCast(newFields(count).GetValue(newObject), IDictionary)
                    If newDictionary Is oldEnumerable Then
                        newDictionary = DirectCast(Activator.CreateInstance(newFields(count).FieldType, oldEnumerable), IDictionary)
                        newFields(count).SetValue(newObject, newDictionary)
                    End If
                    'Index = 0
                    index = 0
                    ' The entries are read as DictionaryEntry through IDictionary. Keys are
                    ' reused, and only cloneable values are replaced.
                    For Each copyEntry In DirectCast(oldEnumerable, IDictionary)
                        newType = copyEntry.Value.GetType().GetInterface("ICloneable", True)
                        'Only clones key values implementing ICloneable interface
                        If Not newType Is Nothing Then
                            'Dictionary values
                            copyObject = DirectCast(copyEntry.Value, ICloneable)
                            'Copy arrives
                            newDictionary(copyEntry.Key) = copyObject.Clone()
                        End If
                        'Index += 1
                        index += 1
                    Next
                End If
            End If
            count += 1
        Next

        Return newObject
    End Function
End Class
