Option Compare Text

Imports System.Runtime.InteropServices
Imports ESRI.ArcGIS.Framework
Imports ESRI.ArcGIS.ADF.CATIDs
Imports ESRI.ArcGIS.ArcMapUI
Imports ESRI.ArcGIS.esriSystem

<ProgId("VALLENIX.Extension"), _
ComClass("C19FC79C-437C-457C-9456-5061EDACD1B6", "17CFE283-325C-49B0-A10A-C7E35A9714D1", "094C9B3C-1453-4232-B4FC-83D8E4849BC6")> _
Partial Public Class clsExtension
    Implements IExtension
    ' Implements IExtension In order for this class to be usable As an extension.

    'codes for registering only in ArcMap
#Region "Component Category Registration"
    <ComRegisterFunction()> _
    <ComVisible(False)> _
    Public Shared Sub RegisterFunction(ByVal registerType As Type)
        'Required for ArcGIS Component Category Registrar support
        ArcGISCategoryRegistration(registerType)
    End Sub

    <ComUnregisterFunction()> _
    <ComVisible(False)> _
    Public Shared Sub UnregisterFunction(ByVal registerType As Type)
        'Required for ArcGIS Component Category Registrar support
        ArcGISCategoryUnregistration(registerType)
    End Sub

    Private Shared Sub ArcGISCategoryRegistration(ByVal registerType As Type)
        Dim regKey As String = String.Format("HKEY_CLASSES_ROOT\CLSID\{{{0}}}", registerType.GUID)
        ' Registering in the ArcMap extension category makes ArcMap load this class and call
        ' Startup.
        MxExtension.Register(regKey)
        ' The settings keys that the dialog's Options, Quick Picks and Register handlers open.
        Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\SelriNex\LegendSymbolLabeler").Close()
        Microsoft.Win32.Registry.LocalMachine.CreateSubKey("Software\SelriNex\LegendSymbolLabeler").Close()

    End Sub
    Private Shared Sub ArcGISCategoryUnregistration(ByVal registerType As Type)
        Dim regKey As String = String.Format("HKEY_CLASSES_ROOT\CLSID\{{{0}}}", registerType.GUID)
        MxExtension.Unregister(regKey)

    End Sub

#End Region

    Private m_application As IApplication
    Private m_MXDoc As IMxDocument
    Private m_docEvents As IDocumentEvents_Event

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Hands the document's NewDocument and OpenDocument events to OnNewDocument and
    ''' OnOpenDocument.
    ''' </summary>
    Private Sub SetUpDocumentEvent(ByVal myDocument As IDocument)
        m_docEvents = CType(myDocument, IDocumentEvents_Event)
        AddHandler m_docEvents.NewDocument, AddressOf OnNewDocument
        AddHandler m_docEvents.OpenDocument, AddressOf OnOpenDocument
    End Sub

    Public ReadOnly Property Name() As String Implements IExtension.Name
        Get
            Return "VALLENIX"
        End Get
    End Property


    ''' <summary>
    ''' Dropping these references lets the application and document be released once ArcMap shuts
    ''' down.
    ''' </summary>
    Public Sub Shutdown() Implements IExtension.Shutdown
        m_docEvents = Nothing
        m_application = Nothing
        m_MXDoc = Nothing
    End Sub


    Public Sub Startup(ByRef initializationData As Object) Implements IExtension.Startup
        Try
            ' If initializationData is not an application, no document events are wired.
            m_application = CType(initializationData, IApplication)


            If m_application Is Nothing Then Exit Sub
            m_MXDoc = CType(m_application.Document, IMxDocument)

            'setup msg handler for newDocument event
            SetUpDocumentEvent(m_application.Document)

        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Adds the legend label command to the feature layer context menu when a new document is
    ''' created.
    ''' </summary>
    Private Sub OnNewDocument()

        Dim pApplication As IApplication
        Dim pCommandBar As ICommandBar
        Dim pMxDocument As IMxDocument

        ' AppRef returns the running application. It can only be created inside that application's
        ' process.
        Dim pRefType As Type = Type.GetTypeFromProgID("esriFramework.AppRef")
        Dim obj As Object = Activator.CreateInstance(pRefType)
        pApplication = obj

        pMxDocument = pApplication.Document
        'get command bar

        Dim pUID As IUID
        pUID = New UIDClass
        ' This is the ProgID of ArcMap's feature layer context menu.
        pUID.Value = "esriArcMapUI.FeatureLayerContextMenu"

        pCommandBar = pApplication.Document.CommandBars.Find(pUID)

        Dim pCommandItem As ICommandItem

        ' Find returns Nothing when the menu is not found, and then nothing is added.
        If Not pCommandBar Is Nothing Then
            ' Type.Missing leaves the optional position unset, so the item goes at the end of the
            ' menu.
            Dim position As Object = System.Type.Missing
            pUID = New UIDClass
            ' This must match the ProgId attribute on ELDARELCommand.
            pUID.Value = "VALLENIX.ELDARELCommand"

            ' The menu is kept with the document, so the command is added only when it is not on
            ' it yet.
            pCommandItem = pCommandBar.Find(pUID)
            If pCommandItem Is Nothing Then pCommandBar.Add(pUID, position)
        End If

        pUID = Nothing


    End Sub

    ''' <summary>
    ''' Same as OnNewDocument, but for a document that has been opened.
    ''' </summary>
    Private Sub OnOpenDocument()

        Dim pApplication As IApplication
        Dim pCommandBar As ICommandBar
        Dim pMxDocument As IMxDocument

        Dim pRefType As Type = Type.GetTypeFromProgID("esriFramework.AppRef")
        Dim obj As Object = Activator.CreateInstance(pRefType)
        pApplication = obj

        pMxDocument = pApplication.Document

        'get command bar
        Dim pUID As IUID
        pUID = New UIDClass
        pUID.Value = "esriArcMapUI.FeatureLayerContextMenu"

        pCommandBar = pApplication.Document.CommandBars.Find(pUID)

        Dim pCommandItem As ICommandItem

        If Not pCommandBar Is Nothing Then
            Dim position As Object = System.Type.Missing
            pUID = New UIDClass
            pUID.Value = "VALLENIX.ELDARELCommand"

            pCommandItem = pCommandBar.Find(pUID)
            If pCommandItem Is Nothing Then pCommandBar.Add(pUID, position)
        End If

        pUID = Nothing

    End Sub

End Class
