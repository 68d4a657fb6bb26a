Option Compare Text

Imports ESRI.ArcGIS.ADF.CATIDs
Imports ESRI.ArcGIS.ADF.BaseClasses
Imports System.Runtime.InteropServices


''' <summary>
''' Summary description for ELDARELToolbar.
''' </summary>
<ProgId("VALLENIX.ELDARELToolbar"), _
ComClass(ELDARELToolbar.ClassId, ELDARELToolbar.InterfaceId, ELDARELToolbar.EventsId)> _
Public NotInheritable Class ELDARELToolbar
	Inherits BaseToolbar

	#Region "COM GUIDs"
    ' These  GUIDs provide the COM identity for this class 
    ' and its COM interfaces. If you change them, existing 
    ' clients will no longer be able to access the class.
    Public Const ClassId As String = "06E9D7D4-8445-4775-8E4E-03DA82E94E71"
    Public Const InterfaceId As String = "D748A8BB-C92B-4D95-AC8B-E67357FEF8D5"
    Public Const EventsId As String = "4581BD83-4659-46C7-B2DE-224179994957"
#End Region

#Region "COM Registration Function(s)"
    <ComRegisterFunction(), ComVisible(False)> _
    Public Shared Sub RegisterFunction(ByVal registerType As Type)
        ' Required for ArcGIS Component Category Registrar support
        ArcGISCategoryRegistration(registerType)
    End Sub

	<ComVisibleAttribute(False), ComUnregisterFunction()> _
	Public Shared Sub UnregisterFunction(ByVal registerType As Type)
		' Required for ArcGIS Component Category Registrar support
		ArcGISCategoryUnregistration(registerType)
	End Sub

	Private Shared Sub ArcGISCategoryRegistration(ByVal registerType As Type)
        Dim regKey As String = String.Format("HKEY_CLASSES_ROOT\CLSID\{{{0}}}", registerType.GUID)
        ' Registering in the ArcMap command bars category is what makes the toolbar appear in
        ' ArcMap's toolbar list.
        MxCommandBars.Register(regKey)
    End Sub
    Private Shared Sub ArcGISCategoryUnregistration(ByVal registerType As Type)
        Dim regKey As String = String.Format("HKEY_CLASSES_ROOT\CLSID\{{{0}}}", registerType.GUID)
        MxCommandBars.Unregister(regKey)
    End Sub

#End Region

	Public Sub New()
		MyBase.New()
        m_barCaption = "Advanced Legend Symbol Labels"
        ' The bar ID identifies the toolbar within ArcMap.
        m_barID = "ELDARELToolbar"
        ' This string must equal the ProgId attribute on ELDARELCommand. If either one is renamed,
        ' the toolbar no longer finds its button.
        Me.AddItem("VALLENIX.ELDARELCommand")
    End Sub
End Class
