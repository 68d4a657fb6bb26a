// Stand-in for ArcObjects' mapping library (ArcMap's object library cannot be had here):
// feature layers, renderers, maps, legends and the page layout, held in memory.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using ESRI.ArcGIS.Display;
using ESRI.ArcGIS.Geodatabase;
using ESRI.ArcGIS.Geometry;

namespace ESRI.ArcGIS.Carto
{
	public enum esriViewDrawPhase { esriViewNone = 0, esriViewBackground = 1, esriViewGeography = 2, esriViewGeoSelection = 4, esriViewGraphics = 8 }

	public interface ILayer { string Name { get; set; } }
	public interface IFeatureLayer : ILayer { IFeatureClass FeatureClass { get; set; } }
	public interface IGeoFeatureLayer : IFeatureLayer { IFeatureRenderer Renderer { get; set; } }
	public interface IDisplayTable { ITable DisplayTable { get; } ISelectionSet DisplaySelectionSet { get; } }
	public interface IFeatureLayerDefinition { string DefinitionExpression { get; set; } }
	public interface IFeatureSelection { ISelectionSet SelectionSet { get; } }

	public interface ILayerExtensions
	{
		int ExtensionCount { get; }
		object Extension(int Index);
		void AddExtension(object ext);
		void RemoveExtension(int Index);
	}

	public interface IFeatureRenderer { }

	public interface IRendererClasses
	{
		int ClassCount { get; }
		string get_Class(int Index);
	}

	public interface ISimpleRenderer : IFeatureRenderer { string Label { get; set; } }

	public interface IUniqueValueRenderer : IFeatureRenderer
	{
		int FieldCount { get; set; }
		string get_Field(int Index);
		void set_Field(int Index, string Name);
		string FieldDelimiter { get; set; }
		int ValueCount { get; }
		string get_Value(int Index);
		void AddValue(string Value, string Heading, object Symbol);
		string get_Label(string Value);
		void set_Label(string Value, string Label);
		bool UseDefaultSymbol { get; set; }
		string DefaultLabel { get; set; }
	}

	public interface IClassBreaksRenderer : IFeatureRenderer
	{
		string Field { get; set; }
		int BreakCount { get; set; }
		double MinimumBreak { get; set; }
		double get_Break(int Index);
		void set_Break(int Index, double Value);
		string get_Label(int Index);
		void set_Label(int Index, string Label);
	}

	public interface IBivariateRenderer : IFeatureRenderer
	{
		IFeatureRenderer MainRenderer { get; set; }
		void CreateLegend();
	}

	public interface IContentsView
	{
		object SelectedItem { get; set; }
		object ContextItem { get; set; }
		void Refresh(object Item);
	}

	public interface IActiveView
	{
		IScreenDisplay ScreenDisplay { get; }
		void PartialRefresh(esriViewDrawPhase phase, object Data, IEnvelope envelope);
	}

	public interface IMapSurround { }

	public interface ILegend : IMapSurround
	{
		void Refresh();
		void QueryBounds(IDisplay Display, IEnvelope oldBounds, IEnvelope newBounds);
	}

	public interface IElement { IGeometry Geometry { get; set; } }
	public interface IMapSurroundFrame { IMapSurround MapSurround { get; set; } }
	public interface IPageLayout { }

	public interface IGraphicsContainer
	{
		void AddElement(IElement Element, int zorder);
		void Reset();
		IElement Next();
	}

	public class FeatureLayer : IGeoFeatureLayer, IDisplayTable, IFeatureLayerDefinition, IFeatureSelection, ILayerExtensions
	{
		private IFeatureClass m_featureClass;
		private readonly List<int> m_selected = new List<int>();
		private readonly List<object> m_extensions = new List<object>();

		public string Name { get; set; } = "";
		public IFeatureRenderer Renderer { get; set; }
		public string DefinitionExpression { get; set; } = "";

		public IFeatureClass FeatureClass
		{
			get { return m_featureClass; }
			set { m_featureClass = value; DisplayTable = value; }
		}

		/// <summary>The feature class, or the RelQueryTable of a join.</summary>
		public ITable DisplayTable { get; set; }

		public ISelectionSet SelectionSet { get { return new SelectionSet(() => (Table)m_featureClass, m_selected); } }
		public ISelectionSet DisplaySelectionSet { get { return new SelectionSet(() => (Table)DisplayTable, m_selected); } }

		public int ExtensionCount { get { return m_extensions.Count; } }
		public object Extension(int Index) { return m_extensions[Index]; }
		public void AddExtension(object ext) { m_extensions.Add(ext); }
		public void RemoveExtension(int Index) { m_extensions.RemoveAt(Index); }
	}

	public class SimpleRenderer : ISimpleRenderer, IRendererClasses
	{
		public string Label { get; set; } = "";
		public int ClassCount { get { return 1; } }
		public string get_Class(int Index) { return Label; }
	}

	public class UniqueValueRenderer : IUniqueValueRenderer, IRendererClasses
	{
		private readonly List<string> m_fields = new List<string> { "" };
		private readonly List<string> m_values = new List<string>();
		private readonly Dictionary<string, string> m_labels = new Dictionary<string, string>();

		public int FieldCount
		{
			get { return m_fields.Count; }
			set { while (m_fields.Count < value) m_fields.Add(""); m_fields.RemoveRange(value, m_fields.Count - value); }
		}
		public string get_Field(int Index) { return m_fields[Index]; }
		public void set_Field(int Index, string Name) { m_fields[Index] = Name; }
		public string FieldDelimiter { get; set; } = ", ";
		public int ValueCount { get { return m_values.Count; } }
		public string get_Value(int Index) { return m_values[Index]; }
		/// <summary>
		/// This stub drops Heading and Symbol and sets the label to the value itself, unlike
		/// ArcObjects, which files the value under that heading and draws it with that symbol.
		/// </summary>
		public void AddValue(string Value, string Heading, object Symbol) { m_values.Add(Value); m_labels[Value] = Value; }
		public string get_Label(string Value) { return m_labels[Value]; }
		public void set_Label(string Value, string Label) { if (!m_labels.ContainsKey(Value)) throw new ArgumentException("No such value: " + Value); m_labels[Value] = Label; }
		public bool UseDefaultSymbol { get; set; }
		public string DefaultLabel { get; set; } = "<all other values>";

		/// <summary>The values' classes, then "all other values" when the default symbol is used.</summary>
		public int ClassCount { get { return m_values.Count + (UseDefaultSymbol ? 1 : 0); } }
		public string get_Class(int Index) { return Index < m_values.Count ? m_labels[m_values[Index]] : DefaultLabel; }
	}

	public class ClassBreaksRenderer : IClassBreaksRenderer, IRendererClasses
	{
		private double[] m_breaks = new double[0];
		private string[] m_labels = new string[0];

		public string Field { get; set; } = "";
		public double MinimumBreak { get; set; }

		public int BreakCount
		{
			get { return m_breaks.Length; }
			set { Array.Resize(ref m_breaks, value); Array.Resize(ref m_labels, value); }
		}
		public double get_Break(int Index) { return m_breaks[Index]; }
		public void set_Break(int Index, double Value)
		{
			m_breaks[Index] = Value;
			if (string.IsNullOrEmpty(m_labels[Index]))
				m_labels[Index] = (Index == 0 ? MinimumBreak : m_breaks[Index - 1]).ToString(CultureInfo.InvariantCulture) + " - " + Value.ToString(CultureInfo.InvariantCulture);
		}
		public string get_Label(int Index) { return m_labels[Index]; }
		public void set_Label(int Index, string Label) { m_labels[Index] = Label; }

		public int ClassCount { get { return BreakCount; } }
		public string get_Class(int Index) { return m_labels[Index]; }
	}

	public class BivariateRenderer : IBivariateRenderer
	{
		public IFeatureRenderer MainRenderer { get; set; }

		/// <summary>The combined legend's classes, as of the last CreateLegend.</summary>
		public List<KeyValuePair<string, string>> LegendClasses { get; private set; } = new List<KeyValuePair<string, string>>();

		/// <summary>
		/// This stub builds the legend from the main renderer's classes alone, unlike ArcObjects,
		/// whose bivariate legend combines the main and variation renderers.
		/// </summary>
		public void CreateLegend() { LegendClasses = Legend.ClassesOf(MainRenderer); }
	}

	public class Map
	{
		public List<ILayer> Layers { get; } = new List<ILayer>();
	}

	/// <summary>A legend of a map: Refresh reads each layer's current classes and labels.</summary>
	public class Legend : ILegend
	{
		private readonly Map m_map;

		public Legend(Map map) { m_map = map; }

		/// <summary>For each layer, its name and then a (value, label) pair a class.</summary>
		public List<KeyValuePair<string, string>> Items { get; } = new List<KeyValuePair<string, string>>();

		public void Refresh()
		{
			Items.Clear();
			foreach (IGeoFeatureLayer layer in m_map.Layers.OfType<IGeoFeatureLayer>()) {
				Items.Add(new KeyValuePair<string, string>(layer.Name, ""));
				var bv = layer.Renderer as BivariateRenderer;
				Items.AddRange(bv != null ? bv.LegendClasses : ClassesOf(layer.Renderer));
			}
		}

		public void QueryBounds(IDisplay Display, IEnvelope oldBounds, IEnvelope newBounds)
		{
			int width = Items.Count == 0 ? 0 : Items.Max(i => i.Key.Length + i.Value.Length);
			newBounds.PutCoords(oldBounds.XMin, oldBounds.YMax - Items.Count * 0.25, oldBounds.XMin + width * 0.1, oldBounds.YMax);
		}

		internal static List<KeyValuePair<string, string>> ClassesOf(IFeatureRenderer renderer)
		{
			var items = new List<KeyValuePair<string, string>>();
			if (renderer is ISimpleRenderer s) {
				items.Add(new KeyValuePair<string, string>("", s.Label));
			} else if (renderer is UniqueValueRenderer uv) {
				for (int i = 0; i < uv.ClassCount; i++)
					items.Add(new KeyValuePair<string, string>(i < uv.ValueCount ? uv.get_Value(i) : "<all other values>", uv.get_Class(i)));
			} else if (renderer is IClassBreaksRenderer cb) {
				for (int i = 0; i < cb.BreakCount; i++)
					items.Add(new KeyValuePair<string, string>(cb.get_Break(i).ToString(CultureInfo.InvariantCulture), cb.get_Label(i)));
			}
			return items;
		}
	}

	public class MapSurroundFrame : IElement, IMapSurroundFrame
	{
		public IGeometry Geometry { get; set; } = new Envelope();
		public IMapSurround MapSurround { get; set; }
	}

	public class PageLayout : IPageLayout, IGraphicsContainer
	{
		private readonly List<IElement> m_elements = new List<IElement>();
		private int m_next;

		/// <summary>
		/// This stub ignores zorder and always appends, unlike ArcObjects, which places the element
		/// at the given z-order.
		/// </summary>
		public void AddElement(IElement Element, int zorder) { m_elements.Add(Element); }
		public void Reset() { m_next = 0; }
		public IElement Next() { return m_next < m_elements.Count ? m_elements[m_next++] : null; }
	}

	public class ContentsView : IContentsView
	{
		public object SelectedItem { get; set; }
		public object ContextItem { get; set; }
		public int RefreshCount { get; private set; }
		/// <summary>
		/// This stub only counts calls, unlike ArcMap, which redraws the table of contents.
		/// </summary>
		public void Refresh(object Item) { RefreshCount++; }
	}

	public class ActiveView : IActiveView
	{
		public IScreenDisplay ScreenDisplay { get; } = new ScreenDisplay();
		/// <summary>
		/// This stub's body is empty, unlike ArcMap, which redraws the given phase of the view.
		/// </summary>
		public void PartialRefresh(esriViewDrawPhase phase, object Data, IEnvelope envelope) { }
	}
}
