Partial Class frmSiteWizard
    Inherits System.Windows.Forms.Form

    Friend WithEvents dtgTreeHeads As System.Windows.Forms.DataGrid
    Friend WithEvents txtDispTypes As System.Windows.Forms.TextBox
    Public WithEvents txtWebPageFolderLoc As System.Windows.Forms.TextBox
    Friend WithEvents txtWebPageFolderName As System.Windows.Forms.TextBox
    Friend WithEvents lblWebPageFolderName As System.Windows.Forms.Label
    Friend WithEvents lblWebPageFolderLoc As System.Windows.Forms.Label
    Friend WithEvents lblWebPageFolder As System.Windows.Forms.Label
    Friend WithEvents lblWebPageFolderLabel As System.Windows.Forms.Label
    Friend WithEvents llHelpOnPrivacy As System.Windows.Forms.LinkLabel
    Friend WithEvents _tabDisplayOptions_TabPage5 As System.Windows.Forms.TabPage
    Public WithEvents chkOnlyPicsWithFamily As System.Windows.Forms.CheckBox
    Friend WithEvents txtPreventRightClickText As System.Windows.Forms.TextBox
    Friend WithEvents lblPreventRightClickText As System.Windows.Forms.Label
    Public WithEvents chkPreventRightClick As System.Windows.Forms.CheckBox
    Friend WithEvents lblEmblemCaption As System.Windows.Forms.Label
    Friend WithEvents txtEmblemCaption As System.Windows.Forms.TextBox
    Friend WithEvents panEmblemContainer As System.Windows.Forms.Panel
    Public WithEvents picEmblem As System.Windows.Forms.PictureBox
    Public WithEvents chkShowSources As System.Windows.Forms.CheckBox
    Friend WithEvents fraFontFamily As System.Windows.Forms.GroupBox
    Public WithEvents cmdFFSample As System.Windows.Forms.Button
    Friend WithEvents lblFFSample As System.Windows.Forms.Label
    Friend WithEvents cboFontFamily As System.Windows.Forms.ComboBox
    Friend WithEvents lblFontFamily As System.Windows.Forms.Label
    Public WithEvents _fraStep_2 As System.Windows.Forms.Panel
    Public WithEvents _fraStep_3 As System.Windows.Forms.Panel
    Public WithEvents _fraStep_4 As System.Windows.Forms.Panel
    Public WithEvents _fraStep_1 As System.Windows.Forms.Panel
    Public WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Public WithEvents lblLaguagePageTitle As System.Windows.Forms.Label
    Friend WithEvents cboTongues As System.Windows.Forms.ComboBox
    Public WithEvents lblMoreLanguages As System.Windows.Forms.Label
    Public WithEvents lblStartYourTour As System.Windows.Forms.Label
    Public WithEvents txtStartYourTour As System.Windows.Forms.TextBox
    Friend WithEvents tabIndexOfNames As System.Windows.Forms.TabPage
    Friend WithEvents fraIndexOfNames As System.Windows.Forms.GroupBox
    Friend WithEvents optIndexSinglePage As System.Windows.Forms.RadioButton
    Friend WithEvents optIndexByFirstLetters As System.Windows.Forms.RadioButton
End Class
