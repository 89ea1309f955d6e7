Partial Public Class ctrFileRecord
    Inherits System.Windows.Forms.UserControl

    Public WithEvents cmdCancelName As System.Windows.Forms.Button
    Public WithEvents cmdOKName As System.Windows.Forms.Button
    Public WithEvents cmdEditName As System.Windows.Forms.Button
    Public WithEvents txtName As System.Windows.Forms.TextBox
    Public WithEvents cmdShowIndex As System.Windows.Forms.Button
    Public WithEvents cmdRemove As System.Windows.Forms.Button
    Public WithEvents cmdUp As System.Windows.Forms.Button
    Public WithEvents cmdDown As System.Windows.Forms.Button
    Public WithEvents lblNameHint As System.Windows.Forms.Label
    Public WithEvents _tabPicRec_TabPage2 As System.Windows.Forms.TabPage
    Public WithEvents fraNamePlacement As System.Windows.Forms.GroupBox
    Public WithEvents optNamesLeft As System.Windows.Forms.RadioButton
    Public WithEvents optNamesAbove As System.Windows.Forms.RadioButton
    Public WithEvents fraPointer As System.Windows.Forms.GroupBox
    Public WithEvents optRectangle As System.Windows.Forms.RadioButton
    Public WithEvents optArrow As System.Windows.Forms.RadioButton
    Public WithEvents fraPicRecButtons As System.Windows.Forms.Panel
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdApply As System.Windows.Forms.Button
    Friend WithEvents txtPicFilename As System.Windows.Forms.TextBox
    Public WithEvents wmPlayer As AxWMPLib.AxWindowsMediaPlayer
    Public WithEvents qtPlayer As AxQTOControlLib.AxQTControl
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents cmdPDF As System.Windows.Forms.Button
    Friend WithEvents lvPersonsHeader_Name As System.Windows.Forms.ColumnHeader
    Friend WithEvents lvPersonsHeader_Marked As System.Windows.Forms.ColumnHeader
    Friend WithEvents lvPersonsHeader_IndiId As System.Windows.Forms.ColumnHeader
    Public WithEvents cmdMark As System.Windows.Forms.Button
    Friend WithEvents cmdFile As System.Windows.Forms.Button

    Friend WithEvents fraAddMultiple As System.Windows.Forms.Panel
    Friend WithEvents ilView As System.Windows.Forms.ImageList
    Friend WithEvents tbbAddFiles As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbRemoveFiles As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbAddMultiple As System.Windows.Forms.ToolBar
    Friend WithEvents tbbView As System.Windows.Forms.ToolBarButton
    Friend WithEvents ddView As System.Windows.Forms.ContextMenu
    Friend WithEvents miThumbs As System.Windows.Forms.MenuItem
    Friend WithEvents miIcons As System.Windows.Forms.MenuItem
    Friend WithEvents miList As System.Windows.Forms.MenuItem
    Friend WithEvents miDetails As System.Windows.Forms.MenuItem
    Friend WithEvents lvFiles As System.Windows.Forms.ListView
    Friend WithEvents ilLargeIcons As System.Windows.Forms.ImageList
    Friend WithEvents ilSmallIcons As System.Windows.Forms.ImageList
    Friend WithEvents ilThumbs As System.Windows.Forms.ImageList
    Friend WithEvents FName As System.Windows.Forms.ColumnHeader
    Friend WithEvents FSize As System.Windows.Forms.ColumnHeader
    Friend WithEvents FType As System.Windows.Forms.ColumnHeader
    Friend WithEvents DateModified As System.Windows.Forms.ColumnHeader
    Public WithEvents lblFileHint As System.Windows.Forms.Label
    Friend WithEvents chkUseFileNameAsTitle As System.Windows.Forms.CheckBox
    Friend WithEvents cmdManageCategories As System.Windows.Forms.Button
    Public WithEvents lblCategory As System.Windows.Forms.Label
    Public WithEvents lblCatTip As System.Windows.Forms.Label
    Friend WithEvents cboCategories As System.Windows.Forms.ComboBox
    Friend WithEvents tpCategories As System.Windows.Forms.TabPage

End Class
