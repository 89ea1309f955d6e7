' Hosts a stack of ToolPanel sections in a docked panel, with one section open and the others
' collapsed to their caption strips. Panels keeps the sections in creation order and drives every
' re-layout. add, View and Collapse clear the control collection and re-add the sections, because
' WinForms docks from the last control in the collection backward. A caption click calls View,
' which opens that section and raises PanelSelected with its title.
Namespace Toolbar
Public Class ToolPanelHost
    Inherits System.Windows.Forms.Panel

    Public Sub New()
        MyBase.New()
        Me.Dock = System.Windows.Forms.DockStyle.Right
        Me.Width = 200
        Me.BackColor = System.Drawing.SystemColors.Window
    End Sub

    Public Sub New(ByVal dock As System.Windows.Forms.DockStyle)
        MyBase.New()
        Me.Dock = dock
        Me.Width = 200
        Me.BackColor = System.Drawing.SystemColors.Window
    End Sub

    Public Sub New(ByVal dock As System.Windows.Forms.DockStyle, ByVal Width As Integer)
        MyBase.New()
        Me.Dock = dock
        Me.Width = Width
        Me.BackColor = System.Drawing.SystemColors.Window
    End Sub

    Public Event PanelSelected(ByVal sender As Object, ByVal e As PanelEventArgs)

    'Private Variables
    Private blnFreeze As Boolean
    Private Components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Sections in creation order. This order, not the control collection, decides where each
    ''' section stacks.
    ''' </summary>
    Private Panels As New System.Collections.ArrayList()


    Public ReadOnly Property count()
        Get
            Return Panels.Count
        End Get
    End Property

    Default Public ReadOnly Property item(ByVal index As Integer) As ToolPanel
        Get
            Return CType(Panels.Item(index), ToolPanel)
        End Get
    End Property

    Public Sub Remove(ByVal Title As String)
        Dim intIndex As Integer
        Dim objPanel As ToolPanel
        ' Loops over a copy so entries can be removed from Panels inside the loop. Matching
        ' ignores case, and every matching section is removed and disposed.
        For Each objPanel In Panels.ToArray()
            If objPanel.Title.ToLower = Title.ToLower Then
                intIndex = Panels.IndexOf(objPanel)
                Panels.Remove(objPanel)
                Me.Controls.Remove(objPanel)
                objPanel.Dispose()
                ' Opens the section just before the removed one: removing C from A, B, C opens B.
                ' Removing the first section opens none.
                If intIndex >= 1 Then Panels.Item(intIndex - 1).maximize()
            End If
        Next
    End Sub

    Private Sub MinimizeAll()
        Dim objPanel As ToolPanel
        For Each objPanel In Panels.ToArray()
            objPanel.Height = objPanel.captionHeight
            objPanel.Minimize(System.Windows.Forms.DockStyle.Top)
        Next
    End Sub

    Public Sub View(ByVal panel As ToolPanel)
        Dim arrTops As New System.Collections.ArrayList()
        Dim arrBots As New System.Collections.ArrayList()
        Dim max As ToolPanel
        Dim temp As ToolPanel
        Dim blnIsTops As Boolean = True

        ' While frozen, nothing is re-docked and PanelSelected is not raised.
        If blnFreeze Then Exit Sub  'CHANGED 3.20 - 3/25/2005

        ' Sections before the chosen one dock to the top and those after it to the bottom, because
        ' blnIsTops turns False at the chosen one.
        For Each temp In Panels.ToArray
            If temp Is panel Then
                max = temp
                max.Maximize()
                blnIsTops = False
            ElseIf blnIsTops Then
                temp.Minimize(System.Windows.Forms.DockStyle.Top)
                arrTops.Add(temp)
            Else
                temp.Minimize(System.Windows.Forms.DockStyle.Bottom)
                arrBots.Add(temp)
            End If
        Next

        ' With A, B, C, D and C chosen, the tops [A, B] are reversed to [B, A], so the collection
        ' becomes C, B, A, D. Docking from the end puts D at the bottom, A at the top, B under A,
        ' and C fills the rest.
        Me.Controls.Clear()
        arrTops.Reverse()
        Me.Controls.Add(max)
        For Each temp In arrTops.ToArray
            Me.Controls.Add(temp)
        Next
        For Each temp In arrBots.ToArray
            Me.Controls.Add(temp)
        Next

        OnPanelSelected(New PanelEventArgs(panel.Title))
    End Sub

    Public Function add(ByVal name As String) As ToolPanel
        ' Existing sections collapse first, and the new section, created with Fill docking, is
        ' appended last to Panels.
        MinimizeAll()
        Dim panel As Object

        panel = New ToolPanel(name, Me)
        Panels.Add(panel)

        Dim arr As New System.Collections.ArrayList()
        Dim temp As ToolPanel
        For Each temp In Panels.ToArray()
            arr.Add(temp)
        Next

        ' Reversing puts the newest section first in the collection, so docking from the end
        ' places the first-created section topmost.
        arr.Reverse()
        Me.Controls.Clear()
        Me.Controls.Add(panel)
        For Each temp In arr.ToArray()
            Me.Controls.Add(temp)
        Next
        Console.WriteLine("Panels: " & CStr(arr.Count))
        add = panel
    End Function

    Public ReadOnly Property PanelByTitle(ByVal strTitle As String) As ToolPanel
        Get
            Dim tmpPanel As ToolPanel
            For Each tmpPanel In Panels
                ' Matches case exactly, unlike Remove, and returns the first hit or Nothing.
                If tmpPanel.Title = strTitle Then Return tmpPanel
            Next
            Return Nothing
        End Get
    End Property


    Public Property Freeze() As Boolean
        Get
            Return blnFreeze
        End Get
        Set(ByVal Value As Boolean)
            blnFreeze = Value
        End Set
    End Property

    ''' <summary>
    ''' Collapses every section to the top in creation order, leaving none open.
    ''' </summary>
    Public Sub Collapse()
        Dim tmpPanel As ToolPanel
        Dim arrAll As New System.Collections.ArrayList()
        Dim blnIsTops As Boolean = True

        'Minimize all
        For Each tmpPanel In Panels.ToArray()
            tmpPanel.Minimize(System.Windows.Forms.DockStyle.Top)
            arrAll.Add(tmpPanel)
        Next
        Me.Controls.Clear()
        arrAll.Reverse()
        For Each tmpPanel In arrAll.ToArray()
            Me.Controls.Add(tmpPanel)
        Next

    End Sub

    ''' <summary>
    ''' Derived classes can override this to act before raising PanelSelected.
    ''' </summary>
    Protected Overridable Sub OnPanelSelected(ByVal e As PanelEventArgs)
        RaiseEvent PanelSelected(Me, e)
    End Sub

End Class

Public Class PanelEventArgs
    Inherits System.EventArgs

    Private strTitle As String
    Public Sub New(ByVal PanelTitle As String)
        MyBase.New()
        strTitle = PanelTitle
    End Sub
    Public ReadOnly Property PanelTitle() As String
        Get
            Return strTitle
        End Get
    End Property
End Class
End Namespace
