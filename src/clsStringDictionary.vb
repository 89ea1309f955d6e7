''' <summary>
''' Extension of dictionary from collections.dictionarybase for simge string parameters
''' </summary>
''' <remarks></remarks>
Public Class clsStringDictionary
    Inherits System.Collections.DictionaryBase

    'Cool! Collectioinsbase object has Dictionary property to access inherited methods
    Public Default Property Item(ByVal key As String) As String
        Get
            ' A missing key yields Nothing rather than an exception.
            Return CStr(Dictionary(key))
        End Get
        Set(ByVal Value As String)
            ' Adds or overwrites, unlike Add, which throws on a duplicate key.
            Dictionary(key) = Value
        End Set
    End Property
    Public ReadOnly Property Keys() As System.Collections.ICollection
        Get
            Return Dictionary.Keys
        End Get
    End Property
    Public ReadOnly Property Values() As System.Collections.ICollection
        Get
            Return Dictionary.Values
        End Get
    End Property

    ''' <summary>
    ''' Adds value to dictionary; fires error if not unique
    ''' </summary>
    ''' <param name="key"></param>
    ''' <param name="value"></param>
    ''' <remarks></remarks>
    Public Sub Add(ByVal key As String, ByVal value As String)
        ' Keys compare case-sensitively; a duplicate raises ArgumentException.
        Dictionary.Add(key, value)
    End Sub
    ''' <summary>
    ''' Checks whether key is present
    ''' </summary>
    ''' <param name="key"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Contains(ByVal key As String) As Boolean
        Return Dictionary.Contains(key)
    End Function
    ''' <summary>
    ''' Removes value from dictionary; fires error if key not present
    ''' </summary>
    ''' <param name="key"></param>
    ''' <remarks></remarks>
    Public Sub Remove(ByVal key As String)
        ' A key that is not present is ignored.
        Dictionary.Remove(key)
    End Sub

End Class
