// Stand-in for ArcObjects' geodatabase library (ArcMap's object library cannot be had here):
// in-memory tables and feature classes, rows, cursors, selection sets and joined tables.
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;

namespace ESRI.ArcGIS.Geodatabase
{
	public enum esriFieldType
	{
		esriFieldTypeSmallInteger, esriFieldTypeInteger, esriFieldTypeSingle, esriFieldTypeDouble,
		esriFieldTypeString, esriFieldTypeDate, esriFieldTypeOID, esriFieldTypeGeometry,
		esriFieldTypeBlob, esriFieldTypeRaster, esriFieldTypeGUID, esriFieldTypeGlobalID, esriFieldTypeXML
	}

	public interface IField
	{
		string Name { get; }
		string AliasName { get; }
		esriFieldType Type { get; }
		int Length { get; }
		int Precision { get; }
		int Scale { get; }
	}

	public interface IFields
	{
		int FieldCount { get; }
		IField Field(int Index);
	}

	public interface IRow
	{
		int OID { get; }
		object get_Value(int Index);
	}

	public interface ICursor
	{
		IRow NextRow();
	}

	public interface IQueryFilter
	{
		string WhereClause { get; set; }
	}

	public interface ITable
	{
		IFields Fields { get; }
		int FindField(string Name);
		ICursor Search(IQueryFilter QueryFilter, bool Recycling);
	}

	public interface IDataset
	{
		string Name { get; }
		string Category { get; }
	}

	public interface IFeatureClass : ITable { }

	public interface ISelectionSet
	{
		int Count { get; }
		void Add(int OID);
		void Search(IQueryFilter QueryFilter, bool Recycling, out ICursor Cursor);
	}

	public interface IRelQueryTable
	{
		ITable SourceTable { get; }
		ITable DestinationTable { get; }
	}

	public class QueryFilterClass : IQueryFilter
	{
		public string WhereClause { get; set; } = "";
	}

	public class Field : IField
	{
		public Field(string name, esriFieldType type, string aliasName = null, int length = 0)
		{
			Name = name;
			Type = type;
			AliasName = aliasName ?? name;
			Length = length > 0 ? length : (type == esriFieldType.esriFieldTypeString ? 50 : 4);
		}

		public string Name { get; }
		public string AliasName { get; }
		public esriFieldType Type { get; }
		public int Length { get; }
		/// <summary>
		/// Precision is fixed here (15 for doubles, else 0) and Scale is always 0, unlike a real
		/// field, which reports the values it was created with.
		/// </summary>
		public int Precision { get { return Type == esriFieldType.esriFieldTypeDouble ? 15 : 0; } }
		public int Scale { get { return 0; } }

		internal Type ClrType
		{
			get {
				switch (Type) {
					case esriFieldType.esriFieldTypeSmallInteger:
					case esriFieldType.esriFieldTypeInteger:
					case esriFieldType.esriFieldTypeOID: return typeof(int);
					case esriFieldType.esriFieldTypeSingle:
					case esriFieldType.esriFieldTypeDouble: return typeof(double);
					case esriFieldType.esriFieldTypeDate: return typeof(DateTime);
					case esriFieldType.esriFieldTypeString: return typeof(string);
					default: return typeof(object);
				}
			}
		}
	}

	internal class Fields : IFields
	{
		internal readonly List<Field> List;
		internal Fields(IEnumerable<Field> fields) { List = fields.ToList(); }
		public int FieldCount { get { return List.Count; } }
		public IField Field(int Index) { return List[Index]; }
	}

	internal class Row : IRow
	{
		internal readonly object[] Values;
		internal Row(int oid, object[] values) { OID = oid; Values = values; }
		public int OID { get; }
		public object get_Value(int Index) { return Values[Index]; }
	}

	internal class Cursor : ICursor
	{
		private readonly IEnumerator<IRow> m_rows;
		internal Cursor(IEnumerable<IRow> rows) { m_rows = rows.GetEnumerator(); }
		public IRow NextRow() { return m_rows.MoveNext() ? m_rows.Current : null; }
	}

	/// <summary>A table held in memory. Where clauses are evaluated by System.Data.</summary>
	public class Table : ITable, IDataset
	{
		internal Fields m_fields;
		internal readonly List<Row> m_rows = new List<Row>();

		public Table(string name, IEnumerable<Field> fields, string category = "Table")
		{
			Name = name;
			Category = category;
			m_fields = new Fields(new[] { new Field("OBJECTID", esriFieldType.esriFieldTypeOID) }.Concat(fields));
		}

		protected Table(string name, string category) { Name = name; Category = category; }

		public string Name { get; }
		public string Category { get; }
		public IFields Fields { get { return m_fields; } }

		/// <summary>Adds a row from the values of the fields after OBJECTID (and Shape); returns its OID.</summary>
		public int AddRow(params object[] values)
		{
			int oid = m_rows.Count + 1;
			var all = new object[m_fields.FieldCount];
			all[0] = oid;
			int first = m_fields.FieldCount - values.Length;
			for (int i = 0; i < values.Length; i++) all[first + i] = values[i] ?? DBNull.Value;
			for (int i = 1; i < first; i++) all[i] = DBNull.Value;
			m_rows.Add(new Row(oid, all));
			return oid;
		}

		public virtual int FindField(string Name)
		{
			return m_fields.List.FindIndex(f => string.Equals(f.Name, Name, StringComparison.OrdinalIgnoreCase));
		}

		internal virtual IEnumerable<Row> Rows { get { return m_rows; } }

		/// <summary>
		/// Recycling is ignored in this stub, so each row is its own object, whereas in ArcObjects
		/// a recycling cursor hands back the same row object on every NextRow.
		/// </summary>
		public ICursor Search(IQueryFilter QueryFilter, bool Recycling)
		{
			return new Cursor(Select(Rows.ToList(), QueryFilter));
		}

		internal IEnumerable<IRow> Select(List<Row> rows, IQueryFilter filter)
		{
			string where = filter == null ? "" : filter.WhereClause ?? "";
			if (where.Trim() == "") return rows;
			var dt = new DataTable();
			foreach (Field f in m_fields.List) dt.Columns.Add(f.Name, f.ClrType);
			foreach (Row r in rows) dt.Rows.Add(r.Values.Select(v => v is System.DBNull ? null : v).ToArray());
			// The where clause is evaluated by DataTable.Select, whose expression syntax is not
			// the SQL dialect of a geodatabase, so a clause that ArcMap accepts can fail or match
			// differently here.
			return dt.Select(where).Select(dr => (IRow)rows[dt.Rows.IndexOf(dr)]).ToList();
		}
	}

	/// <summary>A feature class: OBJECTID and Shape come before the given fields.</summary>
	public class FeatureClass : Table, IFeatureClass
	{
		public FeatureClass(string name, IEnumerable<Field> fields, string category = "Shapefile Feature Class")
			: base(name, category)
		{
			m_fields = new Fields(new[] {
				new Field("OBJECTID", esriFieldType.esriFieldTypeOID),
				new Field("Shape", esriFieldType.esriFieldTypeGeometry) }.Concat(fields));
		}
	}

	/// <summary>A left join of a destination table onto a source table; field names are qualified.</summary>
	public class RelQueryTable : Table, IRelQueryTable
	{
		private readonly Table m_source;
		private readonly Table m_destination;
		private readonly int m_sourceKey;
		private readonly int m_destinationKey;

		public RelQueryTable(Table source, Table destination, string sourceKey, string destinationKey)
			: base(source.Name, source.Category)
		{
			m_source = source;
			m_destination = destination;
			m_sourceKey = source.FindField(sourceKey);
			m_destinationKey = destination.FindField(destinationKey);
			m_fields = new Fields(
				source.m_fields.List.Select(f => new Field(source.Name + "." + f.Name, f.Type, source.Name + "." + f.Name, f.Length)).Concat(
				destination.m_fields.List.Select(f => new Field(destination.Name + "." + f.Name, f.Type, destination.Name + "." + f.Name, f.Length))));
		}

		public ITable SourceTable { get { return m_source; } }
		public ITable DestinationTable { get { return m_destination; } }

		/// <summary>A qualified name first; else an unqualified name found once.</summary>
		public override int FindField(string Name)
		{
			int i = base.FindField(Name);
			if (i >= 0) return i;
			var found = m_fields.List.Select((f, n) => new { f, n })
				.Where(x => x.f.Name.EndsWith("." + Name, StringComparison.OrdinalIgnoreCase)).ToList();
			return found.Count == 1 ? found[0].n : -1;
		}

		internal override IEnumerable<Row> Rows
		{
			get {
				int nDest = m_destination.m_fields.FieldCount;
				foreach (Row s in m_source.Rows) {
					object key = s.Values[m_sourceKey];
					Row d = m_destination.Rows.FirstOrDefault(r => object.Equals(Convert.ToString(r.Values[m_destinationKey]), Convert.ToString(key)));
					object[] dv = d != null ? d.Values : Enumerable.Repeat((object)DBNull.Value, nDest).ToArray();
					yield return new Row(s.OID, s.Values.Concat(dv).ToArray());
				}
			}
		}
	}

	/// <summary>The OIDs selected in a table; Search returns those rows of the table.</summary>
	internal class SelectionSet : ISelectionSet
	{
		private readonly Func<Table> m_table;
		internal readonly List<int> OIDs;

		internal SelectionSet(Func<Table> table, List<int> oids) { m_table = table; OIDs = oids; }

		public int Count { get { return OIDs.Count; } }
		public void Add(int OID) { if (!OIDs.Contains(OID)) OIDs.Add(OID); }

		public void Search(IQueryFilter QueryFilter, bool Recycling, out ICursor Cursor)
		{
			Table t = m_table();
			Cursor = new Cursor(t.Select(t.Rows.Where(r => OIDs.Contains(r.OID)).ToList(), QueryFilter));
		}
	}
}
