' Builds a spouse's after-name text and fact dictionary by combining the individual's own facts
' with the events of one family. The constructor loads that family's FamEvents rows once, then
' walks the SelectedItemsTable rows. IndiEvents and Fam2Child items copy matching facts from the
' base PersInfo, and FamEvents items filter the family events by fact and format date and place
' with the row's surrounding text. Facts are stored per DbId through AddNonUnique, and text pieces
' are joined with single spaces.
Imports System.Data
Imports System.Data.OleDb


''' <summary>
''' Handles persinfo for spouse rows in dgSpouses; inherits and extends clsIndiInfo
''' </summary>
''' <remarks>
''' <ul><li>Add events or facts from fam-record</li></ul>
''' </remarks>
Public Class clsSpouseInfo
    Inherits clsIndiInfo
    ''' <summary>
    ''' Starts empty so the first appended piece gets no leading space.
    ''' </summary>
    Private strAfterName As String = ""
    ''' <summary>
    ''' Separate from the base dictionary, which is still read through MyBase.PersInfo while this
    ''' one is being filled.
    ''' </summary>
    Private dicPersInfo As NUKDictionary

    Sub New(ByVal intSpouseId As Integer, _
            ByVal intFamId As Integer, _
            ByVal strSetupName As String)
        ' Runs first because MyBase.PersInfo is read below for the individual's known facts.
        MyBase.new(intSpouseId, strSetupName)

        Dim sSql As String
        Dim dadFamEvents As OleDbDataAdapter
        Dim dcmFamEvents As OleDbCommand
        Dim dstFamEvents As DataSet
        Dim dtbFamEvents As DataTable
        Dim dvwFamEvents As DataView

        'Family events are selected by FamId
        sSql = "SELECT RecId, Fact, Trim(EventDate) AS EventDate, " & _
               "Trim(EventPlace) AS EventPlace " & _
               "FROM FamEvents WHERE FamEvents.Id = @FamId "

        dcmFamEvents = New OleDbCommand(sSql, cnnFamily)
        dcmFamEvents.Parameters.Add("@FamId", intFamId)
        dstFamEvents = New DataSet
        dadFamEvents = New OleDbDataAdapter

        dadFamEvents.SelectCommand = dcmFamEvents
        dadFamEvents.Fill(dstFamEvents, "famevents")
        dtbFamEvents = dstFamEvents.Tables("famevents")
        dvwFamEvents = New DataView
        ' The view's RowFilter is replaced for each selected FamEvents item below.
        dvwFamEvents.Table = dtbFamEvents

        '########################################################
        'build dictionary of persinfo events
        '########################################################
        dicPersInfo = New NUKDictionary

        Dim dtbSel As DataTable
        dtbSel = SelectedItemsTable

        Dim drow As DataRow
        Dim intDbId As Integer
        Dim strItemsTable As String
        Dim achrItemValue() As Object
        Dim i As Integer
        Dim objFact As clsFact

        Dim drowv As DataRowView
        Dim j As Integer
        Dim strEventDate As String
        Dim strNewText As String
        Dim strEventPlace As String

        For Each drow In dtbSel.Rows
            strItemsTable = Trim(CType(drow("ItemsTable"), String))
            intDbId = CInt(drow("DbId"))
            'Facts already known for the individual
            achrItemValue = MyBase.PersInfo.Matches(intDbId)

            ' Matches returns Nothing when the DbId has no _000 entry, so items without known
            ' facts are skipped.
            If (strItemsTable = "IndiEvents" _
                Or strItemsTable = "Fam2Child") _
                And Not (achrItemValue Is Nothing) Then

                For i = 0 To achrItemValue.Length - 1
                    If strAfterName <> "" Then
                        strAfterName = strAfterName & " "
                    End If
                    objFact = CType(achrItemValue(i), clsFact)
                    ' Each copied fact adds its StringItem to the text and is stored again under
                    ' the same DbId.
                    strAfterName = strAfterName & objFact.StringItem
                    dicPersInfo.AddNonUnique(intDbId, objFact)
                Next
            ElseIf strItemsTable = "FamEvents" Then

                ' Each FamEvents item replaces the filter, so the loop sees only this family's
                ' events with the item's Fact.
                dvwFamEvents.RowFilter = "Fact = " & drow("Fact")
                For j = 0 To dvwFamEvents.Count - 1
                    drowv = dvwFamEvents.Item(j)
                    strEventDate = ""
                    strEventPlace = ""
                    ' A null date or place leaves an empty string, and a date is passed through
                    ' TranslateDate first.
                    If Not IsDBNull(drowv("EventDate")) Then
                        strEventDate = TranslateDate(CStr(drowv("EventDate")))
                    End If
                    If Not IsDBNull(drowv("EventPlace")) Then
                        strEventPlace = CStr(drowv("EventPlace"))
                    End If

                    ' Reset per event; a fact is still stored when both date and place are empty,
                    ' but then with empty text and nothing added to strAfterName.
                    strNewText = ""

                    'Only bother if there is any revealing info
                    If strEventDate <> "" Or strEventPlace <> "" Then
                        strNewText = Trim(CStr(drow("BeforeItem")))
                        If strEventDate <> "" Then
                            strNewText = strNewText & " " & strEventDate
                        End If
                        If strEventPlace <> "" Then
                            strNewText = strNewText & " " & _
                                         Trim(CStr(drow("BeforePlace"))) & _
                                         " " & strEventPlace
                        End If
                        ' AfterItem is appended with no space. For example, BeforeItem "m.", date
                        ' "1900", BeforePlace "in", place "Paris" and AfterItem "" give "m. 1900
                        ' in Paris".
                        strNewText = strNewText & Trim(CStr(drow("AfterItem")))

                        'If this time this is not the first entry
                        'separate div param with space
                        If strAfterName <> "" Then
                            strAfterName = strAfterName & " "
                        End If
                        strAfterName = strAfterName & strNewText

                    End If
                    'Write results into dictionary
                    dicPersInfo.AddNonUnique(intDbId, _
                                             New clsFact( _
                                                        CInt(drowv("RecId")), _
                                                        strEventDate, _
                                                        strEventPlace, _
                                                        strNewText, _
                                                        Trim(CStr(drow("Label"))), _
                                                        "FamEvents"))

                Next j
            End If

        Next drow
    End Sub
    ''' <summary>
    ''' Returns afterName info for spouse based on family events
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides ReadOnly Property AfterName() As String
        Get
            Return strAfterName
        End Get
    End Property
    ''' <summary>
    ''' Returns the spouse dictionary, so callers see only facts of the selected items, not every
    ''' base fact.
    ''' </summary>
    Public Overrides ReadOnly Property PersInfo() As NUKDictionary
        Get
            Return dicPersInfo
        End Get

    End Property


End Class
