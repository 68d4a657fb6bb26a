// Does ArcMap's part for the plug-in, and no more: a feature layer from a CSV file, a map with a
// legend on the page layout, registration, the extension's start-up, the toolbar and its command.
//
// ArcMapHost <table.csv> <renderer> [--all-other-values] [--definition "<where clause>"]
//            [--select <OID,OID,...>] [--join <file.csv>:<field>]
// renderer:  simple | unique:FIELD[:v1,v2,...] | breaks:FIELD:b1,b2,... | bivariate:<unique or breaks>
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using ESRI.ArcGIS.ADF.BaseClasses;
using ESRI.ArcGIS.ArcMapUI;
using ESRI.ArcGIS.Carto;
using ESRI.ArcGIS.Geodatabase;
using ESRI.ArcGIS.SystemUI;
using VALLENIX;

static class Program
{
	[STAThread]
	static int Main(string[] args)
	{
		if (args.Length < 2) {
			Console.Error.WriteLine("usage: ArcMapHost <table.csv> <simple|unique:FIELD[:values]|breaks:FIELD:b1,b2|bivariate:...> [--all-other-values] [--definition \"<where>\"] [--select <OIDs>] [--join <file.csv>:<field>]");
			return 2;
		}
		// The main table is read as a feature class (second argument true), which the cast on the
		// next line needs; the joined table further down is read as a plain table.
		Table table = ReadCsv(args[0], true);
		var layer = new FeatureLayer { Name = table.Name, FeatureClass = (FeatureClass)table };
		bool allOther = args.Contains("--all-other-values");
		layer.Renderer = MakeRenderer(args[1], table, allOther);
		// The loop stops one short of the end so that args[i + 1] always exists. An option given
		// as the last argument, with no value after it, is therefore ignored.
		for (int i = 2; i < args.Length - 1; i++) {
			if (args[i] == "--definition") layer.DefinitionExpression = args[i + 1];
			if (args[i] == "--select") foreach (string oid in args[i + 1].Split(',')) layer.SelectionSet.Add(int.Parse(oid));
			if (args[i] == "--join") {
				// The split is at the last colon, so a path with a drive letter still works:
				// "C:\data\owners.csv:PARCEL" gives the file "C:\data\owners.csv" and the field
				// "PARCEL". The same field name is used as the key on both sides of the join.
				int colon = args[i + 1].LastIndexOf(':');
				string field = args[i + 1].Substring(colon + 1);
				// This replaces the DisplayTable that the FeatureClass initializer set, so the
				// layer's display table becomes the join.
				layer.DisplayTable = new RelQueryTable(table, ReadCsv(args[i + 1].Substring(0, colon), false), field, field);
			}
		}

		var app = new MxApplication();
		var doc = (MxDocument)app.Document;
		// The layer goes into the map before the legend is made, because the legend reads the
		// map's layers each time it refreshes.
		doc.FocusMap.Layers.Add(layer);
		var legend = new Legend(doc.FocusMap);
		((PageLayout)doc.PageLayout).AddElement(new MapSurroundFrame { MapSurround = legend }, 0);

		// What installing the plug-in does: each class's registration function.
		clsExtension.RegisterFunction(typeof(clsExtension));
		ELDARELToolbar.RegisterFunction(typeof(ELDARELToolbar));
		ELDARELCommand.RegisterFunction(typeof(ELDARELCommand));

		// Startup takes its hook by ref object, so the application is first held in an object
		// variable.
		object hook = app;
		new clsExtension().Startup(ref hook);
		var toolbar = new ELDARELToolbar();
		var item = new ItemDefClass();
		// Reads the toolbar's first item. Its ID is looked up below as a ProgId attribute across
		// the plug-in's assembly; First throws if no type carries that ProgId.
		toolbar.GetItemInfo(0, item);
		Type commandType = typeof(ELDARELCommand).Assembly.GetTypes().First(t =>
			t.GetCustomAttributes(typeof(System.Runtime.InteropServices.ProgIdAttribute), false)
			 .Cast<System.Runtime.InteropServices.ProgIdAttribute>().Any(p => p.Value == item.ID));
		var command = (BaseCommand)Activator.CreateInstance(commandType);
		// OnCreate gets the application before Enabled is read and before OnClick runs.
		command.OnCreate(app);
		// Selects the layer in the contents view before the command's Enabled is read and before
		// it is clicked.
		doc.CurrentContentsView.SelectedItem = layer;

		Console.WriteLine("Toolbar \"" + toolbar.Caption + "\": " + item.ID + ", Enabled: " + command.Enabled);
		PrintLegend(legend, "Legend before");
		command.OnClick();
		PrintLegend(legend, "Legend after");
		ILayer stored = layer;
		// LoadExpressionFromLayer takes its layer by ref ILayer, hence the typed local above.
		Console.WriteLine("Expression stored on the layer: " + ((ELDARELCommand)command).LoadExpressionFromLayer(ref stored));
		return 0;
	}

	static void PrintLegend(Legend legend, string title)
	{
		legend.Refresh();
		Console.WriteLine(title + ":");
		// An entry with an empty value is a layer's heading and is printed alone. Line breaks in a
		// wrapped label print as " / " so each entry stays on one line.
		foreach (var entry in legend.Items) Console.WriteLine("  " + entry.Key + (entry.Value == "" ? "" : " = " + entry.Value.Replace("\r\n", " / ")));
	}

	static IFeatureRenderer MakeRenderer(string spec, Table table, bool allOther)
	{
		// The spec is split into at most three parts, so "unique:TYPE:a,b" gives "unique", "TYPE"
		// and "a,b".
		string[] parts = spec.Split(new[] { ':' }, 3);
		switch (parts[0].ToLowerInvariant()) {
			case "simple":
				return new SimpleRenderer { Label = table.Name };
			case "unique":
				var uv = new UniqueValueRenderer { UseDefaultSymbol = allOther };
				uv.set_Field(0, parts[1]);
				// Without listed values, the classes are the field's distinct non-empty values in
				// table order.
				IEnumerable<string> values = parts.Length > 2 ? parts[2].Split(',') : DistinctValues(table, parts[1]);
				foreach (string v in values) uv.AddValue(v, "", null);
				return uv;
			case "breaks":
				var cb = new ClassBreaksRenderer { Field = parts[1] };
				double[] breaks = parts[2].Split(',').Select(b => double.Parse(b, CultureInfo.InvariantCulture)).ToArray();
				// MinimumBreak is set before any break, so the first class's default label starts
				// at it. With field values 3, 7 and 12 and breaks 5,10, it is 3 and the labels are
				// "3 - 5" and "5 - 10". An empty field gives 0.
				cb.MinimumBreak = DistinctValues(table, parts[1]).Select(v => double.Parse(v)).DefaultIfEmpty(0).Min();
				// BreakCount sizes the break and label arrays, so it must come before set_Break.
				cb.BreakCount = breaks.Length;
				for (int i = 0; i < breaks.Length; i++) cb.set_Break(i, breaks[i]);
				return cb;
			case "bivariate":
				// The rest after the first colon is built as the main renderer:
				// "bivariate:breaks:POP:10,20" recurses on "breaks:POP:10,20".
				var bv = new BivariateRenderer { MainRenderer = MakeRenderer(spec.Substring(spec.IndexOf(':') + 1), table, allOther) };
				// The legend's classes are taken here, once, from the main renderer as it stands.
				bv.CreateLegend();
				return bv;
		}
		throw new ArgumentException("Unknown renderer: " + spec);
	}

	static IEnumerable<string> DistinctValues(Table table, string field)
	{
		int index = table.FindField(field);
		if (index < 0) throw new ArgumentException("No field " + field + " in " + table.Name);
		var values = new List<string>();
		ICursor cursor = table.Search(null, false);
		for (IRow row = cursor.NextRow(); row != null; row = cursor.NextRow()) {
			string v = Convert.ToString(row.get_Value(index));
			// Values are compared as strings; each one is kept once, in first-seen order.
			if (v != "" && !values.Contains(v)) values.Add(v);
		}
		return values;
	}

	/// <summary>A header of NAME:Type (String, Integer, Double, Date), then one row a line.</summary>
	static Table ReadCsv(string path, bool featureClass)
	{
		string[] lines = File.ReadAllLines(path).Where(l => l.Trim() != "").ToArray();
		// A header cell "POP:Double" gives a Double field named POP. A cell with no type gives
		// String. The type name is matched ignoring case.
		var fields = lines[0].Split(',').Select(h => h.Split(':')).Select(h => new Field(h[0].Trim(),
			(esriFieldType)Enum.Parse(typeof(esriFieldType), "esriFieldType" + (h.Length > 1 ? h[1].Trim() : "String"), true))).ToList();
		string name = Path.GetFileNameWithoutExtension(path);
		Table table = featureClass ? new FeatureClass(name, fields) : new Table(name, fields);
		foreach (string line in lines.Skip(1)) {
			string[] cells = line.Split(',');
			// Cells are split on plain commas with no quoting. An empty cell, or one missing from
			// a short line, becomes null.
			table.AddRow(fields.Select((f, i) => i >= cells.Length || cells[i] == "" ? null : Parse(cells[i], f.Type)).ToArray());
		}
		return table;
	}

	static object Parse(string text, esriFieldType type)
	{
		switch (type) {
			case esriFieldType.esriFieldTypeInteger: return int.Parse(text, CultureInfo.InvariantCulture);
			case esriFieldType.esriFieldTypeDouble: return double.Parse(text, CultureInfo.InvariantCulture);
			case esriFieldType.esriFieldTypeDate: return DateTime.Parse(text, CultureInfo.InvariantCulture);
			default: return text;
		}
	}
}
