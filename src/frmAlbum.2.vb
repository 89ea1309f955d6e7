' Declares part of the album form's menus as public WithEvents MenuItem fields, so methods in any
' part of this partial class can bind to their events with Handles clauses.
#Region "Option Statements"
Option Strict Off
Option Explicit On 
Imports System.Drawing.Printing
Imports VB = Microsoft.VisualBasic
#End Region

Partial Public Class frmAlbum
    Inherits System.Windows.Forms.Form

    Public WithEvents mnuSeparatorBeforeToggleDetailThumbView As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' Being Public, these items can also be reached from outside the form, for example to enable,
    ''' check or hide them.
    ''' </summary>
    Public WithEvents mnuPicListThumbView As System.Windows.Forms.MenuItem
    Public WithEvents mnuPicList As System.Windows.Forms.MenuItem
    Public WithEvents mnuCreateWebPages As System.Windows.Forms.MenuItem
    Public WithEvents mnuViewMyWebPages As System.Windows.Forms.MenuItem
    Public WithEvents mnuWeb As System.Windows.Forms.MenuItem
    Public WithEvents mnuHelpHelp As System.Windows.Forms.MenuItem
    Public WithEvents mnuSeparatorBeforeAbout As System.Windows.Forms.MenuItem
    Public WithEvents mnuAbout As System.Windows.Forms.MenuItem
    Public WithEvents mnuHelp As System.Windows.Forms.MenuItem
    Public WithEvents mnuIndividuals As System.Windows.Forms.MenuItem
    Public WithEvents mnuIndex As System.Windows.Forms.MenuItem


End Class
