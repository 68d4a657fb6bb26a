' Runs the legend-labeling dialog: loading it, handling its buttons, and reacting to text changes.
' On load it fills the formatting list and reads settings from the registry: registration values
' from the machine hive, and tool options and quick picks from the user hive. Expressions in
' TxtExpression move to and from text files and named registry quick picks. Verify and reset hand
' the layer selected in the table of contents to pLegendSymbolLabeler. The load handler must run
' first because it sets m_pDoc and pLegendSymbolLabeler, which the other handlers use. Option
' Compare Text makes the = and <> string tests below case-insensitive, so "true" matches "TRUE".
Option Compare Text
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports ESRI.ArcGIS
Imports ESRI.ArcGIS.Carto
Imports ESRI.ArcGIS.Geodatabase
Imports ESRI.ArcGIS.ArcMapUI
Imports ESRI.ArcGIS.Geometry
Imports ESRI.ArcGIS.Display
Imports Microsoft.Win32
Partial Friend Class FrmLegendLabeler
   Inherits System.Windows.Forms.Form

   ''' <summary>
   ''' Reads a chosen text file into TxtExpression. Setting the text fires
   ''' TxtExpression_TextChanged, which enables the save, verify, apply, OK and quick-pick buttons
   ''' when the file was not empty.
   ''' </summary>
   Private Sub CmdLoadExpression_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdLoadExpression.Click
        Dim sInputValue As String
      Dim FullPath As String

      ' The previous file name is kept only if it ends in "txt" in any case. For example,
      ' "Rules.TXT" stays, but "Rules.csv" is replaced by the default name.
      If Len(CommonDialog1Open.FileName) <= 0 Then
         CommonDialog1Open.FileName = "LabelExpression.txt"
      ElseIf Strings.Right(CommonDialog1Open.FileName, 3) <> "txt" Then
         CommonDialog1Open.FileName = "LabelExpression.txt"
      End If
      CommonDialog1Open.Filter = "Text Document (*.txt)|*.txt|All files (*.*)|*.*"
      CommonDialog1Open.FileName = CommonDialog1Open.FileName
      CommonDialog1Open.FilterIndex = 1
      ' Cancelling leaves the current expression untouched.
      If CommonDialog1Open.ShowDialog() <> Windows.Forms.DialogResult.OK Then
         Exit Sub
      End If
      FullPath = CommonDialog1Open.FileName
      If Len(FullPath) = 0 Then Exit Sub

      ' The whole file is read in one InputString call sized by LOF, so line breaks in a
      ' multi-line expression are kept as written.
      FileOpen(1, FullPath, OpenMode.Input)
      sInputValue = InputString(1, LOF(1))
      FileClose(1)
      TxtExpression.Text = sInputValue

   End Sub
   ''' <summary>
   ''' Stores the three registration boxes as values under the tool's key in HKEY_LOCAL_MACHINE. The
   ''' key is only opened here, never created, so it must already exist.
   ''' </summary>
   Private Sub CmdRegister_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdRegister.Click
        Dim RK As RegistryKey
        Dim subKey As RegistryKey

      On Error GoTo RegisterError

      RK = Registry.LocalMachine
      ' True opens the key for writing. Without write rights to this hive, OpenSubKey throws, and
      ' On Error sends control to RegisterError.
      subKey = RK.OpenSubKey("Software\SelriNex\LegendSymbolLabeler", True)
      If subKey Is Nothing Then
         MsgBox("Error attempting to find registry settings!  Please reinstall the Legend Symbol Labeler!", MsgBoxStyle.ApplicationModal + MsgBoxStyle.Critical, "Unable to Register Software")
      Else
         subKey.SetValue("User Name", Me.TxtRegisteredUserName.Text)
         subKey.SetValue("Organization Name", Me.TxtRegisteredCompany.Text)
         subKey.SetValue("Serial Number", Me.TxtRegisterationNumber.Text)
         MsgBox("Thank you for registering the Advanced Legend Symbol tool!", MsgBoxStyle.ApplicationModal + MsgBoxStyle.Information, "Registration Information Recorded")
      End If

      Exit Sub
' Any runtime error, such as a denied write, ends here with its description shown.
RegisterError:
      MsgBox(Err.Description, MsgBoxStyle.ApplicationModal + MsgBoxStyle.Critical, "Error Attempting To Register Software")
      Exit Sub

   End Sub
   ''' <summary>
   ''' Resets the labels of the layer selected in the table of contents. On success it redraws the
   ''' contents view and every legend on the page layout, then stores OriginalExpression back on the
   ''' layer through SaveExpressionToLayer. On failure it shows the labeler's Message text.
   ''' </summary>
   Private Sub CmdReset_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdReset.Click
        Dim v As Boolean
        Dim ActiveView As IActiveView
        Dim ContentsView As IContentsView
        Dim Layer As ILayer

      ActiveView = m_pDoc.ActiveView
      ContentsView = m_pDoc.CurrentContentsView
      Layer = ContentsView.SelectedItem
      ContentsView.ContextItem = Layer

      ' Message display is turned off here, and the failure text is read from Message below
      ' instead.
      pLegendSymbolLabeler.ShowMessages = False
      v = pLegendSymbolLabeler.ResetLabels(Layer)
      If v Then
         ContentsView.Refresh(System.DBNull.Value)
         ' RefreshLegends also resizes each legend frame to fit its reset content.
         RefreshLegends()
         Call SaveExpressionToLayer(Layer, OriginalExpression)
      Else
         MsgBox(pLegendSymbolLabeler.Message, MsgBoxStyle.ApplicationModal + MsgBoxStyle.Critical, "Error Attempting To Reset Labels!")
      End If
   End Sub

   ''' <summary>
   ''' Writes TxtExpression to a chosen text file, using the same default-name rule as the load
   ''' handler.
   ''' </summary>
   Private Sub CmdSaveExpression_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdSaveExpression.Click
        Dim FullPath As String

      If Len(CommonDialog1Save.FileName) <= 0 Then
         CommonDialog1Save.FileName = "LabelExpression.txt"
      ElseIf Strings.Right(CommonDialog1Save.FileName, 3) <> "txt" Then
         CommonDialog1Save.FileName = "LabelExpression.txt"
      End If
      CommonDialog1Save.Filter = "Text Document (*.txt)|*.txt|All files (*.*)|*.*"
      CommonDialog1Save.FileName = CommonDialog1Save.FileName
      CommonDialog1Save.FilterIndex = 1
      If CommonDialog1Save.ShowDialog() <> Windows.Forms.DialogResult.OK Then
         Exit Sub
      End If
      FullPath = CommonDialog1Save.FileName
      If Len(FullPath) = 0 Then Exit Sub
      ' For example, "rules" becomes "rules.txt" and "rules.TXT" stays as it is. "rules.text" ends
      ' in "ext", so it becomes "rules.text.txt".
      If Strings.Right(FullPath, 3) <> "txt" Then FullPath = FullPath + ".txt"
      ' Output mode creates or overwrites the file. PrintLine adds a line break after the text, so
      ' reloading the file gives the expression plus one trailing newline.
      FileOpen(1, FullPath, OpenMode.Output)
      PrintLine(1, TxtExpression.Text)
      FileClose(1)
      MsgBox("Expression has been saved to: " & FullPath, MsgBoxStyle.Information)

   End Sub
   ''' <summary>
   ''' Saves the current expression under a user-given name as a value in the QuickPicks subkey of
   ''' HKEY_CURRENT_USER. It then rewrites QuickPickList as the comma-joined combo items, which
   ''' UpdateQuickPickList later splits to rebuild the combo.
   ''' </summary>
   Private Sub CmdSaveQuickPick_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdSaveQuickPick.Click
        Dim c As Object
        Dim QuickPickName As String
        Dim Exists As Boolean

        Dim Response As Object
        Dim RK As RegistryKey
        Dim subKey As RegistryKey
        Dim sQuickPickList As String

      On Error GoTo ErrorHandler

      QuickPickName = InputBox("Enter Quick Pick Name:", "Save Quick Pick", "")
      QuickPickName = Trim(QuickPickName)
      ' Commas separate names in QuickPickList, so they become spaces. For example, input " A,B "
      ' is trimmed to "A,B" and stored as "A B".
      QuickPickName = Replace(QuickPickName, ",", " ")
      If QuickPickName = "" Then Exit Sub

      Exists = False
      ' The match ignores case, so "Roads" finds an existing "roads". Registry value names also
      ' ignore case, so saving then updates the old entry.
      For c = 0 To CmbQuickPicks.Items.Count - 1
         If StrComp(QuickPickName, GetItemString(CmbQuickPicks, c), CompareMethod.Text) = 0 Then Exists = True
      Next c
      If Exists Then
         Response = MsgBox("This quick pick name already exists!" & vbCrLf & vbCrLf & "Update existing quick pick?", MsgBoxStyle.ApplicationModal + MsgBoxStyle.YesNo, "Overwrite Quick Pick?")
         If Response = MsgBoxResult.No Then
            Exit Sub
         End If
      Else
         ' The new name goes into the combo before the registry writes, so the list built below
         ' already contains it.
         CmbQuickPicks.Items.Add(QuickPickName)

      End If

      RK = Registry.CurrentUser
      subKey = RK.OpenSubKey("Software\SelriNex\LegendSymbolLabeler", True)
      ' The parent key must already exist; only the QuickPicks subkey is created on demand, and
      ' then reopened writable.
      If subKey Is Nothing Then
         GoTo FieldsError
      Else
         subKey = RK.OpenSubKey("Software\SelriNex\LegendSymbolLabeler\QuickPicks", True)
         If subKey Is Nothing Then
            RK.CreateSubKey("Software\SelriNex\LegendSymbolLabeler\QuickPicks")
            subKey = RK.OpenSubKey("Software\SelriNex\LegendSymbolLabeler\QuickPicks", True)
            If subKey Is Nothing Then
               GoTo FieldsError
            Else
               ' Each vbNewLine becomes a space, so a two-line expression is stored as a single
               ' line.
               subKey.SetValue(QuickPickName, Replace(Me.TxtExpression.Text, vbNewLine, " "))
            End If
         Else
            subKey.SetValue(QuickPickName, Replace(Me.TxtExpression.Text, vbNewLine, " "))
         End If

         sQuickPickList = ""
         For c = 0 To CmbQuickPicks.Items.Count - 1
            sQuickPickList = sQuickPickList & GetItemString(CmbQuickPicks, c) & ","
         Next c
         ' Drops the trailing comma: items "Roads" and "Parcels" give "Roads,Parcels," and then
         ' "Roads,Parcels". The combo holds at least the matched or newly added name here, so
         ' there is always a comma to remove.
         sQuickPickList = Strings.Left(sQuickPickList, Len(sQuickPickList) - 1)
         subKey.SetValue("QuickPickList", sQuickPickList)

         ' Re-reading the list also updates whether the delete button is enabled.
         Call UpdateQuickPickList()
      End If
      Exit Sub
FieldsError:
      MsgBox("Error attempting to save settings!  Please reinstall the Legend Symbol Labeler!", MsgBoxStyle.ApplicationModal + MsgBoxStyle.Critical, "Unable to Save Settings")
      Exit Sub

ErrorHandler:
      MsgBox(Err.Description, MsgBoxStyle.ApplicationModal + MsgBoxStyle.Critical, "Error Attempting To Save Settings")
      Exit Sub
   End Sub
   ''' <summary>
   ''' Opens FrmFieldValues modally for the field selected in LstLabelFields. It passes the
   ''' application and the definition-query and selection options, and centres the form over this
   ''' one.
   ''' </summary>
   Private Sub CmdShowValues_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdShowValues.Click
        Dim frmFieldValues As FrmFieldValues

      frmFieldValues = New FrmFieldValues
      frmFieldValues.Application = m_pApp
      frmFieldValues.mbOptApplyDefinitionQuery = OptApplyDefinitionQuery.Checked
      frmFieldValues.mbOptApplySelection = OptApplySelection.Checked
      frmFieldValues.msFieldName = LstLabelFields.Text
      ' The new Left is this form's left plus half its width minus half the child's width. For
      ' example, Left 100, Width 600 and a child width of 200 give 100 + 300 - 100 = 300, apart
      ' from twip rounding.
      frmFieldValues.Left = TwipsToPixelsX(PixelsToTwipsX(Me.Left) + PixelsToTwipsX(CDbl(Me.Width)) / 2# - PixelsToTwipsX(frmFieldValues.Width) / 2#)
      frmFieldValues.Top = TwipsToPixelsY(PixelsToTwipsY(Me.Top) + PixelsToTwipsY(CDbl(Me.Height)) / 2# - PixelsToTwipsY(frmFieldValues.Height) / 2#)
      frmFieldValues.ShowDialog()

   End Sub

   ''' <summary>
   ''' Passes both option states, the expression text and ChkDetailedVerify.CheckState to
   ''' VerifyExpression. Unlike the reset handler, this one sets ShowMessages to True.
   ''' </summary>
   Private Sub CmdVerifyExpression_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdVerifyExpression.Click
        Dim v As Boolean
        Dim ActiveView As IActiveView
        Dim ContentsView As IContentsView
        Dim Layer As ILayer

      ActiveView = m_pDoc.ActiveView
      ContentsView = m_pDoc.CurrentContentsView
      Layer = ContentsView.SelectedItem

      pLegendSymbolLabeler.ApplyDefinitionQuery = OptApplyDefinitionQuery.Checked
      pLegendSymbolLabeler.ApplySelectionSet = OptApplySelection.Checked

      pLegendSymbolLabeler.ShowMessages = True
      v = pLegendSymbolLabeler.VerifyExpression(Layer, TxtExpression.Text, True, ChkDetailedVerify.CheckState)

   End Sub
   ''' <summary>
   ''' m_pApp must be set before the form loads, because the document, and through it the active
   ''' view and contents view, comes from m_pApp. m_bInitializing stays True for the whole body.
   ''' </summary>
   Private Sub FrmLegendLabeler_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
      m_bInitializing = True
      m_pDoc = m_pApp.Document

      pLegendSymbolLabeler = New ELDAREL.FENDEVEXLegendSymbolLabeler
      ' The pages are captured by index before GetToolOptions can remove some, because removal
      ' shifts the indexes. For example, after the introduction tab goes, index 3 would point to
      ' the former index 4.
      m_TabPageIntroduction = SSTab1.TabPages(0)
      m_TabPagePurchase = SSTab1.TabPages(3)
      m_TabPageRegister = SSTab1.TabPages(4)


      CmbFormattingStatements.Items.Add(".Abs")
      CmbFormattingStatements.Items.Add(".FormatCurrency")
      CmbFormattingStatements.Items.Add(".Format(Instructions)")
      CmbFormattingStatements.Items.Add(".FormatNumber(0)")
      CmbFormattingStatements.Items.Add(".LCase")
      CmbFormattingStatements.Items.Add(".Left(0)")
      CmbFormattingStatements.Items.Add(".LTrim")
      CmbFormattingStatements.Items.Add(".Mid(0,0)")
      CmbFormattingStatements.Items.Add(".Replace(Search,Replace)")
      CmbFormattingStatements.Items.Add(".Right(0)")
      CmbFormattingStatements.Items.Add(".Round(0)")
      CmbFormattingStatements.Items.Add(".RTrim")
      CmbFormattingStatements.Items.Add(".Spaces(0)")
      CmbFormattingStatements.Items.Add(".TCase")
      CmbFormattingStatements.Items.Add(".Trim")
      CmbFormattingStatements.Items.Add(".UCase")
      CmbFormattingStatements.SelectedIndex = 0

      ' This description matches item 0, which the line above selects.
      lblFormatDescription.Text = ".Abs: Absolute value of a number.  Example: -3.Abs = 3"

      CmdSaveExpression.Enabled = False
      CmdSaveQuickPick.Enabled = False
      CmdVerifyExpression.Enabled = False
      CmdReset.Enabled = False

      ' Apply and OK follow whatever text the expression box holds when the form loads.
      If Len(TxtExpression.Text) > 0 Then
         CmdApply.Enabled = True
         CmdOK.Enabled = True
      Else
         CmdApply.Enabled = False
         CmdOK.Enabled = False
      End If

      OptApplyDefinitionQuery.Checked = True

      ' Filling the registration boxes fires their TextChanged handlers, which can enable
      ' CmdRegister, so it is disabled again after these calls.
      Call GetRegistrationInformation()
      Call GetToolOptions()
      Call UpdateQuickPickList()

      CmdRegister.Enabled = False

      m_bInitializing = False
   End Sub

   ''' <summary>
   ''' Drops the form's references to the document, the labeler and the saved tab pages.
   ''' </summary>
   Private Sub FrmLegendLabeler_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
      m_pDoc = Nothing
      pLegendSymbolLabeler = Nothing
      m_TabPageIntroduction = Nothing
      m_TabPagePurchase = Nothing
      m_TabPageRegister = Nothing
   End Sub

   ''' <summary>
   ''' Double-clicking a field does the same as the add-field button.
   ''' </summary>
   Private Sub LstLabelFields_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LstLabelFields.DoubleClick
      Call CmdAddField_Click(CmdAddField, New System.EventArgs())
   End Sub
   ''' <summary>
   ''' All five buttons follow one rule: disabled for empty text, enabled otherwise. Text made only
   ''' of spaces counts as non-empty.
   ''' </summary>
   Private Sub TxtExpression_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtExpression.TextChanged
        Dim s As String

      s = TxtExpression.Text

      If s = "" Then
         CmdSaveExpression.Enabled = False
         CmdVerifyExpression.Enabled = False
         CmdApply.Enabled = False
         CmdOK.Enabled = False
         CmdSaveQuickPick.Enabled = False
      Else
         CmdSaveExpression.Enabled = True
         CmdVerifyExpression.Enabled = True
         CmdApply.Enabled = True
         CmdOK.Enabled = True
         CmdSaveQuickPick.Enabled = True
      End If

   End Sub
   ''' <summary>
   ''' Shows FrmList modally with summary methods suited to ValueType. It returns whatever text
   ''' FrmList leaves in txtCurrentValue after closing, which starts empty.
   ''' </summary>
   Private Function SelectSummaryType(ByRef ValueType As String) As String

        Dim frmList As FrmList

      frmList = New FrmList

      frmList.Text = "Select Field Summary Type"
      frmList.lblPrompt.Text = "Please select Field summary method:"
      frmList.txtCurrentValue.Text = ""
      frmList.Left = TwipsToPixelsX(PixelsToTwipsX(Me.Left) + PixelsToTwipsX(CDbl(Me.Width)) / 2# - PixelsToTwipsX(frmList.Width) / 2#)
      frmList.Top = TwipsToPixelsY(PixelsToTwipsY(Me.Top) + PixelsToTwipsY(CDbl(Me.Height)) / 2# - PixelsToTwipsY(frmList.Height) / 2#)

      ' Under Option Compare Text, "string" also matches. This list preselects .First at index 1;
      ' the other list preselects .First at index 2.
      If ValueType = "String" Then
         frmList.lstChoices.Items.Clear()
         frmList.lstChoices.Items.Add(".Count")
         frmList.lstChoices.Items.Add(".First")
         frmList.lstChoices.Items.Add(".Last")
         frmList.lstChoices.SelectedIndex = 1
         frmList.ShowDialog()
      Else
         frmList.lstChoices.Items.Clear()
         frmList.lstChoices.Items.Add(".Average")
         frmList.lstChoices.Items.Add(".Count")
         frmList.lstChoices.Items.Add(".First")
         frmList.lstChoices.Items.Add(".Last")
         frmList.lstChoices.Items.Add(".Maximum")
         frmList.lstChoices.Items.Add(".Minimum")
         frmList.lstChoices.Items.Add(".StdDev")
         frmList.lstChoices.Items.Add(".Sum")
         frmList.lstChoices.Items.Add(".Variance")
         frmList.lstChoices.SelectedIndex = 2
         frmList.ShowDialog()
      End If
      SelectSummaryType = frmList.txtCurrentValue.Text

   End Function
   ''' <summary>
   ''' Reads the three registration values from HKEY_LOCAL_MACHINE into their text boxes. A missing
   ''' key leaves the boxes unchanged, and a missing value gives an empty box.
   ''' </summary>
   Private Sub GetRegistrationInformation()
        Dim CompanyName As String
        Dim UserName As String
        Dim SerialNumber As String
        Dim RK As RegistryKey
        Dim subKey As RegistryKey

      On Error GoTo RegisterError
      SerialNumber = ""
      CompanyName = ""
      UserName = ""

      RK = Registry.LocalMachine
      subKey = RK.OpenSubKey("Software\SelriNex\LegendSymbolLabeler", True)
      If subKey Is Nothing Then
         Exit Sub
      End If

      UserName = subKey.GetValue("User Name")
      Me.TxtRegisteredUserName.Text = UserName
      CompanyName = subKey.GetValue("Organization Name")
      Me.TxtRegisteredCompany.Text = CompanyName
      SerialNumber = subKey.GetValue("Serial Number")
      Me.TxtRegisterationNumber.Text = SerialNumber

      Exit Sub

' Errors end the method silently, with no message.
RegisterError:

   End Sub
   ''' <summary>
   ''' Applies tool options stored as strings in HKEY_CURRENT_USER. Only "TRUE" in any case counts
   ''' as on; a missing or other value turns the option off. When the key is missing, the method
   ''' returns early, so every tab and checkbox keeps its designer state.
   ''' </summary>
   Private Sub GetToolOptions()
        Dim ShowAutoRefreshMessage As String
        Dim ShowSkippedItemsMessage As String
        Dim WrapLabels As String
        Dim WrapLength As String

        Dim ShowIntroduction As String
        Dim ShowPurchase As String
        Dim ShowRegister As String
        Dim RK As RegistryKey
        Dim subKey As RegistryKey

      On Error GoTo FieldsError

      RK = Registry.CurrentUser
      subKey = RK.OpenSubKey("Software\SelriNex\LegendSymbolLabeler", True)
      If subKey Is Nothing Then
         Exit Sub
      End If

      ShowAutoRefreshMessage = subKey.GetValue("Show Auto Refresh Message")
      ShowSkippedItemsMessage = subKey.GetValue("Show Skipped Items Message")
      WrapLabels = subKey.GetValue("Wrap Labels")
      WrapLength = subKey.GetValue("Wrap Length")
      ShowIntroduction = subKey.GetValue("Show Introduction Tab")
      ShowPurchase = subKey.GetValue("Show Purchase Tab")
      ShowRegister = subKey.GetValue("Show Register Tab")

      ' The stored purchase and register flags are overridden, so whenever the key exists those
      ' two tabs are removed and their boxes are unchecked.
      ShowPurchase = "FALSE"
      ShowRegister = "FALSE"

      If ShowAutoRefreshMessage = "TRUE" Then
         Me.ChkAutoRefreshWarning.CheckState = System.Windows.Forms.CheckState.Checked
      Else
         Me.ChkAutoRefreshWarning.CheckState = System.Windows.Forms.CheckState.Unchecked
      End If
      If ShowSkippedItemsMessage = "TRUE" Then
         Me.ChkDisplaySkippedWarning.CheckState = System.Windows.Forms.CheckState.Checked
      Else
         Me.ChkDisplaySkippedWarning.CheckState = System.Windows.Forms.CheckState.Unchecked
      End If

      If WrapLabels = "TRUE" Then
         Me.chkWrapLabels.CheckState = System.Windows.Forms.CheckState.Checked
      Else
         Me.chkWrapLabels.CheckState = System.Windows.Forms.CheckState.Unchecked
      End If

      ' A missing or non-numeric length falls back to "50". Setting the text fires
      ' txtWrapLength_TextChanged, which writes the value back to the registry when the text
      ' actually changes.
      If IsNumeric(WrapLength) Then
         Me.txtWrapLength.Text = WrapLength
      Else
         Me.txtWrapLength.Text = "50"
      End If

      If ShowIntroduction = "TRUE" Then
         Me.chkShowIntroduction.CheckState = System.Windows.Forms.CheckState.Checked
      Else
         Me.chkShowIntroduction.CheckState = System.Windows.Forms.CheckState.Unchecked
         ' RemoveByKey matches the tab page's Name; a page that is already gone is not found and
         ' nothing is removed.
         Me.SSTab1.TabPages.RemoveByKey("TabPageIntroduction")
      End If

      If ShowPurchase = "TRUE" Then
         Me.chkShowPurchase.CheckState = System.Windows.Forms.CheckState.Checked
      Else
         Me.chkShowPurchase.CheckState = System.Windows.Forms.CheckState.Unchecked
         Me.SSTab1.TabPages.RemoveByKey("TabPagePurchase")
      End If

      If ShowRegister = "TRUE" Then
         Me.chkShowRegister.CheckState = System.Windows.Forms.CheckState.Checked
      Else
         Me.chkShowRegister.CheckState = System.Windows.Forms.CheckState.Unchecked
         Me.SSTab1.TabPages.RemoveByKey("TabPageRegister")
      End If

      Exit Sub

FieldsError:

   End Sub

   ''' <summary>
   ''' Passes a fixed web address to ShellExecute with the "open" verb, so the default browser shows
   ''' it. Show command 1 is a normal window.
   ''' </summary>
   Private Sub txtPurchaseLink_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtPurchaseLink.Click
        Dim hwnd As Int32
        Dim lpOperation As String
        Dim lpFile As String
        Dim lpDirectory As String
        Dim lpParameters As String

      hwnd = Me.Handle.ToInt32
      lpOperation = "open"
      lpFile = "http://www.vendor.example/purchase/LegendSymbolLabeler1.html"
      lpDirectory = vbNullString
      lpParameters = vbNullString
      ShellExecute(hwnd, lpOperation, lpFile, lpDirectory, lpParameters, 1)

   End Sub

   ''' <summary>
   ''' An empty number or "DEMO" in any case disables registration. Each of the three boxes sets
   ''' CmdRegister from its own text alone, so the box edited last decides.
   ''' </summary>
   Private Sub TxtRegisterationNumber_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtRegisterationNumber.TextChanged
      If Me.TxtRegisterationNumber.Text = "" Then
         CmdRegister.Enabled = False
      ElseIf Me.TxtRegisterationNumber.Text = "DEMO" Then
         CmdRegister.Enabled = False
      Else
         CmdRegister.Enabled = True
      End If
   End Sub

   Private Sub TxtRegisteredCompany_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtRegisteredCompany.TextChanged
      If Me.TxtRegisteredCompany.Text = "" Then
         CmdRegister.Enabled = False
      Else
         CmdRegister.Enabled = True
      End If
   End Sub

   Private Sub TxtRegisteredUserName_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtRegisteredUserName.TextChanged
      If Me.TxtRegisteredUserName.Text = "" Then
         CmdRegister.Enabled = False
      Else
         CmdRegister.Enabled = True
      End If
   End Sub

   ''' <summary>
   ''' A mailto address given to ShellExecute opens the default mail program.
   ''' </summary>
   Private Sub txtSupportEmail_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtSupportEmail.Click
        Dim hwnd As Int32
        Dim lpOperation As String
        Dim lpFile As String
        Dim lpDirectory As String
        Dim lpParameters As String

      hwnd = Me.Handle.ToInt32
      lpOperation = "open"
      lpFile = "mailto:support@vendor.example"
      lpDirectory = vbNullString
      lpParameters = vbNullString
      ShellExecute(hwnd, lpOperation, lpFile, lpDirectory, lpParameters, 1)
   End Sub

   Private Sub txtWebSite_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtWebSite.Click
        Dim hwnd As Int32
        Dim lpOperation As String
        Dim lpFile As String
        Dim lpDirectory As String
        Dim lpParameters As String

      hwnd = Me.Handle.ToInt32
      lpOperation = "open"
      lpFile = "http://www.vendor.example"
      lpDirectory = vbNullString
      lpParameters = vbNullString
      ShellExecute(hwnd, lpOperation, lpFile, lpDirectory, lpParameters, 1)
   End Sub

   ''' <summary>
   ''' Walks every element on the page layout and picks out frames that hold a legend. For each one
   ''' it refreshes and redraws it, asks the legend for bounds computed from the frame's current
   ''' envelope, and sets the frame to those bounds. It then refreshes and redraws again, so both
   ''' the old and the new frame areas are repainted.
   ''' </summary>
   Private Sub RefreshLegends()
        Dim pLegend As ILegend
        Dim pElement As IElement
        Dim pMapSurroundFrame As IMapSurroundFrame
        Dim pEnv As IEnvelope
        Dim pGraphicsContainer As IGraphicsContainer

      pGraphicsContainer = m_pDoc.PageLayout
      ' Reset places the container's cursor before the first element, so Next starts the walk from
      ' the beginning.
      pGraphicsContainer.Reset()
      pElement = pGraphicsContainer.Next
      Do While Not (pElement Is Nothing)
         If TypeOf pElement Is IMapSurroundFrame Then
            pMapSurroundFrame = pElement
            If TypeOf pMapSurroundFrame.MapSurround Is ILegend Then
               pLegend = pMapSurroundFrame.MapSurround
               pLegend.Refresh()
               m_pDoc.ActiveView.PartialRefresh(esriViewDrawPhase.esriViewGraphics, pElement, Nothing)
               pEnv = New Envelope
               pLegend.QueryBounds(m_pDoc.ActiveView.ScreenDisplay, pElement.Geometry.Envelope, pEnv)
               pElement.Geometry = pEnv
               pLegend.Refresh()
               m_pDoc.ActiveView.PartialRefresh(esriViewDrawPhase.esriViewGraphics, pElement, Nothing)
               pEnv = Nothing
            End If
         End If
         pElement = pGraphicsContainer.Next
      Loop
   End Sub
   ''' <summary>
   ''' Rebuilds CmbQuickPicks from the comma-separated QuickPickList and skips empty pieces. For
   ''' example, "Roads,,Parcels" gives two items. A missing key or an empty list leaves the combo
   ''' and the delete button as they were.
   ''' </summary>
   Private Sub UpdateQuickPickList()
        Dim i As Integer
        Dim sQuickPickList As String
        Dim s() As String
        Dim sQuickPick As String
        Dim RK As RegistryKey
        Dim subKey As RegistryKey

      RK = Registry.CurrentUser
      subKey = RK.OpenSubKey("Software\SelriNex\LegendSymbolLabeler\QuickPicks", True)
      If subKey Is Nothing Then
         Exit Sub
      End If

      sQuickPickList = subKey.GetValue("QuickPickList")
      If Len(sQuickPickList) = 0 Then

      Else
         s = Split(sQuickPickList, ",")
         CmbQuickPicks.Items.Clear()
         For i = 0 To UBound(s)
            sQuickPick = s(i)
            If Len(sQuickPick) > 0 Then CmbQuickPicks.Items.Add(sQuickPick)
         Next i
         ' The delete button is enabled only while at least one quick pick is listed.
         If CmbQuickPicks.Items.Count > 0 Then CmdDeleteQuickPick.Enabled = True Else CmdDeleteQuickPick.Enabled = False
      End If

   End Sub

   ''' <summary>
   ''' Saves each numeric edit at once. IsNumeric decides, so "12.5" is stored too, while
   ''' non-numeric text is skipped and the last numeric value stays saved. This also runs during
   ''' load when GetToolOptions sets the box.
   ''' </summary>
   Private Sub txtWrapLength_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtWrapLength.TextChanged
        Dim WrapLength As String
        Dim RK As RegistryKey
        Dim subKey As RegistryKey

      On Error GoTo ErrorHandler

      If IsNumeric(Me.txtWrapLength.Text) Then
         WrapLength = Me.txtWrapLength.Text
         RK = Registry.CurrentUser
         subKey = RK.OpenSubKey("Software\SelriNex\LegendSymbolLabeler", True)
         If subKey Is Nothing Then
            GoTo FieldsError
         Else
            subKey.SetValue("Wrap Length", WrapLength)
         End If
      End If

      Exit Sub
FieldsError:
      MsgBox("Error attempting to find saved settings!  Please reinstall the Legend Symbol Labeler!", MsgBoxStyle.ApplicationModal + MsgBoxStyle.Critical, "Unable to Save Settings")
      Exit Sub


ErrorHandler:
      MsgBox(Err.Description, MsgBoxStyle.ApplicationModal + MsgBoxStyle.Critical, "Error Attempting To Save Settings")
      Exit Sub
   End Sub

End Class
