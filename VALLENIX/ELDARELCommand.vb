Option Compare Text

Imports System.Runtime.InteropServices
Imports ESRI.ArcGIS.ADF.CATIDs
Imports ESRI.ArcGIS.ADF.BaseClasses
Imports ESRI.ArcGIS.ArcMapUI
Imports ESRI.ArcGIS.Framework
Imports ESRI.ArcGIS.Carto
Imports ESRI.ArcGIS.Geodatabase
Imports ESRI.ArcGIS.esriSystem
Imports FENDEVEXExceptionHandler


''' <summary>
''' Summary description for ELDARELCommand.
''' </summary>
<ProgId("VALLENIX.ELDARELCommand"), _
ComClass(ELDARELCommand.ClassId, ELDARELCommand.InterfaceId, ELDARELCommand.EventsId)> _
Public NotInheritable Class ELDARELCommand
	Inherits BaseCommand

	#Region "COM GUIDs"
    ' These  GUIDs provide the COM identity for this class 
    ' and its COM interfaces. If you change them, existing 
    ' clients will no longer be able to access the class.
    Public Const ClassId As String = "6E45803F-151C-476C-86BC-54BCB5704E0E"
    Public Const InterfaceId As String = "1A511BB6-8619-409F-97A8-B9DEE18A5932"
    Public Const EventsId As String = "E2BC77DA-BCF6-4F79-8ABC-6B4ED7583A8F"
#End Region

    Private m_application As IApplication

	#Region "COM Registration Function(s)"
	<ComRegisterFunction(), ComVisibleAttribute(False)> _
	Public Shared Sub RegisterFunction(ByVal registerType As Type)
        ' Required for ArcGIS Component Category Registrar support
        ArcGISCategoryRegistration(registerType)
    End Sub

    <ComUnregisterFunction(), ComVisibleAttribute(False)> _
    Public Shared Sub UnregisterFunction(ByVal registerType As Type)
        ' Required for ArcGIS Component Category Registrar support
        ArcGISCategoryUnregistration(registerType)
    End Sub

    ''' <summary>
    ''' The doubled braces in the format string give literal braces, so a GUID g becomes the key
    ''' HKEY_CLASSES_ROOT\CLSID\{g}.
    ''' </summary>
    Private Shared Sub ArcGISCategoryRegistration(ByVal registerType As Type)
        Dim regKey As String = String.Format("HKEY_CLASSES_ROOT\CLSID\{{{0}}}", registerType.GUID)
        ' Registering in the ArcMap commands category is what makes ArcMap list this command.
        MxCommands.Register(regKey)
    End Sub
    Private Shared Sub ArcGISCategoryUnregistration(ByVal registerType As Type)
        Dim regKey As String = String.Format("HKEY_CLASSES_ROOT\CLSID\{{{0}}}", registerType.GUID)
        MxCommands.Unregister(regKey)
    End Sub

#End Region

	Public Sub New()
		MyBase.New()
		m_category = "SelriNex Tools"
		m_caption = "Advanced Legend Symbol Labels..."
		m_message = "Allows legend symbol labels to be defined by an expression"
		m_toolTip = "Advanced Legend Symbol Labels..."
		m_name = "SelriNex_LegendSymbolLabelerCommand"

		Try
			Dim bmpName As String = "ELDAREL.bmp"
			' The bitmap is read as an embedded resource named relative to this type's namespace.
			' If it is missing, the error is only traced and the command is still created without
			' an icon.
			m_bitmap = New System.Drawing.Bitmap(Me.GetType(), bmpName)
		Catch ex As Exception
			Trace.WriteLine(ex.Message, "Invalid Bitmap")
		End Try

	End Sub

    ''' <summary>
    ''' The hook is the host application. The command is enabled only when that host is ArcMap.
    ''' </summary>
    Public Overrides Sub OnCreate(ByVal hook As Object)
        If Not hook Is Nothing Then
            m_application = CType(hook, IApplication)

            'Disable if it is not ArcMap
			If TypeOf hook Is IMxApplication Then
				m_enabled = True
			Else
				m_enabled = False
			End If
		End If

    End Sub

	''' <summary>
	''' The command is enabled only when the table of contents has a single geo feature layer
	''' selected whose renderer is simple, unique value, class breaks or bivariate.
	''' </summary>
	Public Overrides ReadOnly Property Enabled() As Boolean
		Get
			' Only ArcMap, as OnCreate found it, has the document and contents view read below.
			If Not TypeOf m_application Is IMxApplication Then Return False
			Dim pMxDoc As IMxDocument = m_application.Document
            Dim pActiveView As IActiveView = pMxDoc.ActiveView
            Dim pCV As IContentsView = pMxDoc.CurrentContentsView
            Dim pFeatureLayer As IGeoFeatureLayer
            Dim pFeatureRenderer As IFeatureRenderer

            ' Reset on every call, so a True left by OnCreate does not carry over.
            m_enabled = False

            ' SelectedItem can be Nothing or a set of layers. TypeOf is False for both, so the
            ' command stays disabled.
            If Not TypeOf pCV.SelectedItem Is IGeoFeatureLayer Then Return m_enabled

            'Set Pointer to Current Feature Layer and unique Value Renderer
            pFeatureLayer = pCV.SelectedItem
            ' A bivariate renderer is accepted as a whole. Its main renderer is not inspected
            ' here.
            pFeatureRenderer = pFeatureLayer.Renderer
            If TypeOf pFeatureRenderer Is ISimpleRenderer Then
                Return True
            ElseIf TypeOf pFeatureRenderer Is IUniqueValueRenderer Then
                Return True
            ElseIf TypeOf pFeatureRenderer Is IClassBreaksRenderer Then
                Return True
            ElseIf TypeOf pFeatureRenderer Is IBivariateRenderer Then
                Return True
            Else
                Return False
            End If

		End Get
	End Property

	Public Overrides Sub OnClick()
        Try
            Dim pMxDoc As IMxDocument
            Dim pActiveView As IActiveView
            Dim pCV As IContentsView
            Dim pFeatureClass As IFeatureClass
            Dim pFeatureLayer As IFeatureLayer
            Dim pGeoFeatureLayer As IGeoFeatureLayer
            Dim pDisplayTable As IDisplayTable
            Dim pTable As ITable
            Dim pFLDef As IFeatureLayerDefinition
            Dim pFeatureSelection As IFeatureSelection
            Dim pFormLabeler As FrmLegendLabeler
            Dim pFeatureRenderer As IFeatureRenderer
            Dim pUVR As IUniqueValueRenderer
            Dim i As Short
            Dim fldName As String
            Dim bEnableDefinitionQuery As Boolean
            Dim sExpression As String
            Dim pBVR As IBivariateRenderer

            'Get Pointers to essential Objects
            pMxDoc = m_application.Document
            pActiveView = pMxDoc.ActiveView
            pCV = pMxDoc.CurrentContentsView
            ' This relies on the same selection that Enabled checked. A different item makes the
            ' cast throw, and the handler below reports it.
            pGeoFeatureLayer = pCV.SelectedItem
            pFeatureLayer = pGeoFeatureLayer
            pFeatureClass = pGeoFeatureLayer.FeatureClass
            pFLDef = pFeatureLayer
            pFeatureSelection = pFeatureLayer

            If True = False Then
                'this check no longer necessary

                pFeatureRenderer = pGeoFeatureLayer.Renderer
                bEnableDefinitionQuery = True

                'Make sure renderer isor can handle a Unique Value Renderer 
                If TypeOf pFeatureRenderer Is IUniqueValueRenderer Then
                    'Ensure Counds are equal
                    pUVR = pFeatureRenderer
                    If pUVR.FieldCount > 1 Then bEnableDefinitionQuery = False
                End If

                'Handle a Bivariate Renderer Which contains a Unique Value Renderer
                If TypeOf pFeatureRenderer Is IBivariateRenderer Then
                    pBVR = pFeatureRenderer
                    pFeatureRenderer = pBVR.MainRenderer
                    pUVR = pFeatureRenderer
                    If pUVR.FieldCount > 1 Then bEnableDefinitionQuery = False
                End If

            End If

            If True = True Then
                ' The display table is used instead of the feature class, so fields from joins are
                ' offered too.
                pDisplayTable = pFeatureLayer
                pTable = pDisplayTable.DisplayTable
            Else
                pTable = pFeatureClass
            End If

            pFormLabeler = New FrmLegendLabeler
            pFormLabeler.Application = m_application
            pFormLabeler.LstLabelFields.Items.Clear()
            ' These two entries come ahead of the fields, so index 0 is always "$$LABEL". The
            ' SetSelected(0) call below depends on that.
            pFormLabeler.LstLabelFields.Items.Add("$$LABEL")
            pFormLabeler.LstLabelFields.Items.Add("$$VALUE")
            For i = 0 To pTable.Fields.FieldCount - 1
                ' Alias names are listed, not field names. Option Compare Text makes the "Shape"
                ' test case-insensitive.
                fldName = pTable.Fields.Field(i).AliasName
                If Not (fldName = "Shape") Then
                    pFormLabeler.LstLabelFields.Items.Add(fldName)
                End If
            Next

            'Enable/disable some options depending on if a definition query is set
            If pFLDef.DefinitionExpression = "" Then
                pFormLabeler.OptApplyAll.Checked = True
                pFormLabeler.OptApplyDefinitionQuery.Enabled = False
            Else
                pFormLabeler.OptApplyDefinitionQuery.Checked = True
                pFormLabeler.OptApplyDefinitionQuery.Enabled = True
            End If

            'Enable/disable some options depending on if any features are selected
            If pFeatureSelection.SelectionSet.Count > 0 Then
                pFormLabeler.OptApplySelection.Enabled = True
            Else
                pFormLabeler.OptApplySelection.Enabled = False
            End If

            'Select the first label option
            pFormLabeler.LstLabelFields.SetSelected(0, True)

            ' Read Expression if It exists
            sExpression = ""
            ' This returns an empty string when the layer holds no stored expression, so the text
            ' box then starts empty.
            sExpression = LoadExpressionFromLayer(pGeoFeatureLayer)
            pFormLabeler.OriginalExpression = sExpression
            pFormLabeler.TxtExpression.Text = sExpression


            ' This runs before ShowDialog, while the form's control handles have not yet been
            ' created.
            System.Windows.Forms.Application.EnableVisualStyles()
            ' Modal: OnClick does not return until the form closes.
            pFormLabeler.ShowDialog()

        Catch ex As Exception
            HandledExceptionManager.ShowDialog("An error has occured while attempting to open the Legend Symbol Labeler" & vbCrLf, "", "", ex, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation, HandledExceptionManager.UserErrorDefaultButton.Default)
        End Try
    End Sub

    Public Overrides ReadOnly Property Checked() As Boolean
        Get
        End Get
    End Property

    ''' <summary>
    ''' Returns the first non-empty "SelriNexLegendLabelExpression" value found in the layer's
    ''' extension property sets. Returns an empty string when the layer has no extensions, none of
    ''' them matches, or an error occurs.
    ''' </summary>
    Public Function LoadExpressionFromLayer(ByRef pLayer As ILayer) As String
        Dim sExpression As String
        Dim i As Object
        Dim pLayerExtensions As ILayerExtensions
        Dim pExtension As stdole.IUnknown
        Dim pPropertySet As IPropertySet
        Dim propValue As String
		sExpression = ""
        Dim bFoundExpression As Boolean
		bFoundExpression = False
		' A property set without this property raises an error on GetProperty. Resume Next skips
		' it and the search moves on to the next extension.
		On Error Resume Next
		pLayerExtensions = pLayer
        If Not pLayerExtensions Is Nothing Then
            ' When ExtensionCount is zero the loop body never runs.
            For i = 0 To pLayerExtensions.ExtensionCount - 1
                pExtension = pLayerExtensions.Extension(i)
                If TypeOf pExtension Is IPropertySet Then
                    'Only bother with a property set if we have an item to store
                    pPropertySet = pExtension
                    On Error Resume Next
                    propValue = pPropertySet.GetProperty("SelriNexLegendLabelExpression")
                    ' Len of Nothing is 0, so a missing value and an empty value are both treated
                    ' as absent.
                    If Len(propValue) > 0 Then
					bFoundExpression = True
					Exit For
				End If
                End If
            Next
        End If
		If bFoundExpression Then
			sExpression = propValue
		End If
		Return sExpression
	End Function


End Class
