/*
 * Exercises FENDEVEXLegendSymbolLabeler against an in-memory towns feature layer drawn by
 * unique-value, class-break, bivariate and simple renderers. Each test builds a layer with Towns
 * and one of the renderer helpers, calls MakeLabels (sometimes followed by SetLabels, ResetLabels
 * or VerifyExpression), and then checks Labels, Message or the labels held by the renderer. The
 * expected strings are worked out by hand from the five POP values, so changing a row in Towns
 * changes most of them.
 */
using System;
using System.Globalization;
using System.Linq;
using System.Threading;
using ELDAREL;
using ESRI.ArcGIS.Carto;
using ESRI.ArcGIS.Geodatabase;
using Xunit;

public class LabelerTests
{
	public LabelerTests()
	{
		// The culture is fixed so that FormatNumber gives "9,000", FormatCurrency gives
		// "$108,100.00" and decimals use a point, whatever the machine's culture is.
		Thread.CurrentThread.CurrentCulture = new CultureInfo("en-US");
	}

	// Five towns; POP 5000, 40000, 4000, 60000, -900.
	static FeatureLayer Towns(IFeatureRenderer renderer)
	{
		var fc = new FeatureClass("towns", new[] {
			new Field("NAME", esriFieldType.esriFieldTypeString),
			new Field("TYPE", esriFieldType.esriFieldTypeString),
			new Field("POP", esriFieldType.esriFieldTypeInteger) });
		fc.AddRow("Ashford", "Town", 5000);
		fc.AddRow("Brook", "City", 40000);
		fc.AddRow("Cedar", "Town", 4000);
		fc.AddRow("Dunmore", "City", 60000);
		fc.AddRow("Elm", "Village", -900);
		return new FeatureLayer { Name = "towns", FeatureClass = fc, Renderer = renderer };
	}

	static UniqueValueRenderer ByType(bool allOther, params string[] values)
	{
		// With UseDefaultSymbol set, the renderer gets a fourth class, "<all other values>", which
		// in these tests holds Elm, the only Village.
		var uv = new UniqueValueRenderer { UseDefaultSymbol = allOther };
		uv.set_Field(0, "TYPE");
		foreach (string v in values) uv.AddValue(v, "", null);
		return uv;
	}

	static ClassBreaksRenderer ByPop()
	{
		// MinimumBreak equals the lowest POP (-900), so Elm falls in the first class together with
		// Cedar at exactly 4000.
		var cb = new ClassBreaksRenderer { Field = "POP", MinimumBreak = -900, BreakCount = 3 };
		cb.set_Break(0, 4000);
		cb.set_Break(1, 50000);
		cb.set_Break(2, 100000);
		return cb;
	}

	static string[] Make(ILayer layer, string expression, Action<FENDEVEXLegendSymbolLabeler> setup = null)
	{
		var labeler = new FENDEVEXLegendSymbolLabeler();
		setup?.Invoke(labeler);
		// A failed MakeLabels shows the labeler's Message as the assertion text; labels are
		// compared as strings.
		Assert.True(labeler.MakeLabels(ref layer, expression), labeler.Message);
		return labeler.Labels.Cast<object>().Select(Convert.ToString).ToArray();
	}

	[Fact]
	public void MakeLabels_GivesOneLabelPerLegendClass()
	{
		string[] labels = Make(Towns(ByType(true, "Town", "City", "Hamlet")), "[POP].Sum.FormatNumber(0) people in $$LABEL");

		// Town is 5000 + 4000 = 9000 and City is 40000 + 60000 = 100000; Hamlet matches no row and
		// comes out as the $$SKIPPED marker.
		Assert.Equal(new[] { "9,000 people in Town", "100,000 people in City", "$$SKIPPED", "-900 people in <all other values>" }, labels);
	}

	[Fact]
	public void SetLabels_WritesLabelsKeepsTheFirstOriginalsAndLeavesSkippedClasses()
	{
		ILayer layer = Towns(ByType(true, "Town", "City", "Hamlet"));
		var labeler = new FENDEVEXLegendSymbolLabeler();
		labeler.MakeLabels(ref layer, "[NAME].Count places");
		Assert.True(labeler.SetLabels(ref layer), labeler.Message);
		// $$LABEL is filled from OriginalLabels, which still hold the first labels ("Town" and so
		// on), not the "places" labels written by the previous SetLabels.
		labeler.MakeLabels(ref layer, "$$LABEL!");
		labeler.SetLabels(ref layer);

		var uv = (UniqueValueRenderer)((IGeoFeatureLayer)layer).Renderer;
		Assert.Equal(new[] { "Town!", "City!", "Hamlet!", "<all other values>!" }, Enumerable.Range(0, 4).Select(uv.get_Class));
		Assert.Equal(new[] { "Town", "City", "Hamlet", "<all other values>" }, labeler.OriginalLabels.Cast<string>());
		// No row has TYPE Hamlet, so this run skips that class and SetLabels leaves its "Hamlet!"
		// label in place.
		labeler.MakeLabels(ref layer, "[NAME].Count places");
		labeler.SetLabels(ref layer);
		Assert.Equal("Hamlet!", uv.get_Label("Hamlet"));
	}

	[Fact]
	public void ResetLabels_WritesTheOriginalsBack()
	{
		ILayer layer = Towns(ByPop());
		var labeler = new FENDEVEXLegendSymbolLabeler();
		labeler.MakeLabels(ref layer, "[NAME].Count places");
		labeler.SetLabels(ref layer);

		Assert.True(labeler.ResetLabels(ref layer), labeler.Message);
		var cb = (ClassBreaksRenderer)((IGeoFeatureLayer)layer).Renderer;
		// The originals are the renderer's own break labels, taken before SetLabels replaced them.
		Assert.Equal(new[] { "-900 - 4000", "4000 - 50000", "50000 - 100000" }, Enumerable.Range(0, 3).Select(cb.get_Label));
	}

	[Fact]
	public void VerifyExpression_ChecksTheFieldsAgainstTheLayer()
	{
		ILayer layer = Towns(ByPop());
		var labeler = new FENDEVEXLegendSymbolLabeler();

		// The third argument turns on the check that fields exist and the fourth turns on label
		// building, so with the fourth false Labels stays empty.
		Assert.True(labeler.VerifyExpression(ref layer, "[POP].Sum", true, false));
		Assert.Equal("Expression is Valid", labeler.Message);
		Assert.Empty(labeler.Labels);
		Assert.False(labeler.VerifyExpression(ref layer, "[AREA].Sum", true, false));
		Assert.Contains("AREA", labeler.Message);
		Assert.True(labeler.VerifyExpression(ref layer, "[AREA].Sum", false, false));
		Assert.True(labeler.VerifyExpression(ref layer, "[POP].Sum", true, true));
		// Sums per class break: -900 + 4000 = 3100, 5000 + 40000 = 45000, and 60000 alone.
		Assert.Equal(new[] { "3100", "45000", "60000" }, labeler.Labels.Cast<object>().Select(Convert.ToString));
	}

	[Theory]
	[InlineData("", "Expression is empty.")]
	[InlineData("[POP", "Missing close bracket(\"]\") on field name.")]
	[InlineData("POP]", "Missing open bracket(\"[\") on field name.")]
	[InlineData("[A[POP]]", "Missing close bracket (\"]\") or nested field names!")]
	[InlineData("[POP]]", "Missing Open bracket (\"[\") or nested field names!")]
	[InlineData("[POP] and [NAME", "Missing close bracket (\"]\")!")]
	[InlineData("[]", "Empty Field name brackets (\"[ ]\")!")]
	[InlineData("[AREA]", "Field \"AREA\" was not found in the Layer's table!")]
	[InlineData("[POP].Total", "Unknown field modifier \".Total\"!")]
	[InlineData("[NAME].Left(2", "Missing close parenthesis (\")\") on field modifier \".Left\"!")]
	public void ExpressionErrors_ReturnFalseWithAMessage(string expression, string message)
	{
		ILayer layer = Towns(ByPop());
		var labeler = new FENDEVEXLegendSymbolLabeler();

		Assert.False(labeler.MakeLabels(ref layer, expression));
		Assert.Equal(message, labeler.Message);
		Assert.Empty(labeler.Labels);
	}

	[Fact]
	public void ClassBreaks_FirstClassStartsAtTheMinimumAndEachEndsAtItsBreak()
	{
		// Counts per class break: Elm and Cedar (up to 4000), Ashford and Brook (up to 50000),
		// Dunmore (up to 100000).
		Assert.Equal(new[] { "2 up to 4000", "2 up to 50000", "1 up to 100000" }, Make(Towns(ByPop()), "[NAME].Count up to $$VALUE"));
	}

	[Fact]
	public void Bivariate_LabelsItsMainRendererAndRecreatesTheLegend()
	{
		var bv = new BivariateRenderer { MainRenderer = ByType(false, "Town", "City") };
		ILayer layer = Towns(bv);
		var labeler = new FENDEVEXLegendSymbolLabeler();
		labeler.MakeLabels(ref layer, "$$VALUE: [NAME].First");
		labeler.SetLabels(ref layer);

		Assert.Equal(new[] { "Town: Ashford", "City: Brook" }, bv.LegendClasses.Select(c => c.Value));
		// Replacing the main renderer changes what MakeLabels reads, so the counts here follow the
		// class breaks.
		bv.MainRenderer = ByPop();
		Assert.Equal(new[] { "-900 - 4000 (2)", "4000 - 50000 (2)", "50000 - 100000 (1)" }, Make(layer, "$$LABEL ([NAME].Count)"));
	}

	[Fact]
	public void UniqueValues_OverSeveralFieldsJoinTheValuesWithTheDelimiter()
	{
		// Class values take the form TYPE|NAME because FieldDelimiter joins the two renderer
		// fields, so each class matches one town, and a bare [POP] gives that town's value.
		var uv = ByType(false, "Town|Ashford", "City|Brook");
		uv.FieldCount = 2;
		uv.set_Field(1, "NAME");
		uv.FieldDelimiter = "|";

		Assert.Equal(new[] { "5000", "40000" }, Make(Towns(uv), "[POP]"));
	}

	[Theory]
	[InlineData("", "5000")]
	[InlineData(".Count", "5")]
	[InlineData(".First", "5000")]
	[InlineData(".Last", "-900")]
	[InlineData(".Sum", "108100")]
	[InlineData(".Average", "21620")]
	[InlineData(".Minimum", "-900")]
	[InlineData(".Maximum", "60000")]
	[InlineData(".Variance", "726172000")]
	[InlineData(".StdDev.Round(2)", "26947.58")]
	public void Summaries_OverTheClassRows(string summary, string label)
	{
		// Variance divides by n - 1: the squared deviations from 21620 add up to 2904688000, and
		// dividing by 4 gives 726172000, whose square root rounds to 26947.58.
		Assert.Equal(new[] { label }, Make(Towns(new SimpleRenderer()), "[POP]" + summary));
	}

	[Theory]
	[InlineData("[NAME].Last.UCase.Left(2)", "EL")]
	[InlineData("[NAME].Replace(h,H).Mid(2,3)", "sHf")]
	[InlineData("[POP].Last.Abs.Format(#,##0.0)", "900.0")]
	[InlineData("[NAME].Spaces(1).RTrim.Right(3)", "r d")]
	[InlineData("[NAME].Last.LCase.TCase", "Elm")]
	[InlineData("[POP].Sum.FormatCurrency", "$108,100.00")]
	[InlineData("[NAME]. [POP].Maximum", "Ashford. 60000")]
	public void Modifiers_ApplyInTurnAfterTheSummary(string expression, string label)
	{
		// Without a summary a field gives its first row (Ashford); Mid counts from 1, and "r d" is
		// the end of Ashford with a space put between its letters.
		Assert.Equal(new[] { label }, Make(Towns(new SimpleRenderer()), expression));
	}

	[Theory]
	[InlineData(false, false, "5")]
	[InlineData(true, false, "3")]
	[InlineData(false, true, "2")]
	public void Rows_ComeFromAllTheDefinitionQueryOrTheSelection(bool definition, bool selection, string count)
	{
		var layer = Towns(new SimpleRenderer());
		layer.DefinitionExpression = "POP > 4500";
		layer.SelectionSet.Add(1);
		layer.SelectionSet.Add(5);

		// The definition query keeps 5000, 40000 and 60000 (3 rows); the selection holds OIDs 1
		// and 5 (2 rows); with neither applied all 5 rows count.
		Assert.Equal(new[] { count }, Make(layer, "[POP].Count", l => { l.ApplyDefinitionQuery = definition; l.ApplySelectionSet = selection; }));
	}

	[Fact]
	public void JoinedFields_AreReadFromTheJoinedTable()
	{
		var layer = Towns(ByType(false, "Town", "City"));
		var census = new Table("census", new[] { new Field("NAME", esriFieldType.esriFieldTypeString), new Field("HOMES", esriFieldType.esriFieldTypeInteger) });
		census.AddRow("Ashford", 2000);
		census.AddRow("Cedar", 1500);
		census.AddRow("Dunmore", 25000);
		layer.DisplayTable = new RelQueryTable((Table)layer.FeatureClass, census, "NAME", "NAME");

		// Town is Ashford 2000 + Cedar 1500 = 3500; for City, Brook has no census row, so only
		// Dunmore's 25000 is added.
		Assert.Equal(new[] { "3500 homes", "25000 homes" }, Make(layer, "[census.HOMES].Sum homes"));
		Assert.Equal(new[] { "2", "2" }, Make(layer, "[towns.NAME].Count"));
	}

	[Fact]
	public void SkippedClasses_AndAllOtherValues()
	{
		ILayer layer = Towns(ByType(true, "Town", "Hamlet"));
		var labeler = new FENDEVEXLegendSymbolLabeler { UpdateAllOtherValues = false };

		labeler.MakeLabels(ref layer, "[NAME].Count");
		// With UpdateAllOtherValues off, the all-other class is skipped as well as Hamlet, which
		// has no rows.
		Assert.Equal(new[] { "2", "$$SKIPPED", "$$SKIPPED" }, labeler.Labels.Cast<string>());
		Assert.True(labeler.SkippedLegendItems);
		labeler.MakeLabels(ref layer, "$$LABEL.");
		// An expression without fields labels Hamlet, and the flag turns false even though the
		// all-other class is still marked $$SKIPPED.
		Assert.Equal(new[] { "Town.", "Hamlet.", "$$SKIPPED" }, labeler.Labels.Cast<string>());
		Assert.False(labeler.SkippedLegendItems);
	}

	[Fact]
	public void Wrapping_BreaksLongLabelsAtSpaces()
	{
		ILayer layer = Towns(new SimpleRenderer());
		Action<FENDEVEXLegendSymbolLabeler> wrap = l => l.WrapTextIfLongerThan = 10;

		// With a limit of 10, "aaa bbb" plus " ccc" would make 11 characters, so the line breaks
		// there; "exceedingly" (11 characters) is kept whole on a line of its own.
		Assert.Equal(new[] { "aaa bbb\r\nccc ddd\r\nexceedingly\r\nlong" }, Make(layer, "aaa bbb ccc ddd exceedingly long", wrap));
		Assert.Equal(new[] { "short one" }, Make(layer, "short one", wrap));
	}

	class OtherRenderer : IFeatureRenderer { }
	class OtherLayer : ILayer { public string Name { get; set; } }

	[Fact]
	public void UnsupportedLayersRenderersAndRendererFields_ReturnFalse()
	{
		var labeler = new FENDEVEXLegendSymbolLabeler();
		ILayer other = new OtherLayer();
		Assert.False(labeler.MakeLabels(ref other, "text"));
		Assert.Equal("Layer is not a feature layer!", labeler.Message);

		ILayer layer = Towns(new OtherRenderer());
		Assert.False(labeler.MakeLabels(ref layer, "text"));
		Assert.StartsWith("Layer's renderer is not supported!", labeler.Message);

		var cb = ByPop();
		cb.Field = "AREA";
		layer = Towns(cb);
		// A field used by the renderer that is missing from the layer's table also makes
		// MakeLabels fail, and the message names that field.
		Assert.False(labeler.MakeLabels(ref layer, "text"));
		Assert.Contains("AREA", labeler.Message);
	}
}
