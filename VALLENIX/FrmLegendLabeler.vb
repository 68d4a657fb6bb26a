' Declares the designer-side half of a Windows form whose controls cover a label expression text
' box, a list of label fields, formatting statements, saved quick picks and verify, load and save
' actions. It also holds references to the ArcMap application and document and a legend symbol
' labeler. Two Win32 entry points are declared for opening files or links and for showing HTML
' Help. Option Compare Text makes the = and Like string comparisons in this file case-insensitive,
' so "ABC" = "abc" is True.
Option Compare Text

#Region "Imports statements"

Imports ESRI.ArcGIS.Carto
Imports ESRI.ArcGIS.ArcMapUI
Imports ESRI.ArcGIS.Display
Imports ESRI.ArcGIS.Framework
Imports ESRI.ArcGIS.Geodatabase
Imports ESRI.ArcGIS.Geometry
Imports ESRI.ArcGIS.esriSystem

Imports FENDEVEXExceptionHandler
Imports ELDAREL
#End Region

#Region "Class Definitions"
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class FrmLegendLabeler
    Inherits System.Windows.Forms.Form
#End Region

#Region "Windows Form Designer generated code "
    ''' <summary>
    ''' MyBase.New must run first so the base Form exists. After that, InitializeComponent creates
    ''' the controls, and until it runs every control field below is Nothing.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub
    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Disposing is True when called through Dispose(), where owned managed components may be
        ' released. It is False from the finalizer, where they must not be touched.
        If Disposing Then
            ' components stays Nothing when the designer added no non-visual components, so this
            ' check prevents a NullReferenceException.
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        ' The base call runs whatever Disposing is, so the form's own resources are always
        ' released.
        MyBase.Dispose(Disposing)
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' The tooltip and both dialogs lack WithEvents, so no Handles clause can bind to their events.
    ''' </summary>
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public CommonDialog1Open As System.Windows.Forms.OpenFileDialog
    Public CommonDialog1Save As System.Windows.Forms.SaveFileDialog
    Public WithEvents CmdReset As System.Windows.Forms.Button
    Public WithEvents CmdApply As System.Windows.Forms.Button
    Public WithEvents CmdCancel As System.Windows.Forms.Button
    Public WithEvents CmdHelp As System.Windows.Forms.Button
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Picture1 As System.Windows.Forms.PictureBox
    Public WithEvents TabPageIntroduction As System.Windows.Forms.TabPage
    Public WithEvents CmbFormattingStatements As System.Windows.Forms.ComboBox
    Public WithEvents CmdAddFormattingStatement As System.Windows.Forms.Button
    Public WithEvents LblFormattingStatements As System.Windows.Forms.Label
    Public WithEvents lblFormatDescription As System.Windows.Forms.Label
    Public WithEvents FraFormattingStatements As System.Windows.Forms.GroupBox
    Public WithEvents CmdSaveQuickPick As System.Windows.Forms.Button
    Public WithEvents CmdDeleteQuickPick As System.Windows.Forms.Button
    Public WithEvents CmbQuickPicks As System.Windows.Forms.ComboBox
    Public WithEvents ChkDetailedVerify As System.Windows.Forms.CheckBox
    Public WithEvents TxtExpression As System.Windows.Forms.TextBox
    Public WithEvents CmdSaveExpression As System.Windows.Forms.Button
    Public WithEvents CmdLoadExpression As System.Windows.Forms.Button
    Public WithEvents CmdVerifyExpression As System.Windows.Forms.Button
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents LblExpression As System.Windows.Forms.Label
    Public WithEvents FraExpression As System.Windows.Forms.GroupBox
    Public WithEvents LstLabelFields As System.Windows.Forms.ListBox
    Public WithEvents CmdShowType As System.Windows.Forms.Button
    Public WithEvents CmdAddField As System.Windows.Forms.Button
    Public WithEvents CmdShowValues As System.Windows.Forms.Button
    Public WithEvents LblLabelFields As System.Windows.Forms.Label
    Public WithEvents FraLabelFields As System.Windows.Forms.GroupBox
    Public WithEvents TabPageExpression As System.Windows.Forms.TabPage
    Public WithEvents Label7 As System.Windows.Forms.Label
    ''' <summary>
    ''' These two labels are Friend, visible only inside this assembly, unlike the Public controls
    ''' above.
    ''' </summary>
    Friend WithEvents txtPurchaseTest As System.Windows.Forms.Label
    Friend WithEvents lblPurchaseTitle As System.Windows.Forms.Label
#End Region

#Region "Class Attributes"
    '************************************************
    'Attributes: 
    '************************************************
    Public OriginalExpression As String = ""

    Private m_pApp As IApplication
    Private m_pDoc As IMxDocument
    Private pLegendSymbolLabeler As FENDEVEXLegendSymbolLabeler

    ''' <summary>
    ''' These tab page fields are distinct from the WithEvents TabPageIntroduction control above.
    ''' </summary>
    Private m_TabPageIntroduction As System.Windows.Forms.TabPage
    Private m_TabPageRegister As System.Windows.Forms.TabPage
    Private m_TabPagePurchase As System.Windows.Forms.TabPage

    Private m_bInitializing As Boolean = True

    ''' <summary>
    ''' This is the ANSI entry point, so string arguments are marshalled as ANSI. Win32 reports
    ''' success with a return value greater than 32.
    ''' </summary>
    Private Declare Function ShellExecute Lib "shell32.dll" Alias "ShellExecuteA" (ByVal hWnd As Integer, ByVal lpOperation As String, ByVal lpFile As String, ByVal lpParameters As String, ByVal lpDirectory As String, ByVal nShowCmd As Integer) As Integer
    ''' <summary>
    ''' This is the ANSI HtmlHelp entry point. uCommand selects the help action, and the meaning of
    ''' dwData depends on that command.
    ''' </summary>
    Private Declare Function HtmlHelp Lib "hhctrl.ocx" Alias "HtmlHelpA" (ByVal hwndCaller As Integer, ByVal pszFile As String, ByVal uCommand As Integer, ByVal dwData As Integer) As Integer

#End Region

End Class
