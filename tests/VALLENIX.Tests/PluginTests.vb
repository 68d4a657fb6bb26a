Imports System.Runtime.InteropServices
Imports ESRI.ArcGIS.ADF.CATIDs
Imports ESRI.ArcGIS.ArcMapUI
Imports ESRI.ArcGIS.Carto
Imports ESRI.ArcGIS.Framework
Imports ESRI.ArcGIS.esriSystem
Imports ESRI.ArcGIS.SystemUI
Imports Microsoft.Win32
Imports VALLENIX

Public Class PluginTests

    <Fact>
    Public Sub Registration_PutsEachClassInItsArcMapCategoryAndMakesTheSettingsKeys()
        Registry.CurrentUser.DeleteSubKeyTree(Arc.SettingsKey, False)
        Registry.LocalMachine.DeleteSubKeyTree(Arc.SettingsKey, False)

        clsExtension.RegisterFunction(GetType(clsExtension))
        ELDARELCommand.RegisterFunction(GetType(ELDARELCommand))
        ELDARELToolbar.RegisterFunction(GetType(ELDARELToolbar))

        Assert.Contains("HKEY_CLASSES_ROOT\CLSID\{c19fc79c-437c-457c-9456-5061edacd1b6}", MxExtension.Keys)
        Assert.Contains("HKEY_CLASSES_ROOT\CLSID\{6e45803f-151c-476c-86bc-54bcb5704e0e}", MxCommands.Keys)
        Assert.Contains("HKEY_CLASSES_ROOT\CLSID\{06e9d7d4-8445-4775-8e4e-03da82e94e71}", MxCommandBars.Keys)
        Assert.NotNull(Registry.CurrentUser.OpenSubKey(Arc.SettingsKey))
        Assert.Empty(Registry.LocalMachine.OpenSubKey(Arc.SettingsKey).GetValueNames())
        ELDARELCommand.UnregisterFunction(GetType(ELDARELCommand))
        Assert.DoesNotContain("HKEY_CLASSES_ROOT\CLSID\{6e45803f-151c-476c-86bc-54bcb5704e0e}", MxCommands.Keys)
    End Sub

    <Fact>
    Public Sub Startup_HandsTheDocumentEventsToTheContextMenuHandlers()
        Dim app As New MxApplication
        Dim doc As MxDocument = app.Document
        Dim extension As New clsExtension
        ' Raised before Startup, the event has no handlers yet, so it does not throw.
        doc.RaiseNewDocument()

        extension.Startup(app)

        ' The handlers reach the running ArcMap through COM's AppRef, which this machine lacks.
        Assert.ThrowsAny(Of Exception)(Sub() doc.RaiseNewDocument())
        Assert.ThrowsAny(Of Exception)(Sub() doc.RaiseOpenDocument())
        Assert.Equal("VALLENIX", extension.Name)
    End Sub

    <Fact>
    Public Sub Toolbar_HoldsTheCommandWithItsBitmap()
        ' The toolbar holds exactly one item, identified by the command's ProgId. The command's
        ' bitmap is 16 pixels wide.
        Dim toolbar As New ELDARELToolbar
        Dim item As New ItemDefClass
        toolbar.GetItemInfo(0, item)
        Dim progId As ProgIdAttribute = GetType(ELDARELCommand).GetCustomAttributes(GetType(ProgIdAttribute), False)(0)

        Assert.Equal("Advanced Legend Symbol Labels", toolbar.Caption)
        Assert.Equal(1, toolbar.ItemCount)
        Assert.Equal(progId.Value, item.ID)
        Assert.Equal(16, New ELDARELCommand().Bitmap.Width)
    End Sub

    ''' <summary>
    ''' An IApplication that is not an MxApplication. It shows that the command stays disabled
    ''' outside ArcMap even with a feature layer selected.
    ''' </summary>
    Private Class OtherApplication
        Implements IApplication
        Public ReadOnly Property Document As IDocument = New MxDocument Implements IApplication.Document
        Public ReadOnly Property StatusBar As IStatusBar = New StatusBar Implements IApplication.StatusBar
    End Class

    ''' <summary>
    ''' A renderer the command does not support. Its class list cannot be labeled, so the command
    ''' must be disabled.
    ''' </summary>
    Private Class OtherRenderer
        Implements IFeatureRenderer
    End Class

    <Fact>
    Public Sub Command_IsEnabledOnlyForASelectedFeatureLayerWithASupportedRendererInArcMap()
        ' Simple, unique value, class breaks and bivariate renderers each enable the command. An
        ' unsupported renderer, no selected item, or another application each disable it.
        Dim renderers As IFeatureRenderer() = {New SimpleRenderer, Arc.ByType(), New ClassBreaksRenderer, New BivariateRenderer}
        For Each renderer In renderers
            Assert.True(New Arc(renderer).Command.Enabled, renderer.GetType().Name)
        Next

        Assert.False(New Arc(New OtherRenderer).Command.Enabled)
        Dim host As New Arc
        host.Doc.CurrentContentsView.SelectedItem = Nothing
        Assert.False(host.Command.Enabled)

        Dim other As New OtherApplication
        CType(other.Document, IMxDocument).CurrentContentsView.SelectedItem = host.Layer
        host.Command.OnCreate(other)
        Assert.False(host.Command.Enabled)
    End Sub

    <Fact>
    Public Sub OnClick_OpensTheDialogWithTheFieldsScopesAndStoredExpression()
        Dim host As New Arc
        host.Layer.DefinitionExpression = "POP > 1000"
        host.Layer.SelectionSet.Add(2)
        Dim stored As New PropertySet
        stored.SetProperty("SelriNexLegendLabelExpression", "[POP].Sum people")
        host.Layer.AddExtension(stored)

        host.Open(Sub(f)
                     ' The list starts with the $$LABEL and $$VALUE tokens, followed by the
                     ' table's fields in order, OBJECTID included, with $$LABEL selected. Because
                     ' the layer has both a definition query and a selection, both scopes are
                     ' enabled, the definition query is checked, and the stored expression fills
                     ' the box.
                     Assert.Equal({"$$LABEL", "$$VALUE", "OBJECTID", "NAME", "TYPE", "POP", "PHOTO"}, f.LstLabelFields.Items.Cast(Of String))
                     Assert.Equal("$$LABEL", f.LstLabelFields.Text)
                     Assert.Equal({True, True, True}, {f.OptApplyDefinitionQuery.Checked, f.OptApplyDefinitionQuery.Enabled, f.OptApplySelection.Enabled})
                     Assert.Equal("[POP].Sum people", f.TxtExpression.Text)
                 End Sub)

        ' A fresh host has neither a query nor a selection, so both scopes are disabled, and with
        ' nothing stored the box is empty.
        host = New Arc
        host.Open(Sub(f)
                     Assert.False(f.OptApplyDefinitionQuery.Enabled Or f.OptApplySelection.Enabled)
                     Assert.Equal("", f.TxtExpression.Text)
                 End Sub)
    End Sub

    <Fact>
    Public Sub OnClick_ReportsAnErrorThroughTheExceptionHandler()
        Dim host As New Arc
        ' With a Map selected instead of a layer, OnClick fails before any labeler dialog opens. A
        ' bare Modal therefore answers the one window. Single asserts there is exactly one window,
        ' the "Error" box built by HandledExceptionManager.
        host.Doc.CurrentContentsView.SelectedItem = New Map

        Dim modal As New Modal(Modal.Press("OK"))
        host.Command.OnClick()

        Assert.StartsWith("Error: An error has occured while attempting to open the Legend Symbol Labeler", modal.Done().Single())
    End Sub
End Class
