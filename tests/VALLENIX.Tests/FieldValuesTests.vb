Imports VALLENIX

Public Class FieldValuesTests

    ''' <summary>
    ''' Fills the form's fields before Show, because the list is read straight after showing.
    ''' Returns the listed values as strings, in list order.
    ''' </summary>
    Private Shared Function Values(ByVal host As Arc, ByVal field As String, ByVal definition As Boolean, ByVal selection As Boolean) As String()
        Dim f As New FrmFieldValues With {.Application = host.App, .msFieldName = field, .mbOptApplyDefinitionQuery = definition, .mbOptApplySelection = selection}
        f.Show()
        Values = f.lstValues.Items.Cast(Of Object).Select(Function(v) CStr(v)).ToArray()
        f.Close()
    End Function

    <Fact>
    Public Sub FieldValues_FollowTheScopeOptionsSortedOnceEach()
        Dim host As New Arc
        host.Layer.DefinitionExpression = "POP > 4500"
        host.Layer.SelectionSet.Add(3)
        host.Layer.SelectionSet.Add(5)

        ' All rows give each TYPE once, sorted. The definition query (POP > 4500) drops Cedar and
        ' Elm, so Village goes. Selecting rows 3 and 5 leaves Town and Village. POP sorts as
        ' numbers, so 900 comes before 4000.
        Assert.Equal({"City", "Town", "Village"}, Values(host, "TYPE", False, False))
        Assert.Equal({"City", "Town"}, Values(host, "TYPE", True, False))
        Assert.Equal({"Town", "Village"}, Values(host, "TYPE", False, True))
        Assert.Equal({"900", "4000", "5000", "40000", "60000"}, Values(host, "POP", False, False))
    End Sub

    <Fact>
    Public Sub FieldValues_ListTheLegendClassesForAToken()
        Dim host As New Arc
        CType(host.Layer.Renderer, ESRI.ArcGIS.Carto.UniqueValueRenderer).set_Label("Town", "Towns")

        ' Tokens list the renderer's classes in class order, Hamlet included though no row has it.
        ' $$LABEL gives the labels, including the renamed "Towns", and $$VALUE gives the values,
        ' with "<all other values>" for the default class.
        Assert.Equal({"Towns", "City", "Hamlet", "<all other values>"}, Values(host, "$$LABEL", True, False))
        Assert.Equal({"Town", "City", "Hamlet", "<all other values>"}, Values(host, "$$VALUE", True, False))
    End Sub
End Class
