' Stand-in for the Masked Edit ActiveX control (AxMSMask.AxMaskEdBox): a masked text box whose
' text is read as CtlText.
Option Strict On
Imports System.Windows.Forms

Namespace Global.AxMSMask

    Public Class AxMaskEdBox
        Inherits MaskedTextBox
        Implements System.ComponentModel.ISupportInitialize

        Public OcxState As AxHost.State

        Public Property CtlText As String
            Get
                Return Text
            End Get
            Set(ByVal value As String)
                Text = value
            End Set
        End Property

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
