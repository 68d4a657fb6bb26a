' Shows details of the field picked in the label-field list and stores a label expression on a
' layer. The two pseudo-fields $$LABEL and $$VALUE get fixed descriptions. Any other name is
' looked up in the display table of the layer selected in the table of contents, and its name,
' alias, type, length, precision and scale are shown. The apply handler runs after every outcome.
' SaveExpressionToLayer keeps the expression in a property-set layer extension under one fixed
' key, replacing the first set that already holds a non-empty value. OK applies, then closes
' through the cancel handler.
Option Compare Text
Option Strict Off
Option Explicit On
Imports ESRI.ArcGIS.Carto
Imports ESRI.ArcGIS.ArcMapUI
Imports ESRI.ArcGIS.Geodatabase
Imports ESRI.ArcGIS.Framework
Imports ESRI.ArcGIS.Geometry
Imports ESRI.ArcGIS.Display

Partial Friend Class FrmLegendLabeler
    Inherits System.Windows.Forms.Form

    Private Sub CmdShowType_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdShowType.Click
        Dim sFieldName As String
        Dim sText As String = ""
        sFieldName = LstLabelFields.Text

        ' Option Compare Text makes these cases ignore letter case, so "$$label" also matches.
        Select Case sFieldName

            Case "$$LABEL"
                sText = "$$LABEL - The legend symbol's current label"
                MsgBox(sText, MsgBoxStyle.Information Or MsgBoxStyle.OkOnly, "Field Information")
            Case "$$VALUE"
                sText = "$$VALUE - The legend symbol's current value"
                MsgBox(sText, MsgBoxStyle.Information Or MsgBoxStyle.OkOnly, "Field Information")
            Case Else


                Dim pActiveView As IActiveView
                Dim pContentsView As IContentsView
                Dim pDTable As IDisplayTable
                Dim pFeatureClass As IFeatureClass
                Dim pFLayer As IFeatureLayer
                Dim pField As IField
                Dim iFieldIndex As Short
                Dim pFields As IFields
                Dim pFeatureLayer As IGeoFeatureLayer
                Dim pTable As ESRI.ArcGIS.Geodatabase.ITable
                Dim nlen As Integer

                pActiveView = m_pDoc.ActiveView
                pContentsView = m_pDoc.CurrentContentsView
                ' The contents view's selected item must be a feature layer, as the conversions
                ' here assume.
                pFeatureLayer = pContentsView.SelectedItem
                pFeatureClass = pFeatureLayer.FeatureClass

                pFLayer = pFeatureLayer
                pDTable = pFLayer
                ' The display table is used so that fields brought in by joins can also be found.
                pTable = pDTable.DisplayTable
                pFields = pTable.Fields

                ' FindField gives -1 for a name not in that table, or for no entry selected. That is
                ' reported, and the apply handler below still runs.
                iFieldIndex = pTable.FindField(sFieldName)
                If iFieldIndex < 0 Then
                    MsgBox("Field """ & sFieldName & """ was not found in the Layer's table!", MsgBoxStyle.Critical, "Field Information")
                    ' Exit Select skips the information box but still reaches the apply call at
                    ' the end.
                    Exit Select
                End If
                pField = pFields.Field(iFieldIndex)

                sText = sText & "FIELD INFORMATION" & vbCrLf & vbCrLf
                sText = sText & "NAME: " & pField.Name.ToString & vbCrLf
                sText = sText & "ALIAS: " & pField.AliasName.ToString & vbCrLf
                sText = sText & "TYPE: " & pField.Type.ToString & vbCrLf

                ' One integer is reused to print length, precision and scale in turn.
                nlen = pField.Length
                sText = sText & "LENGTH: " & nlen.ToString & vbCrLf

                nlen = pField.Precision
                sText = sText & "PRECISION: " & nlen.ToString & vbCrLf

                nlen = pField.Scale
                sText = sText & "SCALE: " & nlen.ToString & vbCrLf

                MsgBox(sText, MsgBoxStyle.Information Or MsgBoxStyle.OkOnly, "LAYER: " & pFeatureLayer.Name.ToString)
        End Select

        ' Runs for every path, including the pseudo-fields and a field that is not found.
        CmdApply_Click(CmdApply, New System.EventArgs())

    End Sub



    ''' <summary>
    ''' Saving a new value for a layer removes only the first matching set, then appends a fresh
    ''' one.
    ''' </summary>
    Sub SaveExpressionToLayer(ByRef pLayer As ESRI.ArcGIS.Carto.ILayer, ByVal sExpression As String)
        Dim bRemoveExtension As Boolean
        Dim bIsAPropertySet As Boolean
        Dim i As Object

        bRemoveExtension = False
        bIsAPropertySet = False

        ' A failing call, such as a failed read of the key, is skipped. sCurrentValue then keeps
        ' its earlier, empty value, so that set is not matched.
        On Error Resume Next

        Dim pLayerExtensions As ILayerExtensions
        Dim pUnknown As stdole.IUnknown
        Dim pPropertySet As ESRI.ArcGIS.esriSystem.IPropertySet
        Dim pLayerExtensionsUnknown As stdole.IUnknown
        Dim pLayerExtensionsPropertySet As ESRI.ArcGIS.esriSystem.IPropertySet

        Dim sCurrentValue As String = ""
        pLayerExtensions = pLayer

        ' If the layer cannot be used as ILayerExtensions, the variable stays Nothing and nothing
        ' is saved.
        If Not pLayerExtensions Is Nothing Then
            For i = 0 To pLayerExtensions.ExtensionCount - 1
                bIsAPropertySet = False
                pLayerExtensionsUnknown = pLayerExtensions.Extension(i)

                If TypeOf pLayerExtensionsUnknown Is ESRI.ArcGIS.esriSystem.IPropertySet Then  'if so, the property set should be saved in the layer file with the layer
                    bIsAPropertySet = True
                    pLayerExtensionsPropertySet = pLayerExtensionsUnknown

                    sCurrentValue = CStr(pLayerExtensionsPropertySet.GetProperty("SelriNexLegendLabelExpression"))

                    If Len(sCurrentValue) > 0 Then
                        bRemoveExtension = True
                        Exit For
                    End If
                End If
            Next i

            If bRemoveExtension Then
                ' After Exit For, i still holds the matched index. For example, a match at
                ' extension 1 removes extension 1, and the new set is added at the end.
                pLayerExtensions.RemoveExtension(i)
            End If

            'save the new property set with the layer
            pPropertySet = New ESRI.ArcGIS.esriSystem.PropertySet
            ' The new set holds only this key, so other properties in a removed set are not
            ' carried over.
            pPropertySet.SetProperty("SelriNexLegendLabelExpression", sExpression)
            pUnknown = pPropertySet
            pLayerExtensions.AddExtension(pUnknown)
        End If

    End Sub

    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdOK.Click
        CmdApply_Click(CmdApply, New System.EventArgs())
        CmdCancel_Click(CmdCancel, New System.EventArgs())
    End Sub

End Class
