Partial Class FrmLegendLabeler
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each field is Public and WithEvents, so any method in this class with a Handles clause on
    ''' one of these names stays attached to whatever control the field holds; assigning a new
    ''' control detaches the handlers from the old one and attaches them to the new one.
    ''' </summary>
    Public WithEvents Label8 As System.Windows.Forms.Label
    ''' <summary>
    ''' WinForms lets only one RadioButton per parent container be checked at a time, so whether
    ''' these three exclude each other depends on the container they are added to, not on these
    ''' declarations.
    ''' </summary>
    Public WithEvents OptApplyAll As System.Windows.Forms.RadioButton
    Public WithEvents OptApplyDefinitionQuery As System.Windows.Forms.RadioButton
    Public WithEvents OptApplySelection As System.Windows.Forms.RadioButton
    Public WithEvents chkShowRegister As System.Windows.Forms.CheckBox
    Public WithEvents chkShowPurchase As System.Windows.Forms.CheckBox
    Public WithEvents chkShowIntroduction As System.Windows.Forms.CheckBox
    Public WithEvents ChkDisplaySkippedWarning As System.Windows.Forms.CheckBox
    Public WithEvents ChkAutoRefreshWarning As System.Windows.Forms.CheckBox
    Public WithEvents FrameToolOptions As System.Windows.Forms.GroupBox
    Public WithEvents ChkAllOtherValues As System.Windows.Forms.CheckBox
    Public WithEvents cmdExportQuickPicks As System.Windows.Forms.Button
    Public WithEvents chkWrapLabels As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' This is a TextBox, so its value reaches code as a string, and any numeric use must parse it
    ''' first.
    ''' </summary>
    Public WithEvents txtWrapLength As System.Windows.Forms.TextBox
    Public WithEvents TabPageOptions As System.Windows.Forms.TabPage
    Public WithEvents txtPurchaseLink As System.Windows.Forms.TextBox
    Public WithEvents picPurchaseIcon As System.Windows.Forms.PictureBox
    Public WithEvents TabPagePurchase As System.Windows.Forms.TabPage
    Public WithEvents LblUserName As System.Windows.Forms.Label
    Public WithEvents LblCompanyName As System.Windows.Forms.Label
    Public WithEvents LblRegistrationNumber As System.Windows.Forms.Label
    Public WithEvents LblRegistrationInstructions As System.Windows.Forms.Label
    Public WithEvents CmdRegister As System.Windows.Forms.Button
    Public WithEvents TxtRegisteredUserName As System.Windows.Forms.TextBox
    Public WithEvents TxtRegisteredCompany As System.Windows.Forms.TextBox
    Public WithEvents TxtRegisterationNumber As System.Windows.Forms.TextBox
    Public WithEvents TabPageRegister As System.Windows.Forms.TabPage
    Public WithEvents Image1 As System.Windows.Forms.PictureBox
    Public WithEvents Copyright As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents FENDEVEXText_1 As System.Windows.Forms.Label
    Public WithEvents VersionText As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents AddressText As System.Windows.Forms.TextBox
    Public WithEvents PhoneText As System.Windows.Forms.TextBox
    Public WithEvents txtWebSite As System.Windows.Forms.TextBox
    Public WithEvents txtSupportEmail As System.Windows.Forms.TextBox
    Public WithEvents TabPageAbout As System.Windows.Forms.TabPage
    ''' <summary>
    ''' Being Public, these fields can be read or replaced from outside the form; while a field is
    ''' Nothing, accessing its members throws NullReferenceException and its Handles methods have no
    ''' control to attach to.
    ''' </summary>
    Public WithEvents SSTab1 As System.Windows.Forms.TabControl
End Class
