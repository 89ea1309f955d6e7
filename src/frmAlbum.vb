' Declares the album form's controls and the state its event code shares. The controls are a
' table-of-contents data grid, a toolbar with an image list, menus, file dialogs, a thumbnail
' panel and a picture slice with a vertical scrollbar. OleDb adapters and datasets hold the album,
' place and names-in-picture data, and a DataView exposes the album rows. Further fields track
' thumbnail browsing and a rectangle that can be dragged or stretched with the mouse. Dispose
' releases the designer's component container before handing off to the base form.
Option Explicit On 

Imports System.Drawing.Imaging
Partial Public Class frmAlbum
	Inherits System.Windows.Forms.Form
#Region "Component Designer-generated code "	
	Friend WithEvents dtgTOC As System.Windows.Forms.DataGrid
	Friend WithEvents ilsAllIcons As System.Windows.Forms.ImageList
	Friend WithEvents tlbActions As System.Windows.Forms.ToolBar
	Friend WithEvents tbbNew As System.Windows.Forms.ToolBarButton
	Friend WithEvents tbbOpen As System.Windows.Forms.ToolBarButton
	Friend WithEvents tbbSepar1 As System.Windows.Forms.ToolBarButton
	Friend WithEvents tbbFirst As System.Windows.Forms.ToolBarButton
	Friend WithEvents tbbPrevious As System.Windows.Forms.ToolBarButton
	Friend WithEvents tbbFilterName As System.Windows.Forms.ToolBarButton
	Friend WithEvents tbbNext As System.Windows.Forms.ToolBarButton
	Friend WithEvents tbbLast As System.Windows.Forms.ToolBarButton
	Friend WithEvents tbbSepar2 As System.Windows.Forms.ToolBarButton
	Public WithEvents mnuFindPicRec As System.Windows.Forms.MenuItem
	Friend WithEvents tbbToggleThumbs As System.Windows.Forms.ToolBarButton
	Friend WithEvents tbbSepar3 As System.Windows.Forms.ToolBarButton
	Friend WithEvents tbbAddPicRec As System.Windows.Forms.ToolBarButton
	Public WithEvents mnuPicListQueries As System.Windows.Forms.MenuItem
	Friend WithEvents tbbEditPicRec As System.Windows.Forms.ToolBarButton
	Friend WithEvents tbbDelPicRec As System.Windows.Forms.ToolBarButton
    Friend WithEvents picThumb As System.Windows.Forms.PictureBox
	Friend WithEvents Splitter2 As System.Windows.Forms.Splitter
	Friend WithEvents dlgImageOpen As System.Windows.Forms.OpenFileDialog
	Friend WithEvents dlgFileOpenCreate As System.Windows.Forms.OpenFileDialog
	Friend WithEvents tbbImportGedcom As System.Windows.Forms.ToolBarButton
	Public WithEvents mnuSeparatorBeforePictureListQueries As System.Windows.Forms.MenuItem
	Public WithEvents mnuDelPicRec As System.Windows.Forms.MenuItem
	Public WithEvents mnuEditPicRec As System.Windows.Forms.MenuItem
	Public WithEvents mnuAddPicRec As System.Windows.Forms.MenuItem
	Friend WithEvents tbbCreateWebPages As System.Windows.Forms.ToolBarButton
	Public WithEvents mnuSeparatorBeforeExit As System.Windows.Forms.MenuItem
	Friend WithEvents tbbViewWebPages As System.Windows.Forms.ToolBarButton
	Public WithEvents mnuProperties As System.Windows.Forms.MenuItem
	Public WithEvents mnuFileUpload As System.Windows.Forms.MenuItem
	Public WithEvents mnuImportGEDCOM As System.Windows.Forms.MenuItem
	Public WithEvents mnuExportTabletoText As System.Windows.Forms.MenuItem
	Public WithEvents mnuSeparatorBeforeExportTableasGrid As System.Windows.Forms.MenuItem
	Public WithEvents mnuSaveFamilyFileAs As System.Windows.Forms.MenuItem
	Public WithEvents mnuFileOpen As System.Windows.Forms.MenuItem
	Public WithEvents mnuFileNew As System.Windows.Forms.MenuItem
	Friend WithEvents tbbSmartUpload As System.Windows.Forms.ToolBarButton
	Public WithEvents fraTOC As System.Windows.Forms.GroupBox
	Friend WithEvents tbbSepar4 As System.Windows.Forms.ToolBarButton
	Public WithEvents picTGallery As System.Windows.Forms.Panel
	Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
	Friend WithEvents tbbIndex As System.Windows.Forms.ToolBarButton
	Friend WithEvents mnuOptions As System.Windows.Forms.MenuItem
	Friend WithEvents splHoriz As System.Windows.Forms.Splitter
	Friend WithEvents MainMenu2 As System.Windows.Forms.MainMenu
	Friend WithEvents mnuAddMultiple As System.Windows.Forms.MenuItem
	Friend WithEvents tbbAddMultiple As System.Windows.Forms.ToolBarButton
	Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuCategories As System.Windows.Forms.MenuItem
    Public WithEvents vsbSlice As System.Windows.Forms.VScrollBar
    Public WithEvents mnuFile As System.Windows.Forms.MenuItem
    Public WithEvents mnuExit As System.Windows.Forms.MenuItem

	Public WithEvents picSlice As System.Windows.Forms.PictureBox

	''' <summary>
	''' Holds the designer-created components; Dispose only disposes it when it has been set.
	''' </summary>
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip

	''' <summary>
	''' Components are released only when Disposing is True, that is, on an explicit Dispose rather
	''' than during finalization, where other managed objects may already be gone.
	''' </summary>
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		' Runs whether or not Disposing is True, so the base form always releases its own
		' resources.
		MyBase.Dispose(Disposing)
	End Sub

#End Region 

#Region "Upgrade Support "
	''' <summary>
	''' Shared fields hold one value for every frmAlbum instance in the application, not one per
	''' form.
	''' </summary>
	Private Shared m_vb6FormDefInstance As frmAlbum
	Private Shared m_InitializingDefInstance As Boolean
#End Region 
    'UPGRADE_NOTE: MainMenu was upgraded to MainMenu1. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Public MainMenu1 As System.Windows.Forms.MainMenu

    Dim strActualSortColumn As String
	''' <summary>
	''' Created with the form and kept apart from ToolTip1, so grid tips can be set without touching
	''' the other controls' tips.
	''' </summary>
	Dim tt4DataGrid As New System.Windows.Forms.ToolTip
	Public intNumItems2Display As Integer
	Dim blnInputEnabled As Boolean
	Dim strPictureFName As String
	Dim blnLoadingForm As Boolean
	Dim blnAddingPicture As Boolean
	Dim blnRemovingPicture As Boolean
	Dim blnEditingFileRecord As Boolean
	Public strQuery2Run As String = ""

	''' <summary>
	''' A Visual Basic Collection, which is indexed from 1 and can also be looked up by string key.
	''' </summary>
	Dim colColumnCaptions As New Collection

	'The album relates to each case of a Smart Upload
	Dim dsAlbumTOC As DataSet
	''' <summary>
	''' An OleDbDataAdapter fills a DataSet through its SelectCommand and writes row changes back
	''' through its Update method.
	''' </summary>
	Dim daAlbumTOC As OleDb.OleDbDataAdapter
	''' <summary>
	''' Once tied to an adapter, an OleDbCommandBuilder generates the insert, update and delete
	''' commands from that adapter's single-table select.
	''' </summary>
	Dim cbAlbum As OleDb.OleDbCommandBuilder
	Dim dtAlbum As DataTable
    ''' <summary>
    ''' A DataView sorts and filters the rows of one DataTable without copying them, so edits made
    ''' through it reach the table itself.
    ''' </summary>
    Public dvAlbum As DataView 'UPGRADE_NOTE: DataView was upgraded to System.Data.DataView. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="EA5BAB70-C9C3-4F1F-B017-428B7DFD2DF4"'
	Dim drAlbum As DataRow

    Dim dsPlaces As DataSet
    Dim daPlaces As OleDb.OleDbDataAdapter

    Dim dsNamesInPicture As DataSet
    Dim dtNamesInPicture As DataTable
	Dim daNamesInPicture As OleDb.OleDbDataAdapter

    'UPGRADED FROM THUMBS FORM
    Dim intThumbsInRow As Short
    ''' <summary>
    ''' Declared without bounds, so it stays Nothing until it is ReDimmed; indexing it before that
    ''' throws.
    ''' </summary>
    Dim varBMarks() As Object
    Dim intThumbIndex As Integer
    Dim intLastThumbIndex As Integer
    ''' <summary>
    ''' A Scripting.Dictionary COM object created with the form; its keys are compared according to
    ''' its CompareMode setting.
    ''' </summary>
    Dim dicBookm2Ind As New Scripting.Dictionary
    Dim blnLoadingThumbs As Boolean
	Public blnThumbsLoaded As Boolean
    Dim blnThumbBrowsing As Boolean
    Dim blnThumbSelected As Boolean
    Dim dtMouseDownTime As Date
    ''' <summary>
    ''' Records which part of the grid, such as a cell or header, a point fell on, as returned by
    ''' DataGrid.HitTest.
    ''' </summary>
    Dim hitTOCTestInfo As System.Windows.Forms.DataGrid.HitTestInfo
    Dim lngOrigPointerWidth As Integer
    Dim lngOrigPointerHeight As Integer
    Dim blnWantPointer As Boolean
    ''' <summary>
    ''' These four are typed Object, so each can also hold Nothing as well as a number.
    ''' </summary>
    Dim varSavedX As Object
    Dim varSavedY As Object
    Dim varSavedWidth As Object
    Dim varSavedHeight As Object
    ''' <summary>
    ''' Stays Nothing until an image is assigned, so code using it must check for that.
    ''' </summary>
    Dim imgPointer As System.Drawing.Image
    Dim sngMouseX As Single
    Dim sngMouseY As Single
    Dim sngMouseXOffset As Single
    Dim sngMouseYOffset As Single
    Dim blnRectangleOn As Boolean
    ''' <summary>
    ''' Point and Rectangle are structures, so these fields start at the origin with zero size
    ''' rather than being Nothing.
    ''' </summary>
    Dim ptDragStart As Point
    Dim rectInitRect As Rectangle
    ''' <summary>
    ''' A fixed border width of 3, typed Short, shared by every instance as a constant.
    ''' </summary>
    Const intBordWidth As Short = 3
    Dim blnDragStarted As Boolean
    Dim recPointer As Rectangle
    Dim recInitRect As Rectangle
    ''' <summary>
    ''' Defaults to 0 until a stretch direction is assigned.
    ''' </summary>
    Dim intStretchDir As Integer
End Class
