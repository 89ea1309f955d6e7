' Stand-in for Microsoft.VisualBasic.Compatibility.VB6 (the VB6 upgrade-support library, which
' Mono does not ship): the Support functions and the control arrays that the program calls.
Option Strict On
Imports System.ComponentModel
Imports System.Windows.Forms

Namespace Global.Microsoft.VisualBasic.Compatibility.VB6

    Public Enum FormShowConstants
        Modeless = 0
        Modal = 1
    End Enum

    Public Module Support
        ' VB6 measured forms in twips: 1440 to the inch.
        Private Function TwipsPerPixel() As Double
            Using g As System.Drawing.Graphics = System.Drawing.Graphics.FromHwnd(IntPtr.Zero)
                Return 1440 / g.DpiX
            End Using
        End Function

        Public Sub ShowForm(ByVal Form As Form, Optional ByVal Modal As Integer = 0, Optional ByVal OwnerForm As Object = Nothing)
            If Modal = FormShowConstants.Modal Then
                Form.ShowDialog(TryCast(OwnerForm, IWin32Window))
            Else
                Form.Show(TryCast(OwnerForm, IWin32Window))
            End If
        End Sub

        Public Function FontChangeItalic(ByVal CurrentFont As System.Drawing.Font, ByVal Italic As Boolean) As System.Drawing.Font
            Dim style As System.Drawing.FontStyle = CurrentFont.Style And Not System.Drawing.FontStyle.Italic
            If Italic Then style = style Or System.Drawing.FontStyle.Italic
            Return New System.Drawing.Font(CurrentFont, style)
        End Function

        Public Function TwipsToPixelsX(ByVal X As Double) As Double
            Return X / TwipsPerPixel()
        End Function

        Public Function PixelsToTwipsX(ByVal X As Double) As Double
            Return X * TwipsPerPixel()
        End Function

        ''' <summary>
        ''' The library's Support.Format also takes first-day-of-week and first-week-of-year
        ''' arguments. This stub has neither and hands the expression and style straight to
        ''' Strings.Format.
        ''' </summary>
        Public Function Format(ByVal Expression As Object, Optional ByVal Style As String = "") As String
            Return Strings.Format(Expression, Style)
        End Function

        Public Function GetPath() As String
            Return System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location)
        End Function

        ' The program carries no Win32 string table, so every identifier is missing, as in VB6.
        Public Function LoadResString(ByVal ID As Integer) As String
            Throw New ArgumentException("Resource with identifier '" & ID & "' not found")
        End Function
    End Module

    Public MustInherit Class BaseControlArray(Of T As Control)
        Inherits Component
        Implements ISupportInitialize

        Private ReadOnly m_Controls As New Dictionary(Of Short, T)

        Public Sub New(ByVal Container As IContainer)
            If Container IsNot Nothing Then Container.Add(Me)
        End Sub

        Public Overridable Sub SetIndex(ByVal o As T, ByVal Index As Short)
            m_Controls(Index) = o
        End Sub

        Public Function GetIndex(ByVal o As T) As Short
            For Each kv As KeyValuePair(Of Short, T) In m_Controls
                If kv.Value Is o Then Return kv.Key
            Next
            Return -1
        End Function

        Default Public ReadOnly Property Item(ByVal Index As Short) As T
            Get
                Return m_Controls(Index)
            End Get
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class LabelArray
        Inherits BaseControlArray(Of Label)
        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub
    End Class

    Public Class ButtonArray
        Inherits BaseControlArray(Of Button)

        Public Event Click As EventHandler

        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub

        Public Overrides Sub SetIndex(ByVal o As Button, ByVal Index As Short)
            MyBase.SetIndex(o, Index)
            AddHandler o.Click, Sub(sender As Object, e As EventArgs) RaiseEvent Click(sender, e)
        End Sub
    End Class

    Public Class PanelArray
        Inherits BaseControlArray(Of Panel)
        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub
    End Class

    Public Class PictureBoxArray
        Inherits BaseControlArray(Of PictureBox)
        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub
    End Class

End Namespace
