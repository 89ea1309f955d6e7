Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Answers the modal dialogs that the program's code opens in a test: a message box with the next
''' queued answer (else its first button), a file dialog with the next queued file name, and any
''' other form with the test's own handler. The text of each message box is kept.
''' </summary>
Public Class DialogAnswerer
    Implements IDisposable

    Private WithEvents tmrWatch As New Timer With {.Interval = 50}
    Public ReadOnly Messages As New List(Of String)
    Public ReadOnly Answers As New Queue(Of String)
    ''' <summary>The type names of the forms seen shown.</summary>
    Public ReadOnly Seen As New HashSet(Of String)
    ''' <summary>The forms any answerer saw shown since the test began.</summary>
    Friend Shared ReadOnly FormsShown As New List(Of Form)
    Public OnForm As Func(Of Form, Boolean)
    Private ReadOnly lstHandled As New List(Of Form)
    Private ReadOnly lstActive As New List(Of Form)

    Public Sub New(ParamArray strAnswers As String())
        For Each strAnswer As String In strAnswers
            Answers.Enqueue(strAnswer)
        Next
        tmrWatch.Start()
    End Sub

    ' The answers run after the tick, from the message loop: a timer does not tick again while
    ' its handler waits in a modal dialog.
    Private Sub tmrWatch_Tick(sender As Object, e As EventArgs) Handles tmrWatch.Tick
        ' A form shown again, as a default instance is, is answered again.
        lstHandled.RemoveAll(Function(f) Not f.Visible)
        lstActive.RemoveAll(Function(f) Not f.Visible)
        For Each frm As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If Not frm.Visible OrElse lstHandled.Contains(frm) OrElse lstActive.Contains(frm) Then Continue For
            Dim typForm As Type = frm.GetType()
            Seen.Add(typForm.Name)
            If Not FormsShown.Contains(frm) Then FormsShown.Add(frm)
            Dim frmAnswered As Form = frm
            If typForm.Name = "MessageBoxForm" Then
                lstHandled.Add(frm)
                Messages.Add(CStr(typForm.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(frm)))
                Dim strButton As String = If(Answers.Count > 0, Answers.Dequeue(), Nothing)
                Dim btn As Button = AllControls(frm).OfType(Of Button)().First(Function(b) strButton Is Nothing OrElse b.Text.Replace("&", "") = strButton)
                frm.BeginInvoke(New MethodInvoker(AddressOf btn.PerformClick))
            ElseIf typForm.Name = "DialogForm" Then
                ' A file dialog that refuses the name stays open and takes the next answer.
                Dim strFile As String = Answers.Dequeue()
                Dim lstControls As List(Of Control) = AllControls(frm)
                Dim btn As Button
                If strFile Is Nothing Then
                    btn = lstControls.OfType(Of Button)().First(Function(b) b.Text = "Cancel")
                Else
                    lstControls.OfType(Of ComboBox)().First(Function(c) c.Name = "" AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = strFile
                    btn = lstControls.OfType(Of Button)().First(Function(b) b.Text.Replace("&", "") = "Open" OrElse b.Text.Replace("&", "") = "Save")
                End If
                lstActive.Add(frm)
                frm.BeginInvoke(New MethodInvoker(Sub()
                                                      btn.PerformClick()
                                                      lstActive.Remove(frmAnswered)
                                                  End Sub))
            ElseIf OnForm IsNot Nothing AndAlso frm.Modal Then
                lstActive.Add(frm)
                frm.BeginInvoke(New MethodInvoker(Sub()
                                                      If OnForm(frmAnswered) Then lstHandled.Add(frmAnswered)
                                                      lstActive.Remove(frmAnswered)
                                                  End Sub))
            End If
        Next
    End Sub

    Private Shared Function AllControls(ctl As Control) As List(Of Control)
        Dim lst As New List(Of Control)
        For Each c As Control In ctl.Controls
            lst.Add(c)
            lst.AddRange(AllControls(c))
        Next
        Return lst
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        tmrWatch.Dispose()
    End Sub
End Class

''' <summary>
''' A test class whose tests show the program's forms: each test disposes those it showed, since
''' Mono's finalizer fails on a form still owned by another when the test run ends.
''' </summary>
Public MustInherit Class FormsTest
    Implements IDisposable

    Public Overridable Sub Dispose() Implements IDisposable.Dispose
        For Each frm As Form In Enumerable.Reverse(DialogAnswerer.FormsShown.ToList())
            frm.Dispose()
        Next
        DialogAnswerer.FormsShown.Clear()
    End Sub
End Class
