' An immutable record of one fact: record id, event date, event place and, optionally, a string
' item, label and items-table name. Values are set only through the constructors and are read back
' through read-only properties. Any field that the chosen constructor does not take stays Nothing.
Option Strict

Public Class clsFact
    ''' <summary>
    ''' Dates and places are kept as given strings; nothing here parses or checks them.
    ''' </summary>
    Dim intRecId As Integer
    Dim strEventDate As String
    Dim strEventPlace As String
    Dim strStringItem As String
    Dim strLabel As String
    Dim strItemsTable As String

    ''' <summary>
    ''' Leaves StringItem, Label and ItemsTable as Nothing.
    ''' </summary>
    Public Sub New(ByVal RecId As Integer, ByVal EventDate As String, ByVal EventPlace As String)
        intRecId = RecId
        strEventDate = EventDate
        strEventPlace = EventPlace
    End Sub

    ''' <summary>
    ''' Leaves Label and ItemsTable as Nothing.
    ''' </summary>
    Public Sub New(ByVal RecId As Integer, ByVal EventDate As String, ByVal EventPlace As String, ByVal StringItem As String)
        intRecId = RecId
        strEventDate = EventDate
        strEventPlace = EventPlace
        strStringItem = StringItem
    End Sub

    Public Sub New(ByVal RecId As Integer, ByVal EventDate As String, ByVal EventPlace As String, ByVal StringItem As String, _
                    ByVal Label As String, ByVal ItemsTable As String)
        intRecId = RecId
        strEventDate = EventDate
        strEventPlace = EventPlace
        strStringItem = StringItem
        strLabel = Label
        strItemsTable = ItemsTable
    End Sub

    Public ReadOnly Property RecId() As Integer
        Get
            Return intRecId
        End Get
    End Property

    Public ReadOnly Property EventDate() As String
        Get
            Return strEventDate
        End Get
    End Property

    Public ReadOnly Property EventPlace() As String
        Get
            Return strEventPlace
        End Get
    End Property

    Public ReadOnly Property StringItem() As String
        Get
            Return strStringItem
        End Get
    End Property

    Public ReadOnly Property Label() As String
        Get
            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' Non-Nothing only when the six-argument constructor was used.
    ''' </summary>
    Public ReadOnly Property ItemsTable() As String
        Get
            Return strItemsTable
        End Get
    End Property
End Class
