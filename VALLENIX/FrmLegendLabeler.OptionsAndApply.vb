' Lets the user build a labeling expression for the selected feature layer, apply it to the
' layer's legend symbols, and manage saved expressions ("quick picks") and option check boxes.
' Option check boxes write "TRUE" or "FALSE" strings under a per-user registry key, and quick
' picks are named values in its QuickPicks subkey. CmdApply_Click hands the expression and options
' to pLegendSymbolLabeler, calling MakeLabels first and SetLabels only if that succeeds, then
' saves the expression onto the layer. Option Compare Text makes every "=", "<>" and Select Case
' string test in the file case-insensitive, so ".ucase" matches ".UCase" and a name ending in
' "TXT" counts as "txt".
Option Compare Text
Imports ESRI.ArcGIS.Framework
Imports ESRI.ArcGIS.ArcMapUI
Imports ESRI.ArcGIS.Carto
Imports ESRI.ArcGIS.Geodatabase
Imports ESRI.ArcGIS.esriSystem
Imports Microsoft.Win32

Partial Friend Class FrmLegendLabeler
    Inherits System.Windows.Forms.Form

#Region "Initialization"
    ''' <summary>
    ''' Write-only; the stored IApplication is what CmdApply_Click reads the status bar from, so it
    ''' must be set before Apply is clicked.
    ''' </summary>
    Public WriteOnly Property Application() As IApplication
        Set(ByVal Value As IApplication)
            m_pApp = Value
        End Set
    End Property
#End Region

#Region "Options Tab"
    Private Sub ChkAutoRefreshWarning_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkAutoRefreshWarning.CheckStateChanged
        ' While m_bInitializing is True the handler returns before anything is written, so setting
        ' a box from code during that phase does not save it back.
        If m_bInitializing = True Then Exit Sub

        On Error GoTo LocalError

        Dim strValue As String
        ' Only Unchecked maps to "FALSE"; Checked and Indeterminate are both saved as "TRUE".
        If ChkAutoRefreshWarning.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            strValue = "FALSE"
        Else
            strValue = "TRUE"
        End If

        Dim pCUser As RegistryKey
        pCUser = Microsoft.Win32.Registry.CurrentUser
        Dim pSubKey As RegistryKey
        ' Passing True opens the key for writing; OpenSubKey returns Nothing rather than raising
        ' an error when the key does not exist, which the next test handles.
        pSubKey = pCUser.OpenSubKey("Software\SelriNex\LegendSymbolLabeler", True)

        If pSubKey Is Nothing Then
            MsgBox("Error attempting to find saved settings!  Please reinstall the Legend Symbol Labeler!", MsgBoxStyle.Critical, "Unable to Save Settings")
        Else
            ' Stored as a string value, not a DWORD, so readers of this setting compare against
            ' "TRUE"/"FALSE" text.
            pSubKey.SetValue("Show Auto Refresh Message", strValue)
            pSubKey.Close()
        End If

        Exit Sub
LocalError:
        ' Any registry error such as access denied lands here and the check box keeps its new
        ' state even though nothing was saved.
        MsgBox(Err.Description, MsgBoxStyle.Critical, "Error Attempting To Save Settings")
    End Sub

    Private Sub ChkDisplaySkippedWarning_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkDisplaySkippedWarning.CheckStateChanged
        ' Same guard as the other option boxes: no registry write while m_bInitializing is True.
        If m_bInitializing = True Then Exit Sub

        On Error GoTo LocalError

        Dim strValue As String
        If ChkDisplaySkippedWarning.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            strValue = "FALSE"
        Else
            strValue = "TRUE"
        End If

        Dim pCUser As RegistryKey
        pCUser = Microsoft.Win32.Registry.CurrentUser
        Dim pSubKey As RegistryKey
        pSubKey = pCUser.OpenSubKey("Software\SelriNex\LegendSymbolLabeler", True)

        If pSubKey Is Nothing Then
            MsgBox("Error attempting to find saved settings!  Please reinstall the Legend Symbol Labeler!", MsgBoxStyle.Critical, "Unable to Save Settings")
        Else
            ' Read by CmdApply_Click only through the check box state, which controls whether the
            ' skipped-symbols warning is shown.
            pSubKey.SetValue("Show Skipped Items Message", strValue)
            pSubKey.Close()
        End If

        Exit Sub
LocalError:
        MsgBox(Err.Description, MsgBoxStyle.Critical, "Error Attempting To Save Settings")
    End Sub

    Private Sub chkShowIntroduction_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkShowIntroduction.CheckStateChanged
        ' Returns early while initializing, so neither the tab list nor the registry is touched.
        If m_bInitializing = True Then Exit Sub

        On Error GoTo LocalError

        Dim strValue As String

        If chkShowIntroduction.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            strValue = "FALSE"
            ' RemoveByKey matches the page's Name; if the page is already absent the call does
            ' nothing.
            SSTab1.TabPages.RemoveByKey("TabPageIntroduction")
        Else
            strValue = "TRUE"
            ' The page is put back as the first tab. The tab change happens before the registry
            ' write, so a failed save still leaves the tab shown or hidden.
            SSTab1.TabPages.Insert(0, m_TabPageIntroduction)
        End If

        Dim pCUser As RegistryKey
        pCUser = Microsoft.Win32.Registry.CurrentUser
        Dim pSubKey As RegistryKey
        pSubKey = pCUser.OpenSubKey("Software\SelriNex\LegendSymbolLabeler", True)

        If pSubKey Is Nothing Then
            MsgBox("Error attempting to find saved settings!  Please reinstall the Legend Symbol Labeler!", MsgBoxStyle.Critical, "Unable to Save Settings")
        Else
            pSubKey.SetValue("Show Introduction Tab", strValue)
            pSubKey.Close()
        End If

        Exit Sub
LocalError:
        MsgBox(Err.Description, MsgBoxStyle.Critical, "Error Attempting To Save Settings")
    End Sub

    Private Sub chkShowPurchase_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkShowPurchase.CheckStateChanged
        If m_bInitializing = True Then Exit Sub

        On Error GoTo LocalError

        Dim strValue As String

        If chkShowPurchase.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            SSTab1.TabPages.RemoveByKey("TabPagePurchase")
            strValue = "FALSE"
        Else
            strValue = "TRUE"
            ' Inserted at index 3; TabPages.Insert raises an error when fewer than three pages are
            ' present, which jumps to LocalError before the setting is written.
            SSTab1.TabPages.Insert(3, m_TabPagePurchase)
        End If

        Dim pCUser As RegistryKey
        pCUser = Microsoft.Win32.Registry.CurrentUser
        Dim pSubKey As RegistryKey
        pSubKey = pCUser.OpenSubKey("Software\SelriNex\LegendSymbolLabeler", True)

        If pSubKey Is Nothing Then
            MsgBox("Error attempting to find saved settings!  Please reinstall the Legend Symbol Labeler!", MsgBoxStyle.Critical, "Unable to Save Settings")
        Else
            pSubKey.SetValue("Show Purchase Tab", strValue)
            pSubKey.Close()
        End If

        Exit Sub
LocalError:
        MsgBox(Err.Description, MsgBoxStyle.Critical, "Error Attempting To Save Settings")
    End Sub

    Private Sub chkShowRegister_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkShowRegister.CheckStateChanged
        If m_bInitializing = True Then Exit Sub

        On Error GoTo LocalError

        Dim strValue As String

        If chkShowRegister.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            ' Removed by its Name key, so the page's position at removal time does not matter.
            SSTab1.TabPages.RemoveByKey("TabPageRegister")
            strValue = "FALSE"
        Else
            strValue = "TRUE"
            ' Uses the same index 3 as the Purchase page, so the tab inserted later ends up in
            ' front of the other.
            SSTab1.TabPages.Insert(3, m_TabPageRegister)
        End If

        Dim pCUser As RegistryKey
        pCUser = Microsoft.Win32.Registry.CurrentUser
        Dim pSubKey As RegistryKey
        pSubKey = pCUser.OpenSubKey("Software\SelriNex\LegendSymbolLabeler", True)

        If pSubKey Is Nothing Then
            MsgBox("Error attempting to find saved settings!  Please reinstall the Legend Symbol Labeler!", MsgBoxStyle.Critical, "Unable to Save Settings")
        Else
            pSubKey.SetValue("Show Register Tab", strValue)
            pSubKey.Close()
        End If

        Exit Sub
LocalError:
        MsgBox(Err.Description, MsgBoxStyle.Critical, "Error Attempting To Save Settings")
    End Sub

    Private Sub chkWrapLabels_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkWrapLabels.CheckStateChanged
        If m_bInitializing = True Then Exit Sub

        On Error GoTo LocalError

        Dim strValue As String
        ' Indeterminate counts as "TRUE" here as well; CmdApply_Click reads the box itself, not
        ' this registry value.
        If chkWrapLabels.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            strValue = "FALSE"
        Else
            strValue = "TRUE"
        End If

        Dim pCUser As RegistryKey
        pCUser = Microsoft.Win32.Registry.CurrentUser
        Dim pSubKey As RegistryKey
        pSubKey = pCUser.OpenSubKey("Software\SelriNex\LegendSymbolLabeler", True)

        If pSubKey Is Nothing Then
            MsgBox("Error attempting to find saved settings!  Please reinstall the Legend Symbol Labeler!", MsgBoxStyle.Critical, "Unable to Save Settings")
        Else
            pSubKey.SetValue("Wrap Labels", strValue)
            pSubKey.Close()
        End If

        Exit Sub
LocalError:
        MsgBox(Err.Description, MsgBoxStyle.Critical, "Error Attempting To Save Settings")
    End Sub
#End Region

#Region "Format Tab"
    ''' <summary>
    ''' Shows a help line for the chosen formatting suffix; the cases must match the combo entries'
    ''' text exactly, apart from letter case, or the label is cleared by Case Else.
    ''' </summary>
    Private Sub CmbFormattingStatements_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmbFormattingStatements.SelectedIndexChanged
        Dim strSelectedItem As String
        strSelectedItem = CmbFormattingStatements.Text
        Select Case strSelectedItem
            Case ".Abs"
                lblFormatDescription.Text = ".Abs: Absolute value of a number.  Example: -3.Abs = 3"
            Case ".FormatCurrency"
                lblFormatDescription.Text = ".FormatCurrency: Number formatted to system currency.  Example: 100.FormatCurrency = $100.00"
            Case ".Format(Instructions)"
                lblFormatDescription.Text = ".Format(Instructions): Format strings, numbers and dates using instructions.  See Help for examples."
            Case ".FormatNumber(0)"
                lblFormatDescription.Text = ".FormatNumber(0): Sets number of decimal places.  Example: 2.53.FormatNumber(4) = 2.5300"
            Case ".LCase"
                lblFormatDescription.Text = ".LCase: Sets all characters to lower case.  Example: ""Hello World"".LCase = ""hello world"" "
            Case ".Left(0)"
                lblFormatDescription.Text = ".Left(0): Returns left x number of characters.  Example: ""Hello World"".Left(2) = ""He"" "
            Case ".LTrim"
                lblFormatDescription.Text = ".LTrim: Removes spaces to left of string.  Example: ""   Hello World"".LTrim = ""Hello World"" "
            Case ".Mid(0,0)"
                lblFormatDescription.Text = ".Mid(0,0): Returns middle x number of characters.  Example: ""Hello World"".Mid(7,3) = ""Wor"" "
            Case ".Replace(Search,Replace)"
                lblFormatDescription.Text = ".Replace(Search,Replace): Replace string.  Example: ""Hello World"".Replace(o,xx) = ""Hellxx Wxxrld"" "
            Case ".Right(0)"
                lblFormatDescription.Text = ".Right(0): Returns right x number of characters.  Example: ""Hello World"".Right(2) = ""ld"" "
            Case ".Round(0)"
                lblFormatDescription.Text = ".Round(0): Rounds number to decimal places.  Example: 2.67.Round(0) = 3"
            Case ".RTrim"
                lblFormatDescription.Text = ".RTrim: Removes spaces to right of string.  Example: ""Hello World     "".RTrim = ""Hello World"" "
            Case ".Spaces(0)"
                lblFormatDescription.Text = ".Spaces(0): Inserts spaces between characters.  Example: ""GIS"".Spaces(3) = ""G   I   S"" "
            Case ".TCase"
                lblFormatDescription.Text = ".TCase: Sets first character of each word to upper case.  Example: ""hello world"".TCase = ""Hello World"" "
            Case ".Trim"
                lblFormatDescription.Text = ".Trim: Removes spaces from both sides of string.  Example: ""   Hello World     "".Trim = ""Hello World"" "
            Case ".UCase"
                lblFormatDescription.Text = ".UCase: Sets all characters to upper case.  Example: ""Hello World"".UCase = ""HELLO WORLD"" "
            Case Else
                lblFormatDescription.Text = ""
        End Select
    End Sub

    ''' <summary>
    ''' Loads the expression saved under the selected quick pick name into TxtExpression.
    ''' </summary>
    Private Sub CmbQuickPicks_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmbQuickPicks.SelectedIndexChanged
        On Error GoTo LocalError

        Dim strQuickPickName As String
        strQuickPickName = CmbQuickPicks.Text

        Dim pCUser As RegistryKey
        pCUser = Microsoft.Win32.Registry.CurrentUser
        Dim pSubKey As RegistryKey
        ' Opened read-only (False) because this handler only reads.
        pSubKey = pCUser.OpenSubKey("Software\SelriNex\LegendSymbolLabeler\QuickPicks", False)

        If pSubKey Is Nothing Then
            MsgBox("Error attempting to find saved quick pick!  Please reinstall the Legend Symbol Labeler!", MsgBoxStyle.Critical, "Unable to Save Settings")
        Else
            Dim strExpression As String

            ' GetValue returns Nothing when no value has that name, and Len(Nothing) is 0, so a
            ' missing or empty quick pick exits without changing the text.
            strExpression = pSubKey.GetValue(strQuickPickName)

            If Len(strExpression) <= 0 Then
                Exit Sub
            End If

            ' Asks before replacing only when the box already holds text; an empty box is filled
            ' without a prompt.
            If Len(TxtExpression.Text) > 0 Then
                Dim strResponse
                strResponse = MsgBox("Overwrite existing expression?", MsgBoxStyle.YesNo, "Overwrite Expression?")
                ' The response is compared against MsgBoxResult.No, so any other answer replaces
                ' the expression.
                If strResponse = MsgBoxResult.No Then
                    Exit Sub
                Else
                    TxtExpression.Text = strExpression
                End If
            Else
                TxtExpression.Text = strExpression
            End If
        End If
        Exit Sub
LocalError:
        MsgBox(Err.Description, MsgBoxStyle.Critical, "Error Attempting To Read Quick Pick")
    End Sub

    ''' <summary>
    ''' Inserts a field reference chosen from LstLabelFields at the caret of TxtExpression, with a
    ''' summary suffix picked for the field's type.
    ''' </summary>
    Private Sub CmdAddField_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdAddField.Click
        Dim pActiveView As IActiveView
        pActiveView = m_pDoc.ActiveView
        Dim pContentsView As IContentsView
        pContentsView = m_pDoc.CurrentContentsView
        Dim pGeoFeatureLayer As IGeoFeatureLayer
        ' The selected table-of-contents item is taken to be a feature layer; the display table
        ' below is what FindField searches.
        pGeoFeatureLayer = pContentsView.SelectedItem
        Dim pFeatureClass As IFeatureClass
        pFeatureClass = pGeoFeatureLayer.FeatureClass
        Dim pFeatureLayer As IFeatureLayer
        pFeatureLayer = pGeoFeatureLayer
        Dim pDisplayTable As IDisplayTable
        pDisplayTable = pFeatureLayer
        Dim pDisplayTableTable As ITable
        ' The display table is used rather than the feature class, so the field list comes from
        ' the layer's display table.
        pDisplayTableTable = pDisplayTable.DisplayTable
        Dim pFields As IFields
        pFields = pDisplayTableTable.Fields

        Dim strFieldName As String
        Dim iFieldIndex As Short
        Dim pField As IField
        Dim strFieldType As String

        strFieldName = LstLabelFields.Text

        ' The two special tokens are inserted verbatim without a summary suffix; because
        ' SelectedText is assigned, any highlighted text is replaced.
        If strFieldName = "$$LABEL" Then
            TxtExpression.SelectedText = "$$LABEL"
        ElseIf strFieldName = "$$VALUE" Then
            TxtExpression.SelectedText = "$$VALUE"
        Else
            iFieldIndex = pDisplayTableTable.FindField(strFieldName)
            ' No entry selected, or a name not in the table, gives -1 and inserts nothing.
            If iFieldIndex < 0 Then
                MsgBox("Field """ & strFieldName & """ was not found in the Layer's table!", MsgBoxStyle.Critical, "Invalid Field!")
                Exit Sub
            End If
            pField = pFields.Field(iFieldIndex)
            strFieldType = pField.Type

            Dim strSummaryType As String
            ' Types are sorted into two groups for SelectSummaryType: small integer, integer,
            ' single, double and object ID go to "Number"; string and date go to "String"; every
            ' other type, such as geometry or blob, is refused.
            If strFieldType = esriFieldType.esriFieldTypeSmallInteger Then
                strSummaryType = SelectSummaryType("Number")
            ElseIf strFieldType = esriFieldType.esriFieldTypeInteger Then
                strSummaryType = SelectSummaryType("Number")
            ElseIf strFieldType = esriFieldType.esriFieldTypeSingle Then
                strSummaryType = SelectSummaryType("Number")
            ElseIf strFieldType = esriFieldType.esriFieldTypeDouble Then
                strSummaryType = SelectSummaryType("Number")
            ElseIf strFieldType = esriFieldType.esriFieldTypeString Then
                strSummaryType = SelectSummaryType("String")
            ElseIf strFieldType = esriFieldType.esriFieldTypeOID Then
                strSummaryType = SelectSummaryType("Number")
            ElseIf strFieldType = esriFieldType.esriFieldTypeDate Then
                strSummaryType = SelectSummaryType("String")
            Else
                MsgBox("Can't summerize Geometry or Blob Fields", MsgBoxStyle.Critical, "Invalid Field Type!")
                Exit Sub
            End If

            ' An empty result from SelectSummaryType inserts nothing. Otherwise a field POP yields
            ' "[POP]" followed by the returned suffix.
            If strSummaryType <> "" Then
                TxtExpression.SelectedText = "[" & strFieldName & "]" & strSummaryType
                TxtExpression.Focus()
            End If
        End If
    End Sub

    Private Sub CmdAddFormattingStatement_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdAddFormattingStatement.Click
        Dim strSelectedItem As String
        strSelectedItem = CmbFormattingStatements.Text
        ' Inserts the suffix text as listed, placeholders included, e.g. ".Round(0)", leaving the
        ' user to edit the number.
        TxtExpression.SelectedText = strSelectedItem
        TxtExpression.Focus()
    End Sub

#End Region

#Region "Apply/Save Expression"
    ''' <summary>
    ''' Applies TxtExpression to the selected layer's legend, reporting progress in the application
    ''' status bar.
    ''' </summary>
    Private Sub CmdApply_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdApply.Click
        ' With Resume Next a failing step does not stop the handler, so the status bar animation
        ' is still stopped and its message cleared at the end.
        On Error Resume Next

        Dim pStatusBar As IStatusBar
        pStatusBar = m_pApp.StatusBar
        pStatusBar.ProgressAnimation.Show()
        pStatusBar.ProgressAnimation.Step()
        pStatusBar.Message(0) = "Creating Symbol Labels..."

        Dim pActiveView As IActiveView
        pActiveView = m_pDoc.ActiveView
        Dim pContentsView As IContentsView
        pContentsView = m_pDoc.CurrentContentsView
        Dim pLayer As ILayer
        pLayer = pContentsView.SelectedItem
        ' The selected layer is also made the contents view's context item.
        pContentsView.ContextItem = pLayer

        ' The labeler's options are all assigned before MakeLabels, which runs with the options as
        ' they stand at that call.
        pLegendSymbolLabeler.ApplyDefinitionQuery = OptApplyDefinitionQuery.Checked
        pLegendSymbolLabeler.ApplySelectionSet = OptApplySelection.Checked

        Dim sWrapTextLength As Short
        ' The wrap length is used only when the box is checked and the text is numeric: "25" gives
        ' 25, "0" or "-3" gives 0, and "abc" or an unchecked box gives 0.
        If chkWrapLabels.CheckState = System.Windows.Forms.CheckState.Checked And IsNumeric(txtWrapLength.Text) = True Then
            sWrapTextLength = txtWrapLength.Text
            If sWrapTextLength > 0 Then
                pLegendSymbolLabeler.WrapTextIfLongerThan = sWrapTextLength
            Else
                pLegendSymbolLabeler.WrapTextIfLongerThan = 0
            End If
        Else
            pLegendSymbolLabeler.WrapTextIfLongerThan = 0
        End If

        Dim bResult As Boolean

        ' The labeler's own messages are turned off; failures are shown below from its Message
        ' property instead.
        pLegendSymbolLabeler.ShowMessages = False
        Select Case ChkAllOtherValues.CheckState
            ' Checked and Indeterminate both turn UpdateAllOtherValues on.
            Case Is <> CheckState.Unchecked
                pLegendSymbolLabeler.UpdateAllOtherValues = True
            Case Else
                pLegendSymbolLabeler.UpdateAllOtherValues = False
        End Select

        ' The expression is passed in parentheses, so it goes as a value copy of the text.
        bResult = pLegendSymbolLabeler.MakeLabels(pLayer, (TxtExpression.Text))

        If bResult = True Then
            ' SetLabels runs only after MakeLabels succeeds, and writes the generated labels onto
            ' pLayer.
            bResult = pLegendSymbolLabeler.SetLabels(pLayer)
            If (bResult = True) Then
                pContentsView.Refresh(System.DBNull.Value)
                Dim pDocDirty As IDocumentDirty
                pDocDirty = m_pDoc
                ' Marks the map document as modified so the new labels are treated as an unsaved
                ' change.
                pDocDirty.SetDirty()
                RefreshLegends()
                ' Reset becomes available only after labels have been applied successfully.
                CmdReset.Enabled = True
                ' The empty Then branch means the notice appears unless the box is Unchecked.
                If ChkAutoRefreshWarning.CheckState = System.Windows.Forms.CheckState.Unchecked Then
                Else
                    Dim strMessage As String
                    strMessage = "IMPORTANT: The resulting labels do not ""Auto Refresh"" when the Layer changes!  You must re-apply the labeling expression whenever changes affecting labels are made to the Layer's legend or data source." & vbCrLf & vbCrLf & "(see the Options tab to disable this message)"
                    MsgBox(strMessage, MsgBoxStyle.Information, "Labels Do Not Auto Refresh!")
                End If
                ' SkippedLegendItems is read after SetLabels, so it reflects this run.
                If pLegendSymbolLabeler.SkippedLegendItems = True Then
                    If ChkDisplaySkippedWarning.CheckState = System.Windows.Forms.CheckState.Unchecked Then
                    Else
                        Dim strMessage As String
                        strMessage = "Some legend symbols had no corresponding values in Layer's table and were skipped!" & vbCrLf & vbCrLf & "(see the Options tab to disable this message)"
                        MsgBox(strMessage, MsgBoxStyle.Exclamation, "Skipped Symbols!")
                    End If
                End If

                ' The expression is stored on the layer only after labels were set without error.
                SaveExpressionToLayer(pLayer, TxtExpression.Text)
            Else
                MsgBox(pLegendSymbolLabeler.Message, MsgBoxStyle.Critical, "Error Setting Legend Labels!")
            End If
        Else
            MsgBox(pLegendSymbolLabeler.Message, MsgBoxStyle.Critical, "Error Generating Labels!")
        End If

        pStatusBar.ProgressAnimation.Stop()
        pStatusBar.ProgressAnimation.Hide()
        pStatusBar.Message(0) = ""
    End Sub

    Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdCancel.Click
        ' Hidden first, then closed.
        Me.Hide()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Removes the selected quick pick from the registry and the combo box, then rewrites the
    ''' comma-separated QuickPickList value to match.
    ''' </summary>
    Private Sub CmdDeleteQuickPick_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdDeleteQuickPick.Click
        On Error GoTo LocalError

        Dim strQuickPickName As String
        strQuickPickName = CmbQuickPicks.Text

        ' An empty combo text means nothing to delete, so the method exits without a prompt.
        If Len(strQuickPickName) <= 0 Then
            Exit Sub
        End If

        Dim strResponse
        strResponse = MsgBox("Delete Quick Pick: " & strQuickPickName & "?", MsgBoxStyle.YesNo, "Delete Quick Pick?")
        If strResponse = MsgBoxResult.No Then
            Exit Sub
        End If

        Dim pCUser As RegistryKey
        pCUser = Microsoft.Win32.Registry.CurrentUser
        Dim pSubKey As RegistryKey
        ' Opened writable because both DeleteValue and SetValue follow.
        pSubKey = pCUser.OpenSubKey("Software\SelriNex\LegendSymbolLabeler\QuickPicks", True)

        If pSubKey Is Nothing Then
            MsgBox("Error attempting to find delete settings!  Please reinstall the Legend Symbol Labeler!", MsgBoxStyle.Critical, "Unable to Delete Settings")
            Exit Sub
        End If

        ' DeleteValue raises an error if no value has this name, which jumps to LocalError before
        ' the combo box changes.
        pSubKey.DeleteValue(strQuickPickName)
        CmbQuickPicks.Items.RemoveAt(CmbQuickPicks.SelectedIndex)

        Dim i
        Dim strQuickPickList As String
        strQuickPickList = ""
        ' Rebuilds the list from the remaining items: items A and B give "A,B," and the trailing
        ' comma is trimmed to "A,B".
        For i = 0 To CmbQuickPicks.Items.Count - 1
            strQuickPickList = strQuickPickList & Compatibility.VB6.GetItemString(CmbQuickPicks, i) & ","
        Next i

        ' With no items left the list stays "" and that empty string is saved.
        If Len(strQuickPickList) > 0 Then
            strQuickPickList = Strings.Left(strQuickPickList, Len(strQuickPickList) - 1)
        End If

        pSubKey.SetValue("QuickPickList", strQuickPickList)
        ' Called after the registry value is rewritten, so it works from the updated list.
        UpdateQuickPickList()
        Exit Sub
LocalError:
        MsgBox(Err.Description, MsgBoxStyle.Critical, "Error Attempting To Delete Settings")
    End Sub

    Private Sub cmdExportQuickPicks_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExportQuickPicks.Click
        ' Writes every quick pick's name and expression to a text file the user chooses.
        If CmbQuickPicks.Items.Count <= 0 Then
            MsgBox("No quick picks to save!", MsgBoxStyle.Exclamation, "Nothing to Save!")
            Exit Sub
        End If

        If Len(CommonDialog1Save.FileName) <= 0 Then
            CommonDialog1Save.FileName = "QuickPicks.txt"
        Else
            ' Any previous file name not ending in "txt" (case-insensitive here) is replaced by
            ' the default "QuickPicks.txt".
            If Strings.Right(CommonDialog1Save.FileName, 3) <> "txt" Then
                CommonDialog1Save.FileName = "QuickPicks.txt"
            End If
        End If

        CommonDialog1Save.Filter = "Text Document (*.txt)|*.txt|All files (*.*)|*.*"
        CommonDialog1Save.FileName = CommonDialog1Save.FileName
        CommonDialog1Save.FilterIndex = 1
        If Not CommonDialog1Save.ShowDialog() = DialogResult.OK Then Exit Sub

        Dim strFileName As String
        strFileName = CommonDialog1Save.FileName
        If Len(strFileName) = 0 Then
            Exit Sub
        End If

        ' A chosen name without a "txt" ending gets ".txt" appended, e.g. "Picks" becomes
        ' "Picks.txt".
        If Strings.Right(strFileName, 3) <> "txt" Then
            strFileName = strFileName & ".txt"
        End If

        ' OpenMode.Output creates the file or overwrites an existing one; file number 1 is used
        ' through to FileClose.
        FileOpen(1, strFileName, OpenMode.Output)

        Dim i
        For i = 0 To CmbQuickPicks.Items.Count - 1
            Dim strQuickPickName As String
            strQuickPickName = CmbQuickPicks.Items.Item(i).ToString
            Dim pCUser As RegistryKey
            pCUser = Microsoft.Win32.Registry.CurrentUser
            Dim pSubKey As RegistryKey
            pSubKey = pCUser.OpenSubKey("Software\SelriNex\LegendSymbolLabeler\QuickPicks", True)

            ' If the QuickPicks key cannot be opened, that item is skipped with no message.
            If pSubKey Is Nothing Then
            Else
                Dim strExpression As String
                strExpression = pSubKey.GetValue(strQuickPickName)
                ' PrintLine adds its own line break after the embedded vbCrLf, so each entry is
                ' the "Name:" line, a blank line, the expression, then another blank line.
                PrintLine(1, strQuickPickName & ":" & vbCrLf)
                PrintLine(1, strExpression & vbCrLf)
            End If
        Next i

        ' The current contents of TxtExpression are written after all quick picks as the last
        ' line.
        PrintLine(1, TxtExpression.Text)

        FileClose(1)

        MsgBox("Quick Picks have been saved to: " & strFileName, MsgBoxStyle.Information)
    End Sub

    Private Sub CmdHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdHelp.Click
        ' Opens the compiled help file by name, passing 0 for the other three arguments.
        HtmlHelp(0, "AdvancedLegendSymbolLabelTool.chm", 0, 0)
    End Sub

    ''' <summary>
    ''' Declared WithEvents so a handler for this button can use a Handles clause.
    ''' </summary>
    Public WithEvents CmdOK As System.Windows.Forms.Button

#End Region
End Class
