/*
 * Rewrites the legend labels of an ArcGIS feature layer's renderer and can put the earlier labels
 * back. SetLabels walks the classes of a simple, unique value, class breaks or bivariate renderer
 * in order. It writes pLabels by 1-based position and, on first use, saves the current labels into
 * pOriginalLabels, which ResetLabels later writes back in the same order. EvaluateExpression
 * parses a label expression into pPartsList, separating bracketed field names from literal text,
 * and hands literal runs to EvaluateText, which picks out $$LABEL and $$VALUE tokens. ModifyValue
 * applies one named text or number modifier to a value, and CheckRegistration reads installation
 * details from the registry. All of these report through pMsg and pStatus; while pStatus is false,
 * the Labels and OriginalLabels properties hand out empty collections.
 */
using ESRI.ArcGIS.Geodatabase;
using ESRI.ArcGIS.Carto;

using System;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace ELDAREL
{
	[System.Runtime.InteropServices.ProgId("FENDEVEXLegendSymbolLabeler")]
	public partial class FENDEVEXLegendSymbolLabeler
	{
		/// <summary>
		/// Text of the last outcome or error from any operation, exposed through Message; failures
		/// overwrite it, and some successes set it too.
		/// </summary>
		private string pMsg;
		/// <summary>
		/// Parsed expression parts, rebuilt from scratch by each EvaluateExpression call; each
		/// entry is itself a Collection whose first item is "Text", "LEGEND" or "Field".
		/// </summary>
		private Collection pPartsList;
		/// <summary>
		/// New legend labels, read by 1-based position in renderer class order (item 1 is class 0);
		/// an entry equal to "$$SKIPPED", in any case, leaves that class's label unchanged.
		/// </summary>
		private Collection pLabels;
		/// <summary>
		/// Snapshot of the renderer's labels taken by the first SetLabels call while it is empty;
		/// later calls keep that first snapshot, so ResetLabels restores the state from before any
		/// relabelling.
		/// </summary>
		private Collection pOriginalLabels;
		/// <summary>
		/// Result of the last operation; it starts true and is set false by any failure, which also
		/// hides Labels and OriginalLabels until an operation sets it true again.
		/// </summary>
		private bool pStatus;
		private bool pSkipped;
		private object pSampleLabel;
		private bool pApplyDefinitionQuery;
		private bool pApplySelectionSet;
		private bool pPopupResults;
		/// <summary>
		/// When false, SetLabels leaves a unique value renderer's default ("all other values")
		/// label untouched.
		/// </summary>
		private bool pUpdateAllOtherValues;
		private bool m_bIsJoinedTable;
		private bool m_bHasJoinedFields;
		private string m_sDSName;
		private string m_sDSCategory;
		private string m_sFieldDelimiterLeft;
		private string m_sFieldDelimiterRight;
		private string m_sJoinedFieldDelimiterLeft;
		private string m_sJoinedFieldDelimiterRight;
		/// <summary>
		/// Defaults to 0; this class only stores it through WrapTextIfLongerThan.
		/// </summary>
		private short m_pWrapIfLongerThan;

		public FENDEVEXLegendSymbolLabeler()
		{
			pPartsList = new Collection();
			pLabels = new Collection();
			pOriginalLabels = new Collection();
			pMsg = "";
			pStatus = true;
			pSkipped = false;
			pSampleLabel = "";
			pApplyDefinitionQuery = true;
			pApplySelectionSet = false;
			pPopupResults = false;
			pUpdateAllOtherValues = true;
			m_bIsJoinedTable = false;
			m_bHasJoinedFields = false;
			m_sDSName = "";
			m_sDSCategory = "";
			// Both field delimiters default to a double quote character.
			m_sFieldDelimiterLeft = "\"";
			m_sFieldDelimiterRight = "\"";
			m_pWrapIfLongerThan = 0;
		}

		public bool ShowMessages {
			get { return pPopupResults; }
			set { pPopupResults = value; }
		}

		public bool ApplyDefinitionQuery {
			get { return pApplyDefinitionQuery; }
			set { pApplyDefinitionQuery = value; }
		}

		public bool ApplySelectionSet {
			get { return pApplySelectionSet; }
			set { pApplySelectionSet = value; }
		}

		public bool UpdateAllOtherValues {
			get { return pUpdateAllOtherValues; }
			set { pUpdateAllOtherValues = value; }
		}

		public short WrapTextIfLongerThan {
			get { return m_pWrapIfLongerThan; }
			set { m_pWrapIfLongerThan = value; }
		}

		public Collection Labels {
			get {		
				Collection s = new Collection();
				// Returns the live pLabels collection itself, so callers adding to it change what
				// SetLabels will write.
				if (pStatus) s = pLabels;
				return s;			
			}
		}

		public Collection OriginalLabels {
			get {		
				Collection s = new Collection();
				// Same gating as Labels: a failed operation makes this return a fresh empty
				// collection rather than the snapshot.
				if (pStatus) s = pOriginalLabels;
				return s;			
			}
		}

		public string Message {
			get {
				return pMsg;
			}
		}

		public bool SkippedLegendItems {
			get { return pSkipped; }
		}

		/// <summary>
		/// Writes pOriginalLabels back into the renderer using the same class-to-position mapping
		/// as SetLabels. SetLabels must have filled the snapshot first; otherwise the first indexer
		/// access throws, and the catch turns that into a false return with pMsg set. Any other
		/// renderer type is left alone and still returns true.
		/// </summary>
		public bool ResetLabels(ref ESRI.ArcGIS.Carto.ILayer pLayer)
		{
			
			try {
				
				ESRI.ArcGIS.Carto.IGeoFeatureLayer pGLayer = null;
				ESRI.ArcGIS.Carto.IFeatureRenderer pLyrFRenderer = null;
				ESRI.ArcGIS.Carto.IRendererClasses pRenderClasses = null;
				ESRI.ArcGIS.Carto.ISimpleRenderer pSimpleRenderer = null;
				object sValue = null;
				ESRI.ArcGIS.Carto.IUniqueValueRenderer pUVRenderer = null;
                
				// A layer that is not an IGeoFeatureLayer makes this cast throw, which is reported
				// through the catch below.
				pGLayer = (ESRI.ArcGIS.Carto.IGeoFeatureLayer)pLayer;
				pLyrFRenderer = pGLayer.Renderer;    
				if (pLyrFRenderer is ESRI.ArcGIS.Carto.ISimpleRenderer) {
                    
					pSimpleRenderer = (ESRI.ArcGIS.Carto.ISimpleRenderer)pLyrFRenderer;
					pSimpleRenderer.Label = System.Convert.ToString(pOriginalLabels[1]);
                    
				}else if (pLyrFRenderer is ESRI.ArcGIS.Carto.IUniqueValueRenderer) {
					pUVRenderer = (ESRI.ArcGIS.Carto.IUniqueValueRenderer)pLyrFRenderer;
					pRenderClasses = (ESRI.ArcGIS.Carto.IRendererClasses)pLyrFRenderer;
					for (int X = 0; X <= pRenderClasses.ClassCount - 1; X++) {
						// With a default symbol, the last class slot stands for "all other
						// values", so its saved label goes to DefaultLabel instead of to a value's
						// label.
						if ((pUVRenderer.UseDefaultSymbol)) {
							if (X < (pRenderClasses.ClassCount - 1)) {
								sValue = pUVRenderer.get_Value(X);
								// Unique value labels are keyed by the class value, not by index,
								// so the value at X is read first.
								pUVRenderer.set_Label(System.Convert.ToString(sValue), System.Convert.ToString(pOriginalLabels[X + 1]));
							} else {
								pUVRenderer.DefaultLabel = System.Convert.ToString(pOriginalLabels[X + 1]);
							}
						} else {
							sValue = pUVRenderer.get_Value(X);
							pUVRenderer.set_Label(System.Convert.ToString(sValue), System.Convert.ToString(pOriginalLabels[X + 1]));
						}
					}
				}else if (pLyrFRenderer is ESRI.ArcGIS.Carto.IClassBreaksRenderer) {
					ESRI.ArcGIS.Carto.IClassBreaksRenderer pCBRenderer = null;
                    
					pCBRenderer = (ESRI.ArcGIS.Carto.IClassBreaksRenderer)pLyrFRenderer;

					for (int X = 0; X <= pCBRenderer.BreakCount - 1; X++) {
						// Item X + 1 because VB Collection indexing starts at 1, while break
						// indexes start at 0.
						pCBRenderer.set_Label(X, System.Convert.ToString(pOriginalLabels[X + 1]));
					}
				} else if (pLyrFRenderer is ESRI.ArcGIS.Carto.IBivariateRenderer) {
					ESRI.ArcGIS.Carto.IBivariateRenderer pBVRenderer = null;
					pBVRenderer = (ESRI.ArcGIS.Carto.IBivariateRenderer)pLyrFRenderer;
                    
					// Only the main renderer's labels are restored; CreateLegend then rebuilds the
					// bivariate legend so the restored text shows.
					pLyrFRenderer = pBVRenderer.MainRenderer;
					if (pLyrFRenderer is ESRI.ArcGIS.Carto.IUniqueValueRenderer) {
						pUVRenderer = (ESRI.ArcGIS.Carto.IUniqueValueRenderer)pLyrFRenderer;
						pRenderClasses = (ESRI.ArcGIS.Carto.IRendererClasses)pLyrFRenderer;
						for (int X = 0; X <= pRenderClasses.ClassCount - 1; X++) {
							if ((pUVRenderer.UseDefaultSymbol)) {
								if (X < (pRenderClasses.ClassCount - 1)) {
									sValue = pUVRenderer.get_Value(X);
									pUVRenderer.set_Label(System.Convert.ToString(sValue), System.Convert.ToString(pOriginalLabels[X + 1]));
								} else {
									pUVRenderer.DefaultLabel = System.Convert.ToString(pOriginalLabels[X + 1]);
								}
							} else {
								sValue = pUVRenderer.get_Value(X);
								pUVRenderer.set_Label(System.Convert.ToString(sValue), System.Convert.ToString(pOriginalLabels[X + 1]));
							}
						}
					} else if (pLyrFRenderer is ESRI.ArcGIS.Carto.IClassBreaksRenderer) {
						ESRI.ArcGIS.Carto.IClassBreaksRenderer pCBRenderer = null;
                        
						pCBRenderer = (ESRI.ArcGIS.Carto.IClassBreaksRenderer)pLyrFRenderer;
						for (int X = 0; X <= pCBRenderer.BreakCount - 1; X++) {
							pCBRenderer.set_Label(X, System.Convert.ToString(pOriginalLabels[X + 1]));
						}
					}
					pBVRenderer.CreateLegend();
				}
				
				return true;
			} catch (System.Exception e) {
				pMsg = e.Message;
				// Guarantees Message is never blank after a failure here.
				if (pMsg == "")  pMsg = "Unknown Error in ResetLabels!";
				if (pPopupResults) Interaction.MsgBox(pMsg, MsgBoxStyle.Critical, "Invalid Expression!");

				pStatus = false;
				return pStatus;
			}

		}
		
		/// <summary>
		/// Writes pLabels into the layer's renderer class by class and returns true, or returns
		/// false with the reason in pMsg. pLabels must hold at least as many entries as the
		/// renderer has classes, or the indexer throws. For a unique value renderer with 3 classes
		/// and a default symbol, items 1 and 2 relabel values 0 and 1, and item 3 goes to
		/// DefaultLabel.
		/// </summary>
		public bool SetLabels(ref ESRI.ArcGIS.Carto.ILayer pLayer)
		{			
			try {
				
                
				ESRI.ArcGIS.Carto.IGeoFeatureLayer pGLayer = null;
				ESRI.ArcGIS.Carto.IFeatureRenderer pLyrFRenderer = null;
				ESRI.ArcGIS.Carto.IRendererClasses pRenderClasses = null;
				ESRI.ArcGIS.Carto.ISimpleRenderer pSimpleRenderer = null;
				object sValue = null;
				object sLabel = null;
				ESRI.ArcGIS.Carto.IUniqueValueRenderer pUVRenderer = null;
                
				pGLayer = (ESRI.ArcGIS.Carto.IGeoFeatureLayer)pLayer;
				pLyrFRenderer = pGLayer.Renderer;

				
				if (pLyrFRenderer is ESRI.ArcGIS.Carto.ISimpleRenderer) {
					pSimpleRenderer = (ESRI.ArcGIS.Carto.ISimpleRenderer)pLyrFRenderer;
                    
					// The snapshot is taken only once, so calling SetLabels again does not replace
					// the original labels with labels this class wrote earlier.
					if (pOriginalLabels.Count <= 0) {
						pOriginalLabels.Add(pSimpleRenderer.Label, null, null, null);
					}

					pSimpleRenderer.Label = System.Convert.ToString(pLabels[1]);
				} else if (pLyrFRenderer is ESRI.ArcGIS.Carto.IUniqueValueRenderer) {
					pUVRenderer = (ESRI.ArcGIS.Carto.IUniqueValueRenderer)pLyrFRenderer;
					pRenderClasses = (ESRI.ArcGIS.Carto.IRendererClasses)pLyrFRenderer;
					if (pOriginalLabels.Count <= 0) {
						for (int X = 0; X <= pRenderClasses.ClassCount - 1; X++) {
							// For unique values the snapshot stores the string IRendererClasses
							// reports for each class, and ResetLabels later writes that string
							// back as the label.
							pOriginalLabels.Add(pRenderClasses.get_Class(X), null, null, null);
						}
					}
					for (int X = 0; X <= pRenderClasses.ClassCount - 1; X++) {
						if ((pUVRenderer.UseDefaultSymbol)) {
							if (X < (pRenderClasses.ClassCount - 1)) {
								sValue = pUVRenderer.get_Value(X);
                                sLabel = pLabels[X + 1];
								// string.Compare with ignoreCase true, so "$$skipped" also leaves
								// the label as it is.
								if (string.Compare(System.Convert.ToString(sLabel), "$$SKIPPED", true) != 0) {
                                    pUVRenderer.set_Label(System.Convert.ToString(sValue), System.Convert.ToString(pLabels[X + 1]));
								}
							} else {
                                // The default class is relabelled only when UpdateAllOtherValues
                                // is set, and even then a "$$SKIPPED" entry keeps the current
                                // text.
                                if (pUpdateAllOtherValues)
                                {
                                    sLabel = pLabels[X + 1];
                                    if (string.Compare(System.Convert.ToString(sLabel), "$$SKIPPED", true) != 0)
                                    {
                                        pUVRenderer.DefaultLabel = System.Convert.ToString(pLabels[X + 1]);
                                    }
                                }
							}
						} else {
							sValue = pUVRenderer.get_Value(X);
                            sLabel = pLabels[X + 1];
                            if (string.Compare(System.Convert.ToString(sLabel), "$$SKIPPED", true) != 0) {
                                pUVRenderer.set_Label(System.Convert.ToString(sValue), System.Convert.ToString(pLabels[X + 1]));
							}
						}
					}
				} else if (pLyrFRenderer is ESRI.ArcGIS.Carto.IClassBreaksRenderer) {
					ESRI.ArcGIS.Carto.IClassBreaksRenderer pCBRenderer = null;
                    
					pCBRenderer = (ESRI.ArcGIS.Carto.IClassBreaksRenderer)pLyrFRenderer;
					if (pOriginalLabels.Count <= 0) {
						for (int X = 0; X <= pCBRenderer.BreakCount - 1; X++) {
							// Class breaks are snapshotted by their labels, read by break index.
							pOriginalLabels.Add(pCBRenderer.get_Label(X), null, null, null);
						}
					}

					for (int X = 0; X <= pCBRenderer.BreakCount - 1; X++) {
                        sLabel = pLabels[X + 1];
                        if (string.Compare(System.Convert.ToString(sLabel), "$$SKIPPED", true) != 0)
                        {
                            pCBRenderer.set_Label(X, System.Convert.ToString(pLabels[X + 1]));
                       }
					}
				} else if (pLyrFRenderer is ESRI.ArcGIS.Carto.IBivariateRenderer) {
					ESRI.ArcGIS.Carto.IBivariateRenderer pBVRenderer = null;
					pBVRenderer = (ESRI.ArcGIS.Carto.IBivariateRenderer)pLyrFRenderer;
                    
					// A bivariate renderer is handled through its main renderer, with the same
					// unique value or class breaks logic as above; any other main renderer type is
					// left unlabelled.
					pLyrFRenderer = pBVRenderer.MainRenderer;
					if (pLyrFRenderer is ESRI.ArcGIS.Carto.IUniqueValueRenderer) {
						pUVRenderer = (ESRI.ArcGIS.Carto.IUniqueValueRenderer)pLyrFRenderer;
						pRenderClasses = (ESRI.ArcGIS.Carto.IRendererClasses)pLyrFRenderer;
                        if (pOriginalLabels.Count <= 0)
                        {
                            for (int X = 0; X <= pRenderClasses.ClassCount - 1; X++)
                            {
                                pOriginalLabels.Add(pRenderClasses.get_Class(X), null, null, null);
                            }

                        }
						for (int X = 0; X <= pRenderClasses.ClassCount - 1; X++) {
							if ((pUVRenderer.UseDefaultSymbol)) {
								if (X < (pRenderClasses.ClassCount - 1)) {
									sValue = pUVRenderer.get_Value(X);
                                    sLabel = pLabels[X + 1];
                                    if (string.Compare(System.Convert.ToString(sLabel), "$$SKIPPED", true) != 0)
                                    {
                                        pUVRenderer.set_Label(System.Convert.ToString(sValue), System.Convert.ToString(pLabels[X + 1]));
                                    }
								} else {
                                    if (pUpdateAllOtherValues)
                                    {
                                        sLabel = pLabels[X + 1];
                                        if (string.Compare(System.Convert.ToString(sLabel), "$$SKIPPED", true) != 0)
                                        {
                                            pUVRenderer.DefaultLabel = System.Convert.ToString(pLabels[X + 1]);
                                        }
                                    }
								}
							} else {
								sValue = pUVRenderer.get_Value(X);
                                sLabel = pLabels[X + 1];
                                if (string.Compare(System.Convert.ToString(sLabel), "$$SKIPPED", true) != 0)
                                {
                                    pUVRenderer.set_Label(System.Convert.ToString(sValue), System.Convert.ToString(pLabels[X + 1]));
                                }
								
							}
						}
					} else if (pLyrFRenderer is ESRI.ArcGIS.Carto.IClassBreaksRenderer) {
						ESRI.ArcGIS.Carto.IClassBreaksRenderer pCBRenderer = null;
                        pCBRenderer = (ESRI.ArcGIS.Carto.IClassBreaksRenderer)pLyrFRenderer;
                        if (pOriginalLabels.Count <= 0)
                        {
                            for (int X = 0; X <= pCBRenderer.BreakCount - 1; X++)
                            {
                                pOriginalLabels.Add(pCBRenderer.get_Label(X), null, null, null);
                            }
                        }

						for (int X = 0; X <= pCBRenderer.BreakCount - 1; X++) {
                            sLabel = pLabels[X + 1];
                            if (string.Compare(System.Convert.ToString(sLabel), "$$SKIPPED", true) != 0)
                            {
                                pCBRenderer.set_Label(X, System.Convert.ToString(pLabels[X + 1]));
                            }
							
						}
					}
					// Needed after changing the main renderer's labels so the combined bivariate
					// legend is regenerated from them.
					pBVRenderer.CreateLegend();
				}
				
				return true;
			} catch (System.Exception e) {
				// Information.Erl() is appended to the exception text in the message.
				pMsg = e.Message + " " + System.Convert.ToString(Information.Erl());
				if (pMsg == "")  pMsg = "Unknown Error in SetLabels!";
				if (pPopupResults) Interaction.MsgBox(pMsg, MsgBoxStyle.Critical, "Invalid Expression!");

				pStatus = false;
				return pStatus;
			}

		}

		/// <summary>
		/// Parses a label expression into pPartsList and returns true when it is well formed. Line
		/// breaks and tabs are removed first and the cleaned text is written back through
		/// pExpression. Text with no brackets becomes text parts only. Unbalanced, nested or empty
		/// brackets stop parsing with a specific message and return false. An empty expression also
		/// returns false.
		/// </summary>
		private bool EvaluateExpression(ref string pExpression)
		{
			try {                
                pPartsList = new Collection();
				pMsg = "Expression is Valid";
				int lChar = 1;
				string pState = "None";
				int lLast = 1;
				int lFLast = 1;
                string pChar = "";
				// CompareMethod.Text with count -1 removes every occurrence of each control
				// character, not only the first.
				pExpression = Strings.Replace(pExpression, "\r\n", "", 1, -1, CompareMethod.Text);
				pExpression = Strings.Replace(pExpression, "\n", "", 1, -1, CompareMethod.Text);
				pExpression = Strings.Replace(pExpression, "\r", "", 1, -1, CompareMethod.Text);
				pExpression = Strings.Replace(pExpression, "\t", "", 1, -1, CompareMethod.Text);
				// Replace gives null for an empty string, so null is the empty expression too.
				if (string.IsNullOrEmpty(pExpression)) {
					pMsg = "Expression is empty.";
				} else {
					if (pExpression.IndexOf("[", 0) == -1 && pExpression.IndexOf("]", 0) == -1) {
						pMsg = "Expression is Valid but contains no fields!";
						// EvaluateText consumes its ref argument, so after this call pExpression
						// holds only the text after the last $$ token it recognised.
						Collection pCTemp = EvaluateText(ref pExpression);
                        foreach (Collection pCParts in pCTemp) {
							pPartsList.Add(pCParts);
						}
					} else if (pExpression.IndexOf("[", 0) > -1 && pExpression.IndexOf("]", 0) == -1) {
						pMsg = "Missing close bracket(\"]\") on field name.";
						pStatus = false;
						return pStatus;
					} else if (pExpression.IndexOf("[", 0) == -1 && pExpression.IndexOf("]", 0) > -1) {
						pMsg = "Missing open bracket(\"[\") on field name.";
						pStatus = false;
						return pStatus;
					} else {

                        //Iterate thru expression...
						while (lChar <= Strings.Len(pExpression) + 1) {

							// pState is the parser state: "None" before any bracket, "Open" after
							// "[", and "Close" after "]". lLast marks the last "[" and lFLast the
							// last "]".
							pChar = Strings.Mid(pExpression, lChar, 1);
							// A "[" closes the preceding literal run: after a field, the text sits
							// between the last "]" and this bracket; before any field, it is
							// everything from position 1.
							if (string.Compare(pChar, "[", true) == 0) {

								if (string.Compare(pState, "Open", true)==0) {
									pMsg = "Missing close bracket (\"]\") or nested field names!";
									pStatus = false;
									return pStatus;
								} else if (string.Compare(pState, "Close", true)==0) {
									// Example: in "[A] - [B]", the second "[" at 7 with lFLast 3
									// takes Mid(4, 3) = " - ".
									int llast = lFLast + 1;
									string pText = Strings.Mid(pExpression, llast, (lChar - llast));
									Collection pCColl = EvaluateText(ref pText);
									foreach (Collection pCColl2 in pCColl) {
										pPartsList.Add(pCColl2);
									}
								} else if (string.Compare(pState, "None", true)==0 & lChar > 1) {
									string pText = Strings.Mid(pExpression, 1, lChar - 1);
									Collection pCColl = EvaluateText(ref pText);
									foreach (Collection pCColl2 in pCColl) {
										pPartsList.Add(pCColl2);
									}
								}
								pState = "Open";
								lLast = lChar;
							} else if (string.Compare(pChar, "]", true)==0) {
								if (string.Compare(pState, "Close", true)==0) {
									pMsg = "Missing Open bracket (\"[\") or nested field names!";
									pStatus = false;
									return pStatus;
								} else if (string.Compare(pState, "None", true)==0) {
									pMsg = "Missing close bracket (\"]\") or nested field names!";
									pStatus = false;
									return pStatus;
								} else if (string.Compare(pState, "Open", true)==0) {
									// "[]" puts "]" right after "[", which leaves no field name.
									if (((lChar == lLast + 1))) {
										pMsg = "Empty Field name brackets (\"[ ]\")!";
										pStatus = false;
										return pStatus;
									}
                                    

									string pType = "Field";
									int lCStart = lLast + 1;

									// The field name is taken verbatim between the brackets, so
									// spaces inside the brackets stay part of the name.
									string pFieldName = Strings.Mid(pExpression, lCStart, lChar - lCStart);
									Collection pCModifier = new Collection();
									Collection pCModifiers = new Collection();

									pCModifier.Add("NONE");
									pCModifier.Add("");
									pCModifier.Add("");
									pCModifiers.Add(pCModifier);

                                    // Returns a 1-based collection: item 1 is a success flag, item
                                    // 2 an error text, item 3 the position to resume scanning
                                    // from, and item 4 the modifier list for this field.
                                    Collection pCTemp = EvaluateFieldModifiers(ref pExpression, ref lChar, ref lLast);
									if (!(pCTemp is Collection)) {
										pMsg = "Unknown error evaluating expression!";
										pStatus = false;
										return pStatus;
									} else if (pCTemp.Count == 0) {
										pMsg = "Unknown error evaluating expression!";
										pStatus = false;
										return pStatus;
									}

									bool blnSuccessful = System.Convert.ToBoolean(pCTemp[1]);
									if (blnSuccessful) {
										// Moving lChar past any modifier text means that text is
										// neither scanned again nor copied into the next literal
										// part, because lFLast is set from this lChar.
										lChar = System.Convert.ToInt32(pCTemp[3]);
										// On success, the returned modifiers replace the
										// placeholder "NONE" entry built above.
										pCModifiers = (Collection)pCTemp[4];
									} else {
										pMsg = System.Convert.ToString(pCTemp[2]);
										pStatus = false;
										return pStatus;
									}

									Collection pCPart = new Collection();
									pCPart.Add(pType);
									pCPart.Add(pFieldName);
									pCPart.Add(pCModifiers);
									pPartsList.Add(pCPart);
									}
                                
								pState = "Close";
								lFLast = lChar;
							}
							// On the last character, any literal text after the final "]" is
							// flushed; lChar > lFLast keeps an expression that ends in "]" from
							// adding an empty part.
							if (lChar == Strings.Len(pExpression)) {
								if (string.Compare(pState, "Close", true)==0) {
									if (lChar > lFLast) {
										int llast = lFLast + 1;
										string pText = Strings.Mid(pExpression, llast, lChar - llast + 1);
										Collection pCColl = EvaluateText(ref pText);
										foreach (Collection pCColl2 in pCColl) {
											pPartsList.Add(pCColl2);
										}
									}
								}
							}
							
							// The loop runs to Len + 1; Mid past the end returns an empty string,
							// so that final pass matches neither bracket.
							lChar = lChar + 1;
						}
                        

						// A "[" with no later "]" leaves the state at "Open".
						if (string.Compare(pState, "Open", true)==0) {
							pMsg = "Missing close bracket (\"]\")!";
							pStatus = false;
							return pStatus;
						}
					}
					pStatus = true;
					return pStatus;
				}
				pStatus = false;
				return pStatus;
			} catch (System.Exception e) {
				pMsg = e.Message;
				if (pMsg == "")  pMsg = "Unknown Error in EvaluateExpression!";

				pStatus = false;
				return pStatus;
			}
		}

        /// <summary>
        /// Splits a literal run into parts: text becomes ("Text", text) and each $$LABEL or
        /// $$VALUE, matched without regard to case, becomes ("LEGEND", the five letters as
        /// written). Other "$$" stay literal. The ref argument is consumed as parsing goes.
        /// Example: " $$LABEL!" gives Text " ", LEGEND "LABEL", then Text "!".
        /// </summary>
        private Collection EvaluateText(ref string pTextString)
		{
			Collection pReturnCollection = new Collection();
			string pStart = null;
			string pText = "";
			Collection pCTemp = new Collection();
			int lStart = Strings.InStr(1, pTextString, "$$", CompareMethod.Text);
			while (lStart > 0) {
				pText = Strings.Left(pTextString, lStart - 1);
				// Takes the five characters after "$$"; near the end of the string Mid returns
				// fewer, which then cannot match.
				pStart = Strings.Mid(pTextString, lStart + 2, 5);

				if (string.Compare(pStart, "LABEL", true)==0 | string.Compare(pStart, "VALUE", true)==0) {							
					// Text right before a token is added only when not empty, so "$$VALUE" alone
					// yields a single LEGEND part.
					if (string.Compare(pText, "", true)!=0) {
						string pType = "Text";
						pCTemp = new Collection();
						pCTemp.Add(pType);
						pCTemp.Add(pText);
						pReturnCollection.Add(pCTemp);
					}
					string pType2 = "LEGEND";
					pCTemp = new Collection();
					pCTemp.Add(pType2);
					pCTemp.Add(pStart);
					pReturnCollection.Add(pCTemp);
					// Drops everything through the token: lStart - 1 text characters, 2 for "$$"
					// and 5 for the name, which is lStart + 6 in all.
					pTextString = Strings.Right(pTextString, Strings.Len(pTextString) - (lStart + 6));
				} else {
					string pType = "Text";
					// An unknown "$$" is kept as literal: "a$$b" gives Text "a$$" and then, after
					// the loop, Text "b", as separate parts.
					pText = Strings.Left(pTextString, lStart + 1);
					pCTemp = new Collection();
					pCTemp.Add(pType);
					pCTemp.Add(pText);
					pReturnCollection.Add(pCTemp);
					pTextString = Strings.Right(pTextString, Strings.Len(pTextString) - (lStart + 1));
				}

				lStart = Strings.InStr(1, pTextString, "$$", CompareMethod.Text);
			}

			// Whatever is left after the last token becomes a final text part unless it is empty.
			if (string.Compare(pTextString, "", true)!=0) {
				string pType = "Text";
				pCTemp = new Collection();
				pCTemp.Add(pType);
				pCTemp.Add(pTextString);
				pReturnCollection.Add(pCTemp);
			}
			return pReturnCollection;
		}

		/// <summary>
		/// Reads registration values from the local machine registry and sets pStatus and pMsg from
		/// them. Organization name, serial number with dashes removed, and installation date must
		/// all be non-empty; otherwise it falls through to the invalid-registration message. Any
		/// exception, such as a date that cannot be parsed, returns false with the exception text
		/// appended.
		/// </summary>
		private bool CheckRegistration()
		{
			try {
                string sKey = null;
				CDkey pKey = new CDkey();
				CryptoX pCrypt = new CryptoX();

				Microsoft.Win32.RegistryKey rk = Microsoft.Win32.Registry.LocalMachine;
				Microsoft.Win32.RegistryKey pSoftKey = rk.OpenSubKey(@"Software\SelriNex\LegendSymbolLabeler", false);
				//get Software node
				if ((pSoftKey == null)) {
				} else {
					string sOrgName = System.Convert.ToString(pSoftKey.GetValue("Organization Name"));
					
					if ((string.Compare(sOrgName, "", true)!=0)) {
						string sSN = System.Convert.ToString(pSoftKey.GetValue("Serial Number"));
						sSN = sSN.Replace("-", "");
						if ((string.Compare(sSN, "", true)!=0)) {
							string dExpDate = System.Convert.ToString(pSoftKey.GetValue("Installation Date"));
							

							if ((string.Compare(dExpDate, "", true)!=0)) {
								System.Globalization.CultureInfo pCultInf = new System.Globalization.CultureInfo("en-US");
								// The stored date is parsed with en-US culture so that the result
								// does not depend on the machine's regional settings.
								System.DateTime pDate = System.Convert.ToDateTime(dExpDate, pCultInf);
								if ((Information.IsDate(pDate))) {
									// The evaluation end date is the installation day plus 30
									// days.
									DateTime dExpireDate = DateAndTime.DateAdd(DateInterval.Day, 30, DateAndTime.DateValue(System.Convert.ToString(pDate)));
									// A "DEMO" serial, in any case, needs a second registry value
									// to act as the key; a missing key or an empty value means
									// invalid registration.
									if ((string.Compare(sSN, "DEMO", true)==0)) {
										pSoftKey = rk.OpenSubKey(@"Software\Classes\LSLELMLC\CLSID", false);

										if ((pSoftKey == null)) {
											pMsg = "Invalid Registration Information for SelriNex's Legend Symbol Labeler!";
											pStatus = false;
											return pStatus;
										}
										sKey = System.Convert.ToString(pSoftKey.GetValue("EL"));
										sKey = sKey.Replace("-", "");
										if ((string.Compare(sKey, "", true)==0)) {
											pMsg = "Invalid Registration Information for SelriNex's Legend Symbol Labeler!";
											pStatus = false;
											return pStatus;
										}
									}
                                    if ((string.Compare(sSN, "DEMO", true) == 0))
                                    {
										pKey.Modulus = 211;
										string sProductKey = "<demo-key-seed>";
										// The CDkey status decides the outcome; a status other
										// than okay or expired falls through to the
										// invalid-registration message at the end.
										object sRetVal = pKey.Status(sOrgName, ref sKey, ref dExpireDate, ref sProductKey);
										if (((sRetVal is CDkey.CDStatus && (CDkey.CDStatus)sRetVal == CDkey.CDStatus.CDOkay))) {
											pMsg = "Valid Registration";
											pStatus = true;
											return pStatus;
										} else if (((sRetVal is CDkey.CDStatus && (CDkey.CDStatus)sRetVal == CDkey.CDStatus.CDExpired))) {
											pMsg = "Evaluation period for SelriNex's Legend Symbol Labeler has expired!  See the Purchase Tab for information on purchasing a full license.";
											pStatus = false;
											return pStatus;
										}
                                    }
                                    else
                                    {
										// Non-demo serials are checked against a fixed license
										// date with a different modulus instead of the 30-day
										// evaluation date.
										pKey.Modulus = 349;
										DateTime dLicenseDate = new DateTime(2020, 12, 31);
										string sProductKey = "<license-key-seed>";
										object  sRetVal = pKey.Status(sOrgName, ref sSN, ref dLicenseDate, ref sProductKey);
										if (((sRetVal is CDkey.CDStatus && (CDkey.CDStatus)sRetVal == CDkey.CDStatus.CDOkay))) {
											pMsg = "Valid Registration";
											pStatus = true;
											return pStatus;
										} else if (((sRetVal is CDkey.CDStatus && (CDkey.CDStatus)sRetVal == CDkey.CDStatus.CDExpired))) {
											pMsg = "Evaluation period for SelriNex's Legend Symbol Labeler has expired!  See the Purchase Tab for information on purchasing a full license.";
											pStatus = false;
											return pStatus;
										}
									}
								}
							}
						}
					}
				}
				pMsg = "Invalid Registration Information for SelriNex's Legend Symbol Labeler!";
				pStatus = false;
				return pStatus;
			} catch (System.Exception e) {
				pMsg = "Error attempting to check Software Registration. Description: " + e.Message;
				pStatus = false;
				return pStatus;
			}
		}

		/// <summary>
		/// Applies one modifier, named without regard to case, to pValue and returns the result,
		/// also writing it back through the ref argument. An unknown or null modifier returns the
		/// value unchanged. Numeric-only modifiers skip non-numeric values. Any exception returns
		/// the value as it was on entry.
		/// </summary>
		private object ModifyValue(ref object pValue, ref string pModifier, ref object pParameter1, ref object pParameter2)
		{
            object pEntryValue = null;
			try {
                // Kept so the catch can return the unmodified value when a conversion fails
                // partway.
                pEntryValue = pValue;
                switch ((pModifier ?? "").ToUpperInvariant())
                {
                    case "ABS":

                        if ((Versioned.IsNumeric(pValue)))
                        {
                            // Converts to double, so a numeric string such as "-3" comes back as
                            // the number 3, not a string.
                            pValue = Math.Abs(Convert.ToDouble(pValue, null));
                            
                       }
                        break;
                    case "FORMATCURRENCY":                        
                        if ((Versioned.IsNumeric(pValue)))
                        {
                            // A digit count of -1 means the regional default number of decimals.
                            pValue = Strings.FormatCurrency(pValue, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault);
                        }

                        break;

                    case "FORMAT":
                        // pParameter1 is the VB6-style format pattern.
                        pValue = Microsoft.VisualBasic.Compatibility.VB6.Support.Format(pValue, Convert.ToString(pParameter1, null), Microsoft.VisualBasic.FirstDayOfWeek.Sunday, Microsoft.VisualBasic.FirstWeekOfYear.Jan1);

                        break;

                    case "FORMATNUMBER":
                        if ((Versioned.IsNumeric(pValue)))
                        {
                            // pParameter1 is the number of digits after the decimal point.
                            pValue = Strings.FormatNumber(pValue, Convert.ToInt32(pParameter1, null), TriState.UseDefault, TriState.UseDefault, TriState.UseDefault);
                        }

                        break;

                    case "LCASE":                        
                        pValue = Strings.LCase(Convert.ToString(pValue, null));
                        break;

                    case "LEFT":
                        pValue = Strings.Left(Convert.ToString(pValue, null), Convert.ToInt32(pParameter1, null));
                        break;

                    case "LTRIM":
                        pValue = Strings.LTrim(Convert.ToString(pValue, null));
                        break;

                    case "MID":
                        // pParameter1 is a 1-based start position and pParameter2 a length;
                        // Mid("ABCDE", 2, 3) is "BCD".
                        pValue = Strings.Mid(Convert.ToString(pValue, null), Convert.ToInt32(pParameter1, null), Convert.ToInt32(pParameter2, null));
                        break;

                    case "REPLACE":
                        // Replacement ignores case because of CompareMethod.Text.
                        pValue = Strings.Replace(Convert.ToString(pValue, null), Convert.ToString(pParameter1, null), Convert.ToString(pParameter2, null), 1, -1, CompareMethod.Text);
                        break;

                    case "RIGHT":
                        pValue = Strings.Right(Convert.ToString(pValue, null), Convert.ToInt32(pParameter1, null));
                        break;

                    case "ROUND":
                        if (Versioned.IsNumeric(pValue))
                        {
                            // Math.Round on a double rounds halves to even, so 2.5 with 0 digits
                            // gives 2, not 3.
                            pValue = Math.Round(Convert.ToDouble(pValue, null), Convert.ToInt32(pParameter1, null));
                        }

                        break;

                    case "RTRIM":
                        pValue = Strings.RTrim(Convert.ToString(pValue, null));
                        break;

                    case "SPACES":
                        string sSp1 = "";
                        string sSp2 = "";
                        // Puts pParameter1 spaces after every character, including the last: "AB"
                        // with 1 gives "A B ".
                        for (int n = 1; n <= Convert.ToInt32(pParameter1, null); n++)
                        {
                            sSp1 += " ";
                        }
                        for (int n = 1; n <= Strings.Len(pValue); n++)
                        {
                            sSp2 += Strings.Mid(Convert.ToString(pValue, null), n, 1);
                            sSp2 += sSp1;
                            
                        }
                        pValue = sSp2;
                        break;
                        
                    case "TCASE":
                        // Proper case capitalises the first letter of each word and lowers the
                        // rest.
                        pValue = Strings.StrConv(Convert.ToString(pValue, null), VbStrConv.ProperCase, 0);
                        break;

                    case "TRIM":
                        pValue = Strings.Trim(Convert.ToString(pValue, null));
                        break;

                    case "UCASE":                        
                        pValue = Strings.UCase(Convert.ToString(pValue, null));
                        break;
                } 
                return pValue;

			} catch (Exception) {
				return pEntryValue;
			}

		}
	}
}
