Imports ESRI.ArcGIS.Carto
Imports ESRI.ArcGIS.esriSystem
Imports Microsoft.Win32
Imports VALLENIX

''' <summary>
''' Each test builds a new Arc, which clears the settings keys, and opens the labeler through Open.
''' The windows it opens are answered in order. In the returned list, entry 0 is the labeler dialog
''' itself, so seen(1) is the first window the test body caused.
''' </summary>
Public Class DialogTests

    ''' <summary>
    ''' An answer for a FrmList window. It checks how many choices are offered, selects one and
    ''' double-clicks the list to take it. If the window is not a FrmList, the cast throws, Modal
    ''' records that as the failure and Done rethrows it.
    ''' </summary>
    Private Shared Function Pick(ByVal choice As String, ByVal choices As Integer) As Action(Of Form)
        Return Sub(f)
                   Dim list As FrmList = f
                   Assert.Equal(choices, list.lstChoices.Items.Count)
                   list.lstChoices.SelectedItem = choice
                   Modal.Click(list.lstChoices, True)
               End Sub
    End Function

    ''' <summary>
    ''' Removes any file left by an earlier run, so the assertions read only what this test wrote.
    ''' File.Delete does nothing when the file is absent.
    ''' </summary>
    Private Shared Function TempFile(ByVal name As String) As String
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), name)
        IO.File.Delete(path)
        Return path
    End Function

    ''' <summary>
    ''' Traced: POP, an integer, offers 9 summaries and .Sum is taken; NAME, a string, offers 3 and
    ''' .Last is taken. PHOTO, a blob, is refused with seen(3). $$VALUE goes in with no summary
    ''' window, and no selection gives seen(4) with an empty field name. Entries 1 and 2 of seen are
    ''' the two FrmList windows.
    ''' </summary>
    <Fact>
    Public Sub AddField_AsksForASummaryThatFitsTheFieldsType()
        Dim host As New Arc
        Dim seen = host.Open(Sub(f)
                                 f.LstLabelFields.SelectedItem = "POP"
                                 Modal.Click(f.CmdAddField)
                                 ' Moves the caret to the end so the next field is appended rather
                                 ' than put in front of "[POP].Sum".
                                 f.TxtExpression.SelectionStart = f.TxtExpression.Text.Length
                                 f.LstLabelFields.SelectedItem = "NAME"
                                 Modal.Click(f.LstLabelFields, True)
                                 f.LstLabelFields.SelectedItem = "PHOTO"
                                 Modal.Click(f.CmdAddField)
                                 f.TxtExpression.SelectionStart = f.TxtExpression.Text.Length
                                 ' $$VALUE opens no summary list, which is why only two Pick
                                 ' answers come before the two OK presses.
                                 f.LstLabelFields.SelectedItem = "$$VALUE"
                                 Modal.Click(f.CmdAddField)
                                 f.LstLabelFields.ClearSelected()
                                 Modal.Click(f.CmdAddField)
                                 Assert.Equal("[POP].Sum[NAME].Last$$VALUE", f.TxtExpression.Text)
                             End Sub, Pick(".Sum", 9), Pick(".Last", 3), Modal.Press("OK"), Modal.Press("OK"))

        Assert.Equal("Invalid Field Type!: Can't summerize Geometry or Blob Fields", seen(3))
        Assert.Equal("Invalid Field!: Field """" was not found in the Layer's table!", seen(4))
    End Sub

    <Fact>
    Public Sub FormattingStatements_DescribeTheChoiceAndInsertIt()
        Dim host As New Arc
        host.Open(Sub(f)
                      ' Choosing a statement shows its description. A caret at 6, the end of
                      ' "[NAME]", makes the statement go after the field.
                      f.CmbFormattingStatements.SelectedItem = ".Left(0)"
                      Assert.StartsWith(".Left(0): Returns left x number of characters.", f.lblFormatDescription.Text)
                      f.TxtExpression.Text = "[NAME]"
                      f.TxtExpression.SelectionStart = 6
                      Modal.Click(f.CmdAddFormattingStatement)
                      Assert.Equal("[NAME].Left(0)", f.TxtExpression.Text)
                  End Sub)
    End Sub

    ''' <summary>
    ''' seen(1) reports the layer and the field's name, alias and type in one message, and seen(2)
    ''' is the error for no selected field. The labels trace [NAME].Count per class: Town has
    ''' Ashford and Cedar (2), City has Brook and Dunmore (2), Hamlet has no rows and keeps its
    ''' label, and Elm (Village) falls to all other values (1).
    ''' </summary>
    <Fact>
    Public Sub FieldInformation_IsShownThenTheExpressionApplied()
        Dim host As New Arc
        Dim seen = host.Open(Sub(f)
                                 f.TxtExpression.Text = "[NAME].Count"
                                 f.LstLabelFields.SelectedItem = "POP"
                                 Modal.Click(f.CmdShowType)
                                 f.LstLabelFields.ClearSelected()
                                 Modal.Click(f.CmdShowType)
                             End Sub, Modal.Press("OK"), Modal.Press("OK"))

        Assert.Contains("NAME: POP" & vbCrLf & "ALIAS: POP" & vbCrLf & "TYPE: esriFieldTypeInteger", seen(1))
        Assert.StartsWith("LAYER: towns", seen(1))
        Assert.Equal("Field Information: Field """" was not found in the Layer's table!", seen(2))
        Assert.Equal({"2", "2", "Hamlet", "1"}, host.Labels())
    End Sub

    ''' <summary>
    ''' The second answer handles the FrmFieldValues window. Its list holds each TYPE found in the
    ''' rows once, sorted, so Hamlet, which no row has, is absent.
    ''' </summary>
    <Fact>
    Public Sub ShowValues_ListsTheChosenFieldsValues()
        Dim host As New Arc
        host.Open(Sub(f)
                      f.LstLabelFields.SelectedItem = "TYPE"
                      Modal.Click(f.CmdShowValues)
                  End Sub, Sub(v)
                               Assert.Equal({"City", "Town", "Village"}, CType(v, FrmFieldValues).lstValues.Items.Cast(Of String))
                               Modal.Click(CType(v, FrmFieldValues).CmdClose)
                           End Sub)
    End Sub

    ''' <summary>
    ''' seen.Skip(1) drops the dialog's own entry. The detailed sample, 9000, is [POP].Sum for the
    ''' first class, Town: 5000 + 4000. Verifying never changes the labels, so the first one is
    ''' still Town.
    ''' </summary>
    <Fact>
    Public Sub Verify_SaysWhetherTheExpressionIsValidAndShowsASampleWhenDetailed()
        Dim host As New Arc
        Dim seen = host.Open(Sub(f)
                                 f.TxtExpression.Text = "[POP].Sum"
                                 Modal.Click(f.CmdVerifyExpression)
                                 Modal.Click(f.ChkDetailedVerify)
                                 Modal.Click(f.CmdVerifyExpression)
                                 f.TxtExpression.Text = "[AREA].Sum"
                                 Modal.Click(f.CmdVerifyExpression)
                             End Sub, Modal.Press("OK"), Modal.Press("OK"), Modal.Press("OK"))

        Assert.Equal({"Expression Verified: Expression is Valid",
                      "Expression Verified: Expression is Valid" & vbCrLf & vbCrLf & "Sample Label:" & vbCrLf & "9000",
                      "Invalid Expression!: Field ""AREA"" was not found in the Layer's table!"}, seen.Skip(1))
        Assert.Equal("Town", host.Labels()(0))
    End Sub

    ''' <summary>
    ''' Both warnings are switched on first, so Apply shows them as seen(1) and seen(2). Counting
    ''' names gives Town 2 and City 2, Hamlet with no rows keeps its label, and Elm gives 1 in
    ''' "&lt;all other values&gt;", the text $$VALUE takes for the default class. Apply also marks
    ''' the document dirty, stops the status bar animation, refreshes the contents view once,
    ''' updates the legend and stores the expression on the layer.
    ''' </summary>
    <Fact>
    Public Sub Apply_SetsLabelsRefreshesMarksTheDocumentWarnsAndStoresTheExpression()
        Dim host As New Arc
        Arc.Settings("", "Show Auto Refresh Message", "TRUE", "Show Skipped Items Message", "TRUE")
        Dim seen = host.Open(Sub(f)
                                 f.TxtExpression.Text = "[NAME].Count in $$VALUE"
                                 Modal.Click(f.CmdApply)
                                 Assert.True(f.CmdReset.Enabled)
                             End Sub, Modal.Press("OK"), Modal.Press("OK"))

        Assert.Equal({"2 in Town", "2 in City", "Hamlet", "1 in <all other values>"}, host.Labels())
        Assert.StartsWith("Labels Do Not Auto Refresh!: IMPORTANT", seen(1))
        Assert.StartsWith("Skipped Symbols!: Some legend symbols", seen(2))
        Assert.True(host.Doc.IsDirty)
        Assert.False(CType(host.App.StatusBar, ESRI.ArcGIS.Framework.StatusBar).Animating)
        Assert.Equal(1, CType(host.Doc.CurrentContentsView, ContentsView).RefreshCount)
        Assert.Contains(New KeyValuePair(Of String, String)("City", "2 in City"), host.Legend.Items)
        Assert.Equal("[NAME].Count in $$VALUE", host.StoredExpression())
    End Sub

    ''' <summary>
    ''' The [AREA] failure is the only window answered. OK then applies "$$LABEL!", appending "!" to
    ''' each class's current label, Hamlet included, and hides the dialog. In the second Open,
    ''' Cancel closes without applying "changed", so both the labels and the stored expression still
    ''' come from OK.
    ''' </summary>
    <Fact>
    Public Sub Apply_ShowsErrors_OkAppliesAndCloses_CancelOnlyCloses()
        Dim host As New Arc
        Dim seen = host.Open(Sub(f)
                                 f.TxtExpression.Text = "[AREA]"
                                 Modal.Click(f.CmdApply)
                                 f.TxtExpression.Text = "$$LABEL!"
                                 Modal.Click(f.CmdOK)
                                 Assert.False(f.Visible)
                             End Sub, Modal.Press("OK"))
        host.Open(Sub(f)
                      f.TxtExpression.Text = "changed"
                      Modal.Click(f.CmdCancel)
                      Assert.False(f.Visible)
                  End Sub)

        Assert.Equal("Error Generating Labels!: Field ""AREA"" was not found in the Layer's table!", seen(1))
        Assert.Equal({"Town!", "City!", "Hamlet!", "<all other values>!"}, host.Labels())
        Assert.Equal("$$LABEL!", host.StoredExpression())
    End Sub

    <Fact>
    Public Sub Apply_FollowsTheScopeWrapAndAllOtherValuesOptions()
        Dim host As New Arc
        ' The definition query keeps Ashford, Brook and Dunmore and drops Cedar (4000) and Elm
        ' (900). Rows 3 and 5, selected below, are Cedar (Town) and Elm (Village), as the Town and
        ' Village in FieldValuesTests bear out.
        host.Layer.DefinitionExpression = "POP > 4500"
        host.Layer.SelectionSet.Add(3)
        host.Layer.SelectionSet.Add(5)
        ' With a wrap length of 6, "1 places" (8 characters) breaks into "1", CRLF, "places".
        Arc.Settings("", "Wrap Labels", "TRUE", "Wrap Length", "6")
        host.Open(Sub(f)
                      f.TxtExpression.Text = "[NAME].Count places"
                      f.OptApplySelection.Checked = True
                      Modal.Click(f.CmdApply)
                      ' Selection scope: Town counts Cedar and the default class counts Elm, each
                      ' 1 and wrapped. City and Hamlet have no selected rows and keep their
                      ' labels.
                      Assert.Equal({"1" & vbCrLf & "places", "City", "Hamlet", "1" & vbCrLf & "places"}, host.Labels())
                      Modal.Click(f.chkWrapLabels)
                      Modal.Click(f.ChkAllOtherValues)
                      f.OptApplyDefinitionQuery.Checked = True
                      Modal.Click(f.CmdApply)
                      ' Wrapping is off now, and the definition query gives Town 1 (Ashford) and
                      ' City 2. The default class keeps its earlier wrapped label, so the
                      ' ChkAllOtherValues click left it out of this Apply.
                      Assert.Equal({"1 places", "2 places", "Hamlet", "1" & vbCrLf & "places"}, host.Labels())
                      f.OptApplyAll.Checked = True
                      Modal.Click(f.CmdApply)
                      ' With every row in scope Town counts Ashford and Cedar again.
                      Assert.Equal("2 places", host.Labels()(0))
                  End Sub)
    End Sub

    <Fact>
    Public Sub Reset_BringsBackTheOriginalLabelsAndExpression()
        ' The stored property set stands for an expression saved on the layer earlier. Reset must
        ' bring back both the renderer's own labels and that stored "[POP].Sum", not the
        ' "[NAME].First" just applied.
        Dim host As New Arc
        Dim stored As New PropertySet
        stored.SetProperty("SelriNexLegendLabelExpression", "[POP].Sum")
        host.Layer.AddExtension(stored)
        host.Open(Sub(f)
                      f.TxtExpression.Text = "[NAME].First"
                      Modal.Click(f.CmdApply)
                      Assert.Equal("Ashford", host.Labels()(0))
                      Modal.Click(f.CmdReset)
                  End Sub)

        Assert.Equal({"Town", "City", "Hamlet", "<all other values>"}, host.Labels())
        Assert.Equal("[POP].Sum", host.StoredExpression())
    End Sub

    ''' <summary>
    ''' The answers are, in order: the save file dialog (seen(1)), the saved-to message (seen(2))
    ''' and the open file dialog. TrimEnd allows for a line break written after the text.
    ''' </summary>
    <Fact>
    Public Sub Expression_IsSavedToATextFileAndLoadedBack()
        Dim host As New Arc
        Dim path As String = TempFile("expression.txt")
        Dim seen = host.Open(Sub(f)
                                 f.TxtExpression.Text = "[POP].Sum people"
                                 Modal.Click(f.CmdSaveExpression)
                                 f.TxtExpression.Text = "x"
                                 Modal.Click(f.CmdLoadExpression)
                                 Assert.Equal("[POP].Sum people", f.TxtExpression.Text.TrimEnd())
                             End Sub, Modal.Type(path, "Save"), Modal.Press("OK"), Modal.Type(path, "Open"))

        Assert.Equal("[POP].Sum people", IO.File.ReadAllText(path).TrimEnd())
        Assert.EndsWith("Expression has been saved to: " & path, seen(2))
    End Sub

    ''' <summary>
    ''' The name typed for the quick pick, "Pop,sum", is kept as "Pop sum". Under the QuickPicks
    ''' key, QuickPickList holds the names and a value named after each pick holds its expression.
    ''' Export writes "Pop sum:" to the chosen file, and its message is answered with OK.
    ''' </summary>
    <Fact>
    Public Sub QuickPicks_AreSavedPickedExportedAndDeleted()
        Dim host As New Arc
        Dim path As String = TempFile("QuickPicks.txt")
        host.Open(Sub(f)
                      f.TxtExpression.Text = "[POP].Sum people"
                      Modal.Click(f.CmdSaveQuickPick)
                      Assert.Equal({"Pop sum"}, f.CmbQuickPicks.Items.Cast(Of String))
                      Modal.Click(f.cmdExportQuickPicks)
                  End Sub, Modal.Type("Pop,sum", "OK"), Modal.Type(path, "Save"), Modal.Press("OK"))

        Dim key As RegistryKey = Registry.CurrentUser.OpenSubKey(Arc.SettingsKey & "\QuickPicks")
        Assert.Equal({"Pop sum", "[POP].Sum people"}, {key.GetValue("QuickPickList"), key.GetValue("Pop sum")})
        Assert.Contains("Pop sum:", IO.File.ReadAllText(path))
        ' Picking while the box is empty fills it with no question, so exactly two windows follow
        ' the dialog. Setting -1 first makes reselecting index 0 a change again. This time the box
        ' holds text, the overwrite question is answered No, and the text stays.
        Dim seen = host.Open(Sub(f)
                                 Assert.Equal({"Pop sum"}, f.CmbQuickPicks.Items.Cast(Of String))
                                 f.CmbQuickPicks.SelectedIndex = 0
                                 Assert.Equal("[POP].Sum people", f.TxtExpression.Text)
                                 f.TxtExpression.Text = "other"
                                 f.CmbQuickPicks.SelectedIndex = -1
                                 f.CmbQuickPicks.SelectedIndex = 0
                                 Assert.Equal("other", f.TxtExpression.Text)
                                 ' Delete asks first, and Yes empties the list, sets QuickPickList
                                 ' to "" and removes the pick's own value.
                                 Modal.Click(f.CmdDeleteQuickPick)
                                 Assert.Empty(f.CmbQuickPicks.Items)
                             End Sub, Modal.Press("No"), Modal.Press("Yes"))

        Assert.Equal({"Overwrite Expression?: Overwrite existing expression?", "Delete Quick Pick?: Delete Quick Pick: Pop sum?"}, seen.Skip(1))
        key = Registry.CurrentUser.OpenSubKey(Arc.SettingsKey & "\QuickPicks")
        Assert.Equal({"", Nothing}, {key.GetValue("QuickPickList"), key.GetValue("Pop sum")})
    End Sub

    <Fact>
    Public Sub Options_AreKeptForTheUserAndReadBack()
        Dim host As New Arc
        host.Open(Sub(f)
                      ' A fresh install starts with these options off. Each click below turns one
                      ' on, and the options are written to the HKCU settings key as "TRUE"
                      ' strings, with the wrap length as typed.
                      Assert.False(f.ChkAutoRefreshWarning.Checked Or f.chkShowIntroduction.Checked)
                      Modal.Click(f.ChkAutoRefreshWarning)
                      Modal.Click(f.ChkDisplaySkippedWarning)
                      Modal.Click(f.chkWrapLabels)
                      f.txtWrapLength.Text = "8"
                      Modal.Click(f.chkShowIntroduction)
                  End Sub)

        Dim key As RegistryKey = Registry.CurrentUser.OpenSubKey(Arc.SettingsKey)
        Assert.Equal({"TRUE", "TRUE", "TRUE", "8", "TRUE"}, {"Show Auto Refresh Message", "Show Skipped Items Message", "Wrap Labels", "Wrap Length", "Show Introduction Tab"}.Select(Function(n) key.GetValue(n)))
        ' A new dialog reads the options back. The introduction option puts TabPageIntroduction
        ' first, and clearing it leaves TabPageExpression as the first tab.
        host.Open(Sub(f)
                      Assert.True(f.ChkAutoRefreshWarning.Checked And f.ChkDisplaySkippedWarning.Checked And f.chkWrapLabels.Checked)
                      Assert.Equal("8", f.txtWrapLength.Text)
                      Assert.Equal("TabPageIntroduction", f.SSTab1.TabPages(0).Name)
                      Modal.Click(f.chkShowIntroduction)
                      Assert.Equal("TabPageExpression", f.SSTab1.TabPages(0).Name)
                  End Sub)
    End Sub

    <Fact>
    Public Sub Register_WritesTheUserCompanyAndSerialForTheMachineAndReadsThemBack()
        Dim host As New Arc
        Dim seen = host.Open(Sub(f)
                                 ' Register stays disabled until the number has the accepted form:
                                 ' "DEMO" keeps it off and "1234-5678" turns it on. The second
                                 ' Open shows that all three entries are read back into a new
                                 ' dialog.
                                 Assert.False(f.CmdRegister.Enabled)
                                 f.TxtRegisteredUserName.Text = "Ann"
                                 f.TxtRegisteredCompany.Text = "Maps Inc"
                                 f.TxtRegisterationNumber.Text = "DEMO"
                                 Assert.False(f.CmdRegister.Enabled)
                                 f.TxtRegisterationNumber.Text = "1234-5678"
                                 Assert.True(f.CmdRegister.Enabled)
                                 Modal.Click(f.CmdRegister)
                             End Sub, Modal.Press("OK"))

        Assert.StartsWith("Registration Information Recorded: Thank you", seen(1))
        host.Open(Sub(f) Assert.Equal({"Ann", "Maps Inc", "1234-5678"}, {f.TxtRegisteredUserName.Text, f.TxtRegisteredCompany.Text, f.TxtRegisterationNumber.Text}))
    End Sub

    <Fact>
    Public Sub Buttons_AreEnabledOnlyWhileTheExpressionHasText()
        Dim host As New Arc
        host.Open(Sub(f)
                      ' These five buttons follow the expression box: each is enabled exactly
                      ' while the box holds text.
                      Dim buttons As Button() = {f.CmdSaveExpression, f.CmdVerifyExpression, f.CmdApply, f.CmdOK, f.CmdSaveQuickPick}
                      Assert.All(buttons, Sub(b) Assert.False(b.Enabled))
                      f.TxtExpression.Text = "x"
                      Assert.All(buttons, Sub(b) Assert.True(b.Enabled))
                      f.TxtExpression.Text = ""
                      Assert.All(buttons, Sub(b) Assert.False(b.Enabled))
                  End Sub)
    End Sub
End Class
