' Declares the state and child controls of a Windows Forms user control that shows a picture next
' to its record fields (title, description, date, place, id) and a list of persons. It exposes
' cancel and apply events, and imports SHGetFileInfo from shell32 with flag constants for fetching
' shell icons. Private fields hold the album row, the table of names in the picture, a file list
' for the several-files case, and the mouse, drag and rectangle state for placing a pointer image
' over the photo.
#Region "Options"

Option Explicit On
Option Strict Off

#End Region
#Region "Imports"

Imports System.Data.OleDb
Imports System.Data.SqlClient

#End Region
#Region "FileRecord"

Partial Public Class ctrFileRecord
    Inherits System.Windows.Forms.UserControl

#Region "Top"

#Region "Events And WIN API Declarations"
    Public Event CancelClicked As CancelClickedEventHandler
    Public Event ApplyClicked As ApplyClickedEventHandler

    ''' <summary>
    ''' The result comes back through the ByRef SHFILEINFO structure, so cbFileInfo must give that
    ''' structure's size; uFlags combines the constants below.
    ''' </summary>
    Private Declare Function SHGetFileInfo Lib "shell32.dll" Alias "SHGetFileInfo" (ByVal pszPath As String, ByVal dwFileAttributes As Integer, ByRef psfi As SHFILEINFO, ByVal cbFileInfo As Integer, ByVal uFlags As Integer) As IntPtr

    ''' <summary>
    ''' SHGFI_ICON asks for an icon handle, and the size flag picks which one: SHGFI_ICON Or
    ''' SHGFI_SMALLICON gives &amp;H101, while Or SHGFI_LARGEICON (zero) leaves &amp;H100.
    ''' </summary>
    Private Const SHGFI_ICON = &H100
    Private Const SHGFI_LARGEICON = &H0
    Private Const SHGFI_SMALLICON = &H1
    Private Const SHGFI_SHELLICONSIZE = &H4

#End Region

#Region "Private Declarations"

    Private blnInputEnabled As Boolean

    Private drAlbum As DataRow
    Private dtNamesInPicture As DataTable

    Private blnMultipleFiles As Boolean

    Private strFileList() As String

    Private intFileType As Integer
    Private strLocalFilename As String

    Private intPrevPersInPicListIndex As Integer
    Private strPictureFName As String
    Private sngImageStretchFactor As Single = 1     'no picture shown (clips, several files): marks are not scaled
    Private blnEditName As Boolean
    Private blnNewName As Boolean
    Private strEncodedDate As String
    Private intNameListSavedIndex As Integer

    Private imgThumb As System.Drawing.Image
    Private sngFrame As Single

    Private strNewNameHint As String
    Private Const strEditNameHint As String = "Edit the name here:"

    'Name Pointer
    Private Const intOrigPointerWidth As Integer = 29
    ''' <summary>
    ''' Fixed 29 by 37 pixel size for the name pointer.
    ''' </summary>
    Private Const intOrigPointerHeight As Integer = 37
    Private blnWantPointer As Boolean
    ''' <summary>
    ''' Runs during construction, so if arrow.gif is missing from strGraphicsDir, FileMode.Open
    ''' throws and the control cannot be created.
    ''' </summary>
    Private imgPointer As System.Drawing.Image = Image.FromStream(New IO.FileStream(strGraphicsDir & "\arrow.gif", IO.FileMode.Open, IO.FileAccess.Read))   'the arrow that marks a person
    Private sngMouseX As Single
    Private sngMouseY As Single
    Private sngMouseXOffset As Single
    Private sngMouseYOffset As Single
    Private blnRectangleOn As Boolean
    Private ptDragStart As System.Drawing.Point
    Private rectInitRect As System.Drawing.Rectangle
    Private Const intBordWidth As Short = 3
    Private blnDragStarted As Boolean
    Private recPointer As System.Drawing.Rectangle
    Private recInitRect As System.Drawing.Rectangle
    Private intStretchDir As Integer

#End Region

#End Region

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit Dispose call; components stays
        ' Nothing when the designer added none.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base call runs in both cases so the underlying control releases its own resources.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declared WithEvents so handler methods elsewhere in the partial class can attach with
    ''' Handles clauses.
    ''' </summary>
    Friend WithEvents lvPersonsHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents lvPersonsHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents lvPersonsHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents lvPersonsHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents fraPicFrame As System.Windows.Forms.GroupBox
    Public WithEvents fraImgContainer As System.Windows.Forms.Panel
    Public WithEvents picPhoto As System.Windows.Forms.PictureBox
    Public WithEvents fraPicFile As System.Windows.Forms.Panel
    Public WithEvents cmdPictureTools As System.Windows.Forms.Button
    Public WithEvents lblPicFile As System.Windows.Forms.Label
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Public WithEvents fraPicRec As System.Windows.Forms.GroupBox
    Public WithEvents tabPicRec As System.Windows.Forms.TabControl
    Public WithEvents _tabPicRec_TabPage0 As System.Windows.Forms.TabPage
    Friend WithEvents dcbPlace As System.Windows.Forms.ComboBox
    Public WithEvents lblDate As System.Windows.Forms.Label
    Public WithEvents lblPlace As System.Windows.Forms.Label
    Public WithEvents lblTitle As System.Windows.Forms.Label
    Public WithEvents lblDescription As System.Windows.Forms.Label
    Public WithEvents lblPicIdLabel As System.Windows.Forms.Label
    Public WithEvents lblPicId As System.Windows.Forms.Label
    Public WithEvents cmdSelectDate As System.Windows.Forms.Button
    Public WithEvents txtTitle As System.Windows.Forms.TextBox
    Public WithEvents txtDescription As System.Windows.Forms.TextBox
    Public WithEvents txtDateString As System.Windows.Forms.TextBox
    Public WithEvents _tabPicRec_TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents lvPersons As System.Windows.Forms.ListView
End Class

#End Region
