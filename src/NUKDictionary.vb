''' <summary>
''' Extension of collelections.dictionarybase tailored to I/O of genealogical data
''' </summary>
''' <remarks></remarks>
Public Class NUKDictionary
    Inherits System.Collections.DictionaryBase
    ''' <summary>
    ''' Each key has slots _000 to _999; key 42, slot 3 is stored as "0042_003".
    ''' </summary>
    Const MAXIDENTKEYS = 1000 '3 dig length of code 000 is longer than max
    'number of appended info values(999, which can be used for names resulting in max 1000 diff names)

    'Make New Dictionary extension tailored towards genealogical databases
    Public Default Property Item(ByVal InternalKey As String) As Object
        Get
            Return Dictionary(InternalKey)
        End Get
        Set(ByVal Value As Object)
            Dictionary(InternalKey) = Value
        End Set
    End Property
    ''' <summary>
    ''' Returns array of matches for key of list of unique values if only one is availabe and stores multiple matches into array
    ''' </summary>
    ''' <param name="key">Record id for gedcom info</param>
    ''' <value>Non unique object</value>
    ''' <returns>Array of objects</returns>
    ''' <remarks>
    ''' <ul><li>Priovides transparent access to unique or non unique faxt or occupation info for supposed key by modifying key</li>
    ''' <li>key + 000 is base for unique keys for add method and the the moflifier is incremented in muliples of 1000</li>
    ''' </ul>
    ''' </remarks>
    Public ReadOnly Property Matches(ByVal key As Integer) As Object()
        Get
            'Here is where the magic happens
            Dim aMatches() As Object
            Dim i As Integer
            ' Scanning stops at the first empty slot, so removing a middle slot with Remove hides
            ' all later ones.
            For i = 0 To MAXIDENTKEYS - 1
                Dim objFullKey As Object = _
                        Format(key, "0000") & "_" & Format(i, "000")
                If Dictionary.Contains(objFullKey) Then
                    ' Slots are read from 0 without gaps, so i is also the next array index.
                    ReDim Preserve aMatches(i)
                    aMatches(i) = Dictionary(objFullKey)
                Else
                    Exit For
                End If
            Next i
            ' Nothing when slot _000 is missing.
            If aMatches Is Nothing Then
                Return Nothing
            Else
                Return aMatches
            End If
        End Get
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
    Public Sub Add(ByVal key As Integer, ByVal value As Object)
        ' Stored under the boxed Integer, which differs from every string key, so Item, Contains
        ' and Matches do not find it.
        Dictionary.Add(key, value)
    End Sub
    ''' <summary>
    ''' Adds value to object, which has one or more unique values that are stored by a code consisting of the key + _000 to _999
    ''' </summary>
    ''' <param name="key"></param>
    ''' <param name="value"></param>
    ''' <remarks>
    ''' <ul><li>Uses hidden key to access possibly many items for one visible key</li>
    ''' <li>First into slot with zero</li>
    ''' <li>Then into next empty slot</li></ul>
    ''' </remarks>
    Public Sub AddNonUnique(ByVal key As Integer, ByVal value As Object)
        Dim i As Integer
        ' Fills the first free slot; when all 1000 are taken the value is dropped without error.
        For i = 0 To MAXIDENTKEYS - 1
            Dim objFullKey As Object = _
                    Format(key, "0000") & "_" & Format(i, "000")
            If Not Dictionary.Contains(objFullKey) Then
                Dictionary.Add(objFullKey, value)
                Exit For
            End If
        Next
    End Sub
    Public Function Contains(ByVal InternalKey As String) As Boolean
        Return Dictionary.Contains(InternalKey)
    End Function
    Public Function ContainsNonUnique(ByVal key As Integer) As Boolean
        ' Only slot _000 is checked.
        Return Dictionary.Contains(Format(key, "0000") & "_000")
    End Function
    Public Sub Remove(ByVal InternalKey As String)
        Dictionary.Remove(InternalKey)
    End Sub
    Public Sub RemoveNonUnique(ByVal key As Integer)

        Dim i As Integer
        ' Checks every slot without stopping at gaps, so all entries for the key go.
        For i = 0 To MAXIDENTKEYS - 1
            Dim objFullKey As Object = _
                    Format(key, "0000") & "_" & Format(i, "000")
            If Dictionary.Contains(objFullKey) Then
                Dictionary.Remove(objFullKey)
            End If

        Next

    End Sub
End Class
