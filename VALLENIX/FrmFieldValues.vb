Option Strict Off
Option Explicit On
Imports ESRI.ArcGIS.ArcMapUI
Imports ESRI.ArcGIS.Carto
Imports ESRI.ArcGIS.Framework
Imports ESRI.ArcGIS.Geodatabase
Partial Friend Class FrmFieldValues
    ''' <summary>
    ''' Set by the caller before the form is shown. When mbOptApplySelection is also True, the
    ''' selection set is used and the definition query is ignored.
    ''' </summary>
    Public mbOptApplyDefinitionQuery As Boolean
    Public mbOptApplySelection As Boolean
    Public msFieldName As String = ""

    Private m_pApp As IApplication

    ''' <summary>
    ''' Must be set before the form loads, because Load reads the document from m_pApp.
    ''' </summary>
    Public WriteOnly Property Application() As IApplication
        Set(ByVal Value As IApplication)
            m_pApp = Value
        End Set
    End Property

    ''' <summary>
    ''' Lists the values of msFieldName in the selected layer's display table, sorted and once
    ''' each, from the same rows the labeler reads: the selection, the definition query, or all.
    ''' $$LABEL and $$VALUE list the legend classes' labels or values instead.
    ''' </summary>
    Private Sub FrmFieldValues_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' Any failure below shows Err.Description and ends the load, leaving the list with
        ' whatever was already added.
        On Error GoTo LocalError

        Dim pMxDoc As IMxDocument
        Dim pLayer As ILayer
        Dim pDisplayTable As IDisplayTable
        Dim pTable As ITable
        Dim pFilter As IQueryFilter
        Dim pCursor As ICursor
        Dim pRow As IRow
        Dim iFieldIndex As Integer
        Dim vValue As Object
        Dim pValues As New ArrayList

        pMxDoc = m_pApp.Document
        ' The selected contents item is used as the layer. Load goes on to cast it to
        ' IDisplayTable, and for a definition query also to IFeatureLayerDefinition.
        pLayer = pMxDoc.CurrentContentsView.SelectedItem
        lblPrompt.Text = "Values of " & msFieldName & ":"
        lstValues.Items.Clear()

        ' This file uses the default binary comparison, so the tokens must be upper case.
        ' "$$label" is looked up as an ordinary field name.
        If msFieldName = "$$LABEL" Or msFieldName = "$$VALUE" Then
            Dim pLabeler As New ELDAREL.FENDEVEXLegendSymbolLabeler
            pLabeler.ApplyDefinitionQuery = mbOptApplyDefinitionQuery
            pLabeler.ApplySelectionSet = mbOptApplySelection
            If pLabeler.MakeLabels(pLayer, msFieldName) Then
                For Each vValue In pLabeler.Labels
                    lstValues.Items.Add(vValue)
                Next
            Else
                MsgBox(pLabeler.Message, MsgBoxStyle.Critical, "Error Reading Field Values")
            End If
            Exit Sub
        End If

        pDisplayTable = pLayer
        pTable = pDisplayTable.DisplayTable
        iFieldIndex = pTable.FindField(msFieldName)
        If mbOptApplySelection Then
            pDisplayTable.DisplaySelectionSet.Search(Nothing, False, pCursor)
        Else
            ' With no WhereClause set, the filter matches every row of the display table.
            pFilter = New QueryFilterClass
            If mbOptApplyDefinitionQuery Then pFilter.WhereClause = CType(pLayer, IFeatureLayerDefinition).DefinitionExpression
            pCursor = pTable.Search(pFilter, False)
        End If

        pRow = pCursor.NextRow
        Do While Not pRow Is Nothing
            vValue = pRow.get_Value(iFieldIndex)
            ' Null values are skipped, and Contains keeps each value only once. For example, rows
            ' holding 3, Null, 1 and 3 give the list 1, 3 after sorting.
            If Not IsDBNull(vValue) And Not pValues.Contains(vValue) Then pValues.Add(vValue)
            pRow = pCursor.NextRow
        Loop
        pValues.Sort()
        For Each vValue In pValues
            lstValues.Items.Add(vValue)
        Next
        Exit Sub
LocalError:
        MsgBox(Err.Description, MsgBoxStyle.Critical, "Error Reading Field Values")
    End Sub

    Private Sub CmdClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdClose.Click
        Me.Close()
    End Sub

End Class
