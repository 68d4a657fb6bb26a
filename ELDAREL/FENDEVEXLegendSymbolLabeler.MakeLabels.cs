using ESRI.ArcGIS.Geodatabase;
using ESRI.ArcGIS.Carto;

using System;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace ELDAREL
{
	public partial class FENDEVEXLegendSymbolLabeler
	{
		private const string SUMMARY_NAMES = ",COUNT,FIRST,LAST,SUM,AVERAGE,MINIMUM,MAXIMUM,STDDEV,VARIANCE,";
		private const string MODIFIER_NAMES = ",ABS,FORMATCURRENCY,FORMAT,FORMATNUMBER,LCASE,LEFT,LTRIM,MID,REPLACE,RIGHT,ROUND,RTRIM,SPACES,TCASE,TRIM,UCASE,";

		/// <summary>
		/// Builds one label per legend class of the layer's renderer into pLabels, in the class
		/// order that SetLabels reads. A class without rows gets "$$SKIPPED" when the expression
		/// holds a field. $$LABEL is the class's current label.
		/// </summary>
		public bool MakeLabels(ref ESRI.ArcGIS.Carto.ILayer pLayer, string pExpression)
		{
			try {
				pLabels = new Collection();
				pSkipped = false;
				pSampleLabel = "";
				if (!EvaluateExpression(ref pExpression)) return false;

				Collection pFieldIndexes = FindExpressionFields(pLayer);
				if (pFieldIndexes == null) {
					pStatus = false;
					return pStatus;
				}

				ESRI.ArcGIS.Carto.IFeatureRenderer pRenderer = ((ESRI.ArcGIS.Carto.IGeoFeatureLayer)pLayer).Renderer;
				if (pRenderer is ESRI.ArcGIS.Carto.IBivariateRenderer) {
					pRenderer = ((ESRI.ArcGIS.Carto.IBivariateRenderer)pRenderer).MainRenderer;
				}

				// Each class is (value, label, rows); the rows are sorted into the classes here, so
				// no query is built from the values.
				Collection pClasses = new Collection();
				ESRI.ArcGIS.Geodatabase.ITable pTable = ((ESRI.ArcGIS.Carto.IDisplayTable)pLayer).DisplayTable;
				if (pRenderer is ESRI.ArcGIS.Carto.ISimpleRenderer) {
					string sLabel = ((ESRI.ArcGIS.Carto.ISimpleRenderer)pRenderer).Label;
					pClasses.Add(NewClass(sLabel, sLabel));
					foreach (ESRI.ArcGIS.Geodatabase.IRow pRow in ScopedRows(pLayer)) {
						ClassRows(pClasses, 1).Add(pRow);
					}
				} else if (pRenderer is ESRI.ArcGIS.Carto.IUniqueValueRenderer) {
					ESRI.ArcGIS.Carto.IUniqueValueRenderer pUVRenderer = (ESRI.ArcGIS.Carto.IUniqueValueRenderer)pRenderer;
					int[] lFields = new int[pUVRenderer.FieldCount];
					for (int X = 0; X < pUVRenderer.FieldCount; X++) {
						lFields[X] = RequireField(pTable, pUVRenderer.get_Field(X));
						if (lFields[X] < 0) return pStatus;
					}
					for (int X = 0; X < pUVRenderer.ValueCount; X++) {
						pClasses.Add(NewClass(pUVRenderer.get_Value(X), pUVRenderer.get_Label(pUVRenderer.get_Value(X))));
					}
					if (pUVRenderer.UseDefaultSymbol) {
						pClasses.Add(NewClass(pUVRenderer.DefaultLabel, pUVRenderer.DefaultLabel));
					}
					foreach (ESRI.ArcGIS.Geodatabase.IRow pRow in ScopedRows(pLayer)) {
						string sValue = "";
						for (int X = 0; X < lFields.Length; X++) {
							if (X > 0) sValue += pUVRenderer.FieldDelimiter;
							sValue += System.Convert.ToString(pRow.get_Value(lFields[X]));
						}
						int lClass = pUVRenderer.ValueCount + 1;
						for (int X = 0; X < pUVRenderer.ValueCount; X++) {
							if (pUVRenderer.get_Value(X) == sValue) {
								lClass = X + 1;
								break;
							}
						}
						if (lClass <= pClasses.Count) ClassRows(pClasses, lClass).Add(pRow);
					}
				} else if (pRenderer is ESRI.ArcGIS.Carto.IClassBreaksRenderer) {
					ESRI.ArcGIS.Carto.IClassBreaksRenderer pCBRenderer = (ESRI.ArcGIS.Carto.IClassBreaksRenderer)pRenderer;
					int lField = RequireField(pTable, pCBRenderer.Field);
					if (lField < 0) return pStatus;
					for (int X = 0; X < pCBRenderer.BreakCount; X++) {
						pClasses.Add(NewClass(pCBRenderer.get_Break(X), pCBRenderer.get_Label(X)));
					}
					foreach (ESRI.ArcGIS.Geodatabase.IRow pRow in ScopedRows(pLayer)) {
						object vValue = pRow.get_Value(lField);
						if (!Versioned.IsNumeric(vValue)) continue;
						double dValue = System.Convert.ToDouble(vValue);
						// The first class starts at the minimum break; each later one above the
						// previous break. Each ends at its own break.
						for (int X = 0; X < pCBRenderer.BreakCount; X++) {
							double dLower = (X == 0) ? pCBRenderer.MinimumBreak : pCBRenderer.get_Break(X - 1);
							if (((X == 0) ? dValue >= dLower : dValue > dLower) && dValue <= pCBRenderer.get_Break(X)) {
								ClassRows(pClasses, X + 1).Add(pRow);
								break;
							}
						}
					}
				} else {
					pMsg = "Layer's renderer is not supported! Use a single symbol, unique value, class breaks or bivariate renderer.";
					pStatus = false;
					return pStatus;
				}

				for (int X = 1; X <= pClasses.Count; X++) {
					Collection pClass = (Collection)pClasses[X];
					// Once SetLabels has kept the originals, $$LABEL reads them, so applying the
					// same expression again gives the same labels.
					if (pOriginalLabels.Count == pClasses.Count) {
						pClass.Remove(2);
						pClass.Add(pOriginalLabels[X], null, 2, null);
					}
					Collection pRows = ClassRows(pClasses, X);
					bool bAllOther = (pRenderer is ESRI.ArcGIS.Carto.IUniqueValueRenderer) && X > ((ESRI.ArcGIS.Carto.IUniqueValueRenderer)pRenderer).ValueCount;
					if (bAllOther && !pUpdateAllOtherValues) {
						pLabels.Add("$$SKIPPED");
					} else if (pRows.Count == 0 && pFieldIndexes.Count > 0) {
						pSkipped = true;
						pLabels.Add("$$SKIPPED");
					} else {
						pLabels.Add(WrapLabel(BuildLabel(pClass, pFieldIndexes)));
					}
				}
				// The sample is the first label made, a skipped class's only when all are skipped.
				foreach (object sLabel in pLabels) {
					if (System.Convert.ToString(pSampleLabel) == "" || System.Convert.ToString(pSampleLabel) == "$$SKIPPED") pSampleLabel = sLabel;
				}

				pStatus = true;
				return pStatus;
			} catch (System.Exception e) {
				pMsg = e.Message;
				if (pMsg == "")  pMsg = "Unknown Error in MakeLabels!";
				if (pPopupResults) Interaction.MsgBox(pMsg, MsgBoxStyle.Critical, "Invalid Expression!");

				pStatus = false;
				return pStatus;
			}
		}

		/// <summary>
		/// Says whether the expression is valid for the layer. pCheckFields also looks its fields
		/// up in the layer's table; pDetailed makes the labels and reports the first as a sample.
		/// With ShowMessages on, the result is shown in a message box.
		/// </summary>
		public bool VerifyExpression(ref ESRI.ArcGIS.Carto.ILayer pLayer, string pExpression, bool pCheckFields, bool pDetailed)
		{
			bool bResult;
			if (pDetailed) {
				bResult = MakeLabels(ref pLayer, pExpression);
			} else {
				bResult = EvaluateExpression(ref pExpression);
				if (bResult && pCheckFields) {
					try {
						bResult = FindExpressionFields(pLayer) != null;
					} catch (System.Exception e) {
						pMsg = e.Message;
						bResult = false;
					}
				}
			}
			pStatus = bResult;
			if (pPopupResults) {
				if (bResult) {
					string sText = pMsg;
					if (pDetailed) sText = sText + "\r\n\r\nSample Label:\r\n" + System.Convert.ToString(pSampleLabel);
					Interaction.MsgBox(sText, MsgBoxStyle.Information, "Expression Verified");
				} else {
					Interaction.MsgBox(pMsg, MsgBoxStyle.Critical, "Invalid Expression!");
				}
			}
			return bResult;
		}

		/// <summary>
		/// Reads the chain after a field's "]" at lChar: ".Name", ".Name(p1)" or ".Name(p1,p2)".
		/// Returns (success, message, position of the chain's last character, modifiers), each
		/// modifier a Collection (name, parameter 1, parameter 2). A "." not followed by a letter
		/// ends the chain and stays text.
		/// </summary>
		private Collection EvaluateFieldModifiers(ref string pExpression, ref int lChar, ref int lLast)
		{
			Collection pResult = new Collection();
			Collection pCModifiers = new Collection();
			int lPos = lChar;
			int lLen = Strings.Len(pExpression);
			string pError = "";
			while (pError == "" && lPos < lLen && Strings.Mid(pExpression, lPos + 1, 1) == "." && char.IsLetter((Strings.Mid(pExpression, lPos + 2, 1) + " ")[0])) {
				int lStart = lPos + 2;
				int lEnd = lStart;
				while (lEnd <= lLen && char.IsLetter(Strings.Mid(pExpression, lEnd, 1), 0)) lEnd++;
				string pName = Strings.Mid(pExpression, lStart, lEnd - lStart);
				string pParameter1 = "";
				string pParameter2 = "";
				lPos = lEnd - 1;
				if (Strings.InStr(1, SUMMARY_NAMES + MODIFIER_NAMES, "," + pName + ",", CompareMethod.Text) == 0) {
					pError = "Unknown field modifier \"." + pName + "\"!";
				} else if (Strings.Mid(pExpression, lEnd, 1) == "(") {
					int lClose = Strings.InStr(lEnd, pExpression, ")", CompareMethod.Binary);
					if (lClose == 0) {
						pError = "Missing close parenthesis (\")\") on field modifier \"." + pName + "\"!";
					} else {
						string pParameters = Strings.Mid(pExpression, lEnd + 1, lClose - lEnd - 1);
						// Only Mid and Replace take two parameters; a comma elsewhere, as in
						// .Format(#,##0), belongs to the one parameter.
						int lComma = (string.Compare(pName, "MID", true) == 0 || string.Compare(pName, "REPLACE", true) == 0) ? Strings.InStr(1, pParameters, ",", CompareMethod.Binary) : 0;
						pParameter1 = (lComma > 0) ? Strings.Left(pParameters, lComma - 1) : pParameters;
						pParameter2 = (lComma > 0) ? Strings.Mid(pParameters, lComma + 1) : "";
						lPos = lClose;
					}
				}
				Collection pCModifier = new Collection();
				pCModifier.Add(pName);
				pCModifier.Add(pParameter1);
				pCModifier.Add(pParameter2);
				pCModifiers.Add(pCModifier);
			}
			pResult.Add(pError == "");
			pResult.Add(pError);
			pResult.Add(lPos);
			pResult.Add(pCModifiers);
			return pResult;
		}

		/// <summary>
		/// Looks each field of pPartsList up in the layer's display table and returns their indexes
		/// in part order. Also notes the dataset and whether the table and the fields are joined.
		/// A missing field returns null with pMsg naming it.
		/// </summary>
		private Collection FindExpressionFields(ESRI.ArcGIS.Carto.ILayer pLayer)
		{
			if (!(pLayer is ESRI.ArcGIS.Carto.IGeoFeatureLayer)) {
				pMsg = "Layer is not a feature layer!";
				return null;
			}
			ESRI.ArcGIS.Geodatabase.IDataset pDataset = (ESRI.ArcGIS.Geodatabase.IDataset)((ESRI.ArcGIS.Carto.IFeatureLayer)pLayer).FeatureClass;
			m_sDSName = pDataset.Name;
			m_sDSCategory = pDataset.Category;
			// Personal geodatabases take field names in square brackets, other sources in quotes.
			// Set for each layer, so a labeler used on another layer does not keep the last one's.
			bool bPersonal = Strings.InStr(1, m_sDSCategory, "Personal Geodatabase", CompareMethod.Text) > 0;
			m_sFieldDelimiterLeft = bPersonal ? "[" : "\"";
			m_sFieldDelimiterRight = bPersonal ? "]" : "\"";
			m_sJoinedFieldDelimiterLeft = m_sFieldDelimiterLeft;
			m_sJoinedFieldDelimiterRight = m_sFieldDelimiterRight;

			ESRI.ArcGIS.Geodatabase.ITable pTable = ((ESRI.ArcGIS.Carto.IDisplayTable)pLayer).DisplayTable;
			m_bIsJoinedTable = pTable is ESRI.ArcGIS.Geodatabase.IRelQueryTable;
			m_bHasJoinedFields = false;
			Collection pFieldIndexes = new Collection();
			foreach (Collection pPart in pPartsList) {
				if (string.Compare(System.Convert.ToString(pPart[1]), "Field", true) != 0) continue;
				int lField = RequireField(pTable, System.Convert.ToString(pPart[2]));
				if (lField < 0) return null;
				string sName = pTable.Fields.Field(lField).Name;
				if (m_bIsJoinedTable && !sName.StartsWith(m_sDSName + ".", StringComparison.OrdinalIgnoreCase)) m_bHasJoinedFields = true;
				pFieldIndexes.Add(lField);
			}
			return pFieldIndexes;
		}

		private int RequireField(ESRI.ArcGIS.Geodatabase.ITable pTable, string pFieldName)
		{
			int lField = pTable.FindField(pFieldName);
			if (lField < 0) {
				pMsg = "Field \"" + pFieldName + "\" was not found in the Layer's table!";
				pStatus = false;
			}
			return lField;
		}

		/// <summary>The layer's rows: its selection set, its definition query, or all rows.</summary>
		private Collection ScopedRows(ESRI.ArcGIS.Carto.ILayer pLayer)
		{
			Collection pRows = new Collection();
			ESRI.ArcGIS.Carto.IDisplayTable pDisplayTable = (ESRI.ArcGIS.Carto.IDisplayTable)pLayer;
			ESRI.ArcGIS.Geodatabase.ICursor pCursor = null;
			if (pApplySelectionSet) {
				pDisplayTable.DisplaySelectionSet.Search(null, false, out pCursor);
			} else {
				ESRI.ArcGIS.Geodatabase.IQueryFilter pFilter = null;
				if (pApplyDefinitionQuery) {
					pFilter = new ESRI.ArcGIS.Geodatabase.QueryFilterClass();
					pFilter.WhereClause = ((ESRI.ArcGIS.Carto.IFeatureLayerDefinition)pLayer).DefinitionExpression;
				}
				pCursor = pDisplayTable.DisplayTable.Search(pFilter, false);
			}
			ESRI.ArcGIS.Geodatabase.IRow pRow = pCursor.NextRow();
			while (pRow != null) {
				pRows.Add(pRow);
				pRow = pCursor.NextRow();
			}
			return pRows;
		}

		private static Collection NewClass(object pValue, string pLabel)
		{
			Collection pClass = new Collection();
			pClass.Add(pValue);
			pClass.Add(pLabel);
			pClass.Add(new Collection());
			return pClass;
		}

		/// <summary>The rows of class lClass (1-based) in pClasses.</summary>
		private static Collection ClassRows(Collection pClasses, int lClass)
		{
			return (Collection)((Collection)pClasses[lClass])[3];
		}

		/// <summary>Joins the parts of pPartsList into the label of one class (value, label, rows).</summary>
		private string BuildLabel(Collection pClass, Collection pFieldIndexes)
		{
			string sLabel = "";
			int lField = 0;
			foreach (Collection pPart in pPartsList) {
				string pType = System.Convert.ToString(pPart[1]);
				if (string.Compare(pType, "Text", true) == 0) {
					sLabel += System.Convert.ToString(pPart[2]);
				} else if (string.Compare(pType, "LEGEND", true) == 0) {
					sLabel += System.Convert.ToString((string.Compare(System.Convert.ToString(pPart[2]), "LABEL", true) == 0) ? pClass[2] : pClass[1]);
				} else {
					lField++;
					string pSummary = "FIRST";
					foreach (Collection pCModifier in (Collection)pPart[3]) {
						string sName = System.Convert.ToString(pCModifier[1]);
						if (Strings.InStr(1, SUMMARY_NAMES, "," + sName + ",", CompareMethod.Text) > 0) pSummary = sName;
					}
					object pValue = Summarize((Collection)pClass[3], System.Convert.ToInt32(pFieldIndexes[lField]), pSummary);
					foreach (Collection pCModifier in (Collection)pPart[3]) {
						string pModifier = System.Convert.ToString(pCModifier[1]);
						object pParameter1 = pCModifier[2];
						object pParameter2 = pCModifier[3];
						pValue = ModifyValue(ref pValue, ref pModifier, ref pParameter1, ref pParameter2);
					}
					sLabel += System.Convert.ToString(pValue);
				}
			}
			return sLabel;
		}

		/// <summary>A field's summary over rows; number summaries take the numeric values only.</summary>
		private static object Summarize(Collection pRows, int lField, string pSummary)
		{
			switch (pSummary.ToUpperInvariant()) {
				case "COUNT":
					return pRows.Count;
				case "FIRST":
					return (pRows.Count == 0) ? "" : ((ESRI.ArcGIS.Geodatabase.IRow)pRows[1]).get_Value(lField);
				case "LAST":
					return (pRows.Count == 0) ? "" : ((ESRI.ArcGIS.Geodatabase.IRow)pRows[pRows.Count]).get_Value(lField);
			}
			double dSum = 0, dSquares = 0, dMin = double.MaxValue, dMax = double.MinValue;
			int lCount = 0;
			foreach (ESRI.ArcGIS.Geodatabase.IRow pRow in pRows) {
				object vValue = pRow.get_Value(lField);
				if (!Versioned.IsNumeric(vValue)) continue;
				double dValue = System.Convert.ToDouble(vValue);
				lCount++;
				dSum += dValue;
				dSquares += dValue * dValue;
				dMin = Math.Min(dMin, dValue);
				dMax = Math.Max(dMax, dValue);
			}
			if (lCount == 0) return "";
			// Variance and standard deviation are those of a sample (n - 1).
			double dVariance = (lCount > 1) ? (dSquares - dSum * dSum / lCount) / (lCount - 1) : 0;
			switch (pSummary.ToUpperInvariant()) {
				case "SUM": return dSum;
				case "AVERAGE": return dSum / lCount;
				case "MINIMUM": return dMin;
				case "MAXIMUM": return dMax;
				case "STDDEV": return Math.Sqrt(Math.Max(dVariance, 0));
				default: return Math.Max(dVariance, 0);
			}
		}

		/// <summary>Breaks a label longer than WrapTextIfLongerThan into lines at spaces.</summary>
		private string WrapLabel(string pLabel)
		{
			if (m_pWrapIfLongerThan <= 0 || Strings.Len(pLabel) <= m_pWrapIfLongerThan) return pLabel;
			string sWrapped = "";
			string sLine = "";
			foreach (string sWord in pLabel.Split(' ')) {
				if (sLine != "" && Strings.Len(sLine) + 1 + Strings.Len(sWord) > m_pWrapIfLongerThan) {
					sWrapped += sLine + "\r\n";
					sLine = sWord;
				} else {
					sLine = (sLine == "") ? sWord : sLine + " " + sWord;
				}
			}
			return sWrapped + sLine;
		}
	}
}
