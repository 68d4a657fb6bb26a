Imports System.Reflection
Imports ESRI.ArcGIS.ArcMapUI
Imports ESRI.ArcGIS.Carto
Imports ESRI.ArcGIS.Geodatabase
Imports Microsoft.Win32

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What ArcMap holds for a test: an application whose document has a map with a layer of five
''' towns selected in the contents view, and a legend of that map on the page layout.
''' </summary>
Friend Class Arc
    Public Const SettingsKey As String = "Software\SelriNex\LegendSymbolLabeler"
    Public ReadOnly App As New MxApplication
    Public ReadOnly Doc As MxDocument
    Public ReadOnly Layer As FeatureLayer
    Public ReadOnly Legend As Legend
    Public ReadOnly Command As New VALLENIX.ELDARELCommand

    Public Sub New(Optional ByVal renderer As IFeatureRenderer = Nothing)
        Dim fc As New FeatureClass("towns", {New Field("NAME", esriFieldType.esriFieldTypeString), New Field("TYPE", esriFieldType.esriFieldTypeString),
                                              New Field("POP", esriFieldType.esriFieldTypeInteger), New Field("PHOTO", esriFieldType.esriFieldTypeBlob)})
        fc.AddRow("Ashford", "Town", 5000, Nothing)
        fc.AddRow("Brook", "City", 40000, Nothing)
        fc.AddRow("Cedar", "Town", 4000, Nothing)
        fc.AddRow("Dunmore", "City", 60000, Nothing)
        fc.AddRow("Elm", "Village", 900, Nothing)
        Doc = App.Document
        Layer = New FeatureLayer With {.Name = "towns", .FeatureClass = fc, .Renderer = If(renderer, ByType())}
        Doc.FocusMap.Layers.Add(Layer)
        Legend = New Legend(Doc.FocusMap)
        CType(Doc.PageLayout, PageLayout).AddElement(New MapSurroundFrame With {.MapSurround = Legend}, 0)
        Doc.CurrentContentsView.SelectedItem = Layer
        ' Each test starts from a fresh install: the settings keys and nothing in them.
        Registry.CurrentUser.DeleteSubKeyTree(SettingsKey, False)
        Registry.LocalMachine.DeleteSubKeyTree(SettingsKey, False)
        VALLENIX.clsExtension.RegisterFunction(GetType(VALLENIX.clsExtension))
        Command.OnCreate(App)
    End Sub

    ''' <summary>Unique values of TYPE: Town, City, Hamlet and all other values.</summary>
    Public Shared Function ByType() As UniqueValueRenderer
        Dim uv As New UniqueValueRenderer With {.UseDefaultSymbol = True}
        uv.set_Field(0, "TYPE")
        For Each v In {"Town", "City", "Hamlet"}
            uv.AddValue(v, "", Nothing)
        Next
        Return uv
    End Function

    Public Function Labels() As String()
        Dim classes As IRendererClasses = Layer.Renderer
        Return Enumerable.Range(0, classes.ClassCount).Select(Function(i) classes.get_Class(i)).ToArray()
    End Function

    Public Function StoredExpression() As String
        Return Command.LoadExpressionFromLayer(Layer)
    End Function

    ''' <summary>Sets settings values under HKCU (Nothing deletes one), as a user left them.</summary>
    Public Shared Sub Settings(ByVal subKey As String, ParamArray namesAndValues() As String)
        Dim key As RegistryKey = Registry.CurrentUser.CreateSubKey(SettingsKey & subKey)
        For i = 0 To namesAndValues.Length - 1 Step 2
            If namesAndValues(i + 1) Is Nothing Then key.DeleteValue(namesAndValues(i), False) Else key.SetValue(namesAndValues(i), namesAndValues(i + 1))
        Next
        key.Close()
    End Sub

    ''' <summary>
    ''' Clicks the command, as ArcMap does, and runs body on the dialog it opens; the windows
    ''' that body then opens get the answers in turn. Returns the windows seen.
    ''' </summary>
    Public Function Open(ByVal body As Action(Of VALLENIX.FrmLegendLabeler), ParamArray answers() As Action(Of Form)) As List(Of String)
        Dim dialog As Action(Of Form) = Sub(f)
                                             Try
                                                 body(CType(f, VALLENIX.FrmLegendLabeler))
                                             Finally
                                                 f.Close()
                                             End Try
                                         End Sub
        Dim modal As New Modal({dialog}.Concat(answers).ToArray())
        Command.OnClick()
        Return modal.Done()
    End Function
End Class

''' <summary>
''' Answers, in order, the modal windows that a test opens, from inside their message loops. A
''' failing answer closes its window, and Done throws the failure.
''' </summary>
Friend Class Modal
    Private ReadOnly m_answers As Queue(Of Action(Of Form))
    Private ReadOnly m_seen As New List(Of Form)
    Private WithEvents m_timer As New Timer With {.Interval = 40}
    Private m_failure As Exception
    Public ReadOnly Seen As New List(Of String)

    Public Sub New(ParamArray answers() As Action(Of Form))
        m_answers = New Queue(Of Action(Of Form))(answers)
        m_timer.Start()
    End Sub

    Private Sub Answer() Handles m_timer.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If f.Modal AndAlso f.Visible AndAlso Not m_seen.Contains(f) Then
                m_seen.Add(f)
                Dim text As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                Seen.Add(f.Text & If(text Is Nothing, "", ": " & CStr(text.GetValue(f))))
                Dim answer As Action(Of Form) = If(m_answers.Count = 0, Nothing, m_answers.Dequeue())
                ' Answered from the message loop, not from this tick, so that the timer goes on
                ' ticking for the windows that the answer opens.
                f.BeginInvoke(New MethodInvoker(Sub() Run(answer, f)))
            End If
        Next
    End Sub

    Private Sub Run(ByVal answer As Action(Of Form), ByVal f As Form)
        Try
            If answer Is Nothing Then Throw New InvalidOperationException("Unanswered window: " & f.Text)
            answer(f)
        Catch ex As Exception
            If m_failure Is Nothing Then m_failure = ex
            f.Close()
        End Try
    End Sub

    Public Function Done() As List(Of String)
        m_timer.Stop()
        If m_failure IsNot Nothing Then Throw New Exception("Windows seen: " & String.Join(" | ", Seen), m_failure)
        Return Seen
    End Function

    ''' <summary>Clicks a control as the user would, whichever tab it is on.</summary>
    Public Shared Sub Click(ByVal c As Control, Optional ByVal doubleClick As Boolean = False)
        GetType(Control).GetMethod(If(doubleClick, "OnDoubleClick", "OnClick"), BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
    End Sub

    ''' <summary>Presses a window's button by its text.</summary>
    Public Shared Function Press(ByVal caption As String) As Action(Of Form)
        Return Sub(f) Click(All(f).OfType(Of Button).First(Function(b) b.Text.Replace("&", "") = caption))
    End Function

    ''' <summary>Types text into a window's input (a file dialog's file name), then presses a button.</summary>
    Public Shared Function Type(ByVal text As String, ByVal caption As String) As Action(Of Form)
        Return Sub(f)
                   Dim box As Control = All(f).FirstOrDefault(Function(c) TypeOf c Is TextBox)
                   If box Is Nothing Then box = All(f).OfType(Of ComboBox).First(Function(c) c.Text.EndsWith(".txt"))
                   box.Text = text
                   Press(caption)(f)
               End Sub
    End Function

    Private Shared Function All(ByVal c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control).SelectMany(Function(k) {k}.Concat(All(k)))
    End Function
End Class
