// Stand-in for ArcMap (the host program) and the rest of its object library used here: the
// application, its document, command bars, status bar, registration categories and base classes.
// It cannot be had on these machines; this lets the plug-in's code run in a plain process.
using System;
using System.Collections.Generic;
using ESRI.ArcGIS.Carto;
using ESRI.ArcGIS.Display;
using ESRI.ArcGIS.esriSystem;
using ESRI.ArcGIS.Framework;

namespace stdole
{
	public interface IUnknown { }
}

namespace ESRI.ArcGIS.esriSystem
{
	public interface IUID { object Value { get; set; } }
	public class UIDClass : IUID { public object Value { get; set; } }

	public interface IPropertySet
	{
		object GetProperty(string Name);
		void SetProperty(string Name, object Value);
	}

	public class PropertySet : IPropertySet, stdole.IUnknown
	{
		private readonly Dictionary<string, object> m_values = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase);
		public object GetProperty(string Name) { return m_values[Name]; }
		public void SetProperty(string Name, object Value) { m_values[Name] = Value; }
	}

	public interface IExtension
	{
		string Name { get; }
		void Startup(ref object initializationData);
		void Shutdown();
	}
}

namespace ESRI.ArcGIS.Geometry
{
	public interface IGeometry { IEnvelope Envelope { get; } }

	public interface IEnvelope : IGeometry
	{
		double XMin { get; }
		double YMin { get; }
		double XMax { get; }
		double YMax { get; }
		void PutCoords(double XMin, double YMin, double XMax, double YMax);
	}

	public class Envelope : IEnvelope
	{
		public double XMin { get; private set; }
		public double YMin { get; private set; }
		public double XMax { get; private set; }
		public double YMax { get; private set; }
		IEnvelope IGeometry.Envelope { get { return this; } }
		public void PutCoords(double XMin, double YMin, double XMax, double YMax) { this.XMin = XMin; this.YMin = YMin; this.XMax = XMax; this.YMax = YMax; }
	}
}

namespace ESRI.ArcGIS.Display
{
	public interface IDisplay { }
	public interface IScreenDisplay : IDisplay { }
	public class ScreenDisplay : IScreenDisplay { }
}

namespace ESRI.ArcGIS.Framework
{
	public interface ICommandItem { }

	public interface ICommandBar : ICommandItem
	{
		/// <summary>
		/// The index argument is ignored in this stub and items keep no order, unlike ArcMap, which
		/// places the command at that position on the bar.
		/// </summary>
		ICommandItem Add(IUID ID, ref object index);
		ICommandItem Find(object identifier);
	}

	public interface ICommandBars { ICommandItem Find(object identifier); }

	public interface IAnimationProgressor { void Show(); void Step(); void Stop(); void Hide(); }

	public interface IStatusBar
	{
		IAnimationProgressor ProgressAnimation { get; }
		[System.Runtime.CompilerServices.IndexerName("Message")]
		string this[int pane] { get; set; }
	}

	public interface IDocument { ICommandBars CommandBars { get; } }
	public interface IDocumentDirty { void SetDirty(); }

	public interface IApplication
	{
		IDocument Document { get; }
		IStatusBar StatusBar { get; }
	}

	/// <summary>A command on a command bar.</summary>
	public class CommandItem : ICommandItem { }

	/// <summary>A command bar's commands by ProgId.</summary>
	public class CommandBar : ICommandBar
	{
		private readonly Dictionary<string, CommandItem> m_items = new Dictionary<string, CommandItem>(StringComparer.OrdinalIgnoreCase);

		public ICommandItem Add(IUID ID, ref object index) { return m_items[CommandBars.ProgId(ID)] = new CommandItem(); }

		public ICommandItem Find(object identifier)
		{
			return m_items.TryGetValue(CommandBars.ProgId(identifier), out CommandItem item) ? item : null;
		}
	}

	/// <summary>ArcMap's command bars by ProgId, the feature layer context menu among them.</summary>
	public class CommandBars : ICommandBars
	{
		/// <summary>
		/// Only the feature layer context menu exists in this stub, so Find gives null for every
		/// other bar that ArcMap itself provides.
		/// </summary>
		private readonly Dictionary<string, CommandBar> m_bars = new Dictionary<string, CommandBar>(StringComparer.OrdinalIgnoreCase) {
			{ "esriArcMapUI.FeatureLayerContextMenu", new CommandBar() } };

		public ICommandItem Find(object identifier)
		{
			return m_bars.TryGetValue(ProgId(identifier), out CommandBar bar) ? bar : null;
		}

		/// <summary>The ProgId of a UID, or the identifier itself.</summary>
		internal static string ProgId(object identifier)
		{
			return identifier is IUID uid ? Convert.ToString(uid.Value) : Convert.ToString(identifier);
		}
	}

	public class StatusBar : IStatusBar, IAnimationProgressor
	{
		private readonly Dictionary<int, string> m_messages = new Dictionary<int, string>();
		public IAnimationProgressor ProgressAnimation { get { return this; } }
		public bool Animating { get; private set; }
		public void Show() { Animating = true; }
		/// <summary>
		/// Step and Hide do nothing here, unlike ArcMap, which advances and hides the status bar's
		/// progress animation; only Show and Stop change Animating.
		/// </summary>
		public void Step() { }
		public void Stop() { Animating = false; }
		public void Hide() { }
		public string this[int pane]
		{
			get { return m_messages.TryGetValue(pane, out string s) ? s : ""; }
			set { m_messages[pane] = value; }
		}
	}
}

namespace ESRI.ArcGIS.ArcMapUI
{
	public delegate void IDocumentEvents_NewDocumentEventHandler();
	public delegate void IDocumentEvents_OpenDocumentEventHandler();

	public interface IDocumentEvents_Event
	{
		event IDocumentEvents_NewDocumentEventHandler NewDocument;
		event IDocumentEvents_OpenDocumentEventHandler OpenDocument;
	}

	public interface IMxApplication { }

	public interface IMxDocument
	{
		IActiveView ActiveView { get; }
		IContentsView CurrentContentsView { get; }
		IPageLayout PageLayout { get; }
	}

	public class MxDocument : IMxDocument, IDocument, IDocumentDirty, IDocumentEvents_Event
	{
		public IActiveView ActiveView { get; } = new ActiveView();
		public IContentsView CurrentContentsView { get; } = new ContentsView();
		public IPageLayout PageLayout { get; } = new PageLayout();
		public ICommandBars CommandBars { get; } = new CommandBars();
		public Map FocusMap { get; } = new Map();
		public bool IsDirty { get; private set; }
		public void SetDirty() { IsDirty = true; }

		public event IDocumentEvents_NewDocumentEventHandler NewDocument;
		public event IDocumentEvents_OpenDocumentEventHandler OpenDocument;

		/// <summary>What ArcMap does when a document is created or opened: the events are raised.</summary>
		public void RaiseNewDocument() { NewDocument?.Invoke(); }
		public void RaiseOpenDocument() { OpenDocument?.Invoke(); }
	}

	/// <summary>The ArcMap application: its document and status bar.</summary>
	public class MxApplication : IApplication, IMxApplication
	{
		public IDocument Document { get; } = new MxDocument();
		public IStatusBar StatusBar { get; } = new StatusBar();
	}
}

namespace ESRI.ArcGIS.SystemUI
{
	public interface IItemDef { string ID { get; set; } }
	public class ItemDefClass : IItemDef { public string ID { get; set; } }
}

namespace ESRI.ArcGIS.ADF.CATIDs
{
	/// <summary>A component category: the registry keys of the classes registered in it.</summary>
	public abstract class Category<T>
	{
		public static List<string> Keys { get; } = new List<string>();
		/// <summary>
		/// Registering only records the key in this in-memory list, unlike the ADF category
		/// classes, which write the class into the Windows registry under the category.
		/// </summary>
		public static void Register(string regKey) { if (!Keys.Contains(regKey)) Keys.Add(regKey); }
		public static void Unregister(string regKey) { Keys.Remove(regKey); }
	}

	public sealed class MxExtension : Category<MxExtension> { }
	public sealed class MxCommands : Category<MxCommands> { }
	public sealed class MxCommandBars : Category<MxCommandBars> { }
}

namespace ESRI.ArcGIS.ADF.BaseClasses
{
	public abstract class BaseCommand
	{
		protected System.Drawing.Bitmap m_bitmap;
		protected string m_caption, m_category, m_message, m_name, m_toolTip;
		protected bool m_enabled = true;
		protected bool m_checked;

		public System.Drawing.Bitmap Bitmap { get { return m_bitmap; } }
		public virtual bool Enabled { get { return m_enabled; } }
		public virtual bool Checked { get { return m_checked; } }

		public abstract void OnCreate(object hook);
		public virtual void OnClick() { }
	}

	public abstract class BaseToolbar
	{
		protected string m_barCaption, m_barID;
		private readonly List<string> m_items = new List<string>();

		public string Caption { get { return m_barCaption; } }
		public int ItemCount { get { return m_items.Count; } }

		public void AddItem(string progId) { m_items.Add(progId); }
		public void GetItemInfo(int pos, SystemUI.IItemDef itemDef) { itemDef.ID = m_items[pos]; }
	}
}
