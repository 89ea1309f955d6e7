''' <summary>
''' A dictionary with String keys and Object values built on DictionaryBase; each member forwards to
''' the inherited Dictionary collection.
''' </summary>
Public Class clsDictionary
    Inherits System.Collections.DictionaryBase

    Default Property Item(ByVal key As String) As Object
        Get
            Return Dictionary.Item(key)
        End Get
        Set(ByVal Value As Object)
            ' Setting a key that is not yet present adds it, and setting an existing key replaces
            ' its value.
            Dictionary.Item(key) = Value
        End Set
    End Property

    ReadOnly Property Keys() As ICollection
        Get
            Return Dictionary.Keys
        End Get
    End Property

    ReadOnly Property Values() As ICollection
        Get
            Return Dictionary.Values
        End Get
    End Property

    Sub Add(ByVal key As String, ByVal value As Object)
        ' Unlike the Item setter, Add throws if the key is already present.
        Dictionary.Add(key, value)
    End Sub

    Function Contains(ByVal key As String) As Boolean
        Return Dictionary.Contains(key)
    End Function

    Sub Remove(ByVal key As String)
        Dictionary.Remove(key)
    End Sub

End Class
