/*
 * Commands and settings for a diagram view and its user area, keyed by native pointers. Most view
 * commands look up the view's managed DiagramViewWrapper through NativeHeap.Get and hand the work
 * to it. The display-mode setters only write a field of the CDrawView struct. The comment-table
 * functions work in place on the table's pComments array and its nAreaCommentCountFull count.
 * NativeMethods shows numbered message boxes and forwards connection-point edits to the same
 * wrapper.
 */
using System;
using System.Windows.Forms;
using Basler.BESTCOMSPro.ccTool.Engine;

namespace Basler.BESTCOMSPro.ccTool.App
{
    /// <summary>
    /// The drawing-view and user-area functions of the native engine. The engine's drawing
    /// (CDrawView painting, metafiles, printing) is not in the repo: these keep the view's
    /// settings in its CDrawView memory, which the wrappers read back; fitting and panning are
    /// done on the stand-in drawing (DiagramDrawing.cs) of the view's wrapper.
    /// </summary>
    internal static unsafe class ImportWrappers
    {
        internal static class DrawView
        {
            /// <summary>
            /// A factor of zero or below is taken as 1 before scaling, so 0 becomes 1.25 and 2
            /// becomes 2.5; Repaint then draws at the new factor.
            /// </summary>
            internal static void ZoomIn(CDrawView* view) { view->FZoomFactor = (view->FZoomFactor <= 0 ? 1f : view->FZoomFactor) * 1.25f; NativeHeap.Get<DiagramViewWrapper>(view).Repaint(); }
            /// <summary>
            /// Dividing by the same 1.25 reverses one ZoomIn up to float rounding, so 1 goes to 0.8
            /// and back to 1.
            /// </summary>
            internal static void ZoomOut(CDrawView* view) { view->FZoomFactor = (view->FZoomFactor <= 0 ? 1f : view->FZoomFactor) / 1.25f; NativeHeap.Get<DiagramViewWrapper>(view).Repaint(); }
            internal static void OnZoomIn(CDrawView* view) { ZoomIn(view); }
            /// <summary>
            /// Both scroll offsets go back to 0 with the factor, so the view returns to its origin
            /// at full size.
            /// </summary>
            internal static void ZoomToBase(CDrawView* view) { view->FZoomFactor = 1f; view->ScrollX = view->ScrollY = 0; NativeHeap.Get<DiagramViewWrapper>(view).Repaint(); }
            internal static void ZoomToFit(CDrawView* view, int force) { NativeHeap.Get<DiagramViewWrapper>(view).FitToControl(); }
            internal static void OnZoomToBox(CDrawView* view) { NativeHeap.Get<DiagramViewWrapper>(view).StartZoomToBox(); }
            /// <summary>
            /// These setters only store the value in the view; none of them calls Repaint.
            /// </summary>
            internal static void SetDisplayUserDscMode(CDrawView* view, ViewUserDscMode mode) { view->NDisplayUserDscMode = (int)mode; }
            internal static void SetDisplayRamValues(CDrawView* view, int value) { view->BDisplayedInitValues = value; }
            internal static void SetAutoScroll(CDrawView* view, int value) { view->BAutoScroll = value; }
            internal static void SetDynamicEdit(CDrawView* view, int value) { view->BDynamicEdit = value; }
            internal static void SetEngineeringUnits(CDrawView* view, int value) { view->BEngineeringUnits = value; }
            internal static void SetPanMode(CDrawView* view, int value) { view->BPanMode = value; }
            internal static void UpdatePageSettings(CDrawView* view, float width, float height)
            {
                // The page size goes to both the view and its document, so the two agree.
                view->PageWidth = width;
                view->PageHeight = height;
                CFCAdminDoc* doc = NativeHeap.Get<DiagramViewWrapper>(view).WrappedDocument;
                doc->fPageWidth = width;
                doc->fPageHeight = height;
            }
            internal static void AlignGridObjects(CDrawView* view) { AlignObjectsToGrid(view); }
            internal static void AlignObjectsToGrid(CDrawView* view) { NativeHeap.Get<DiagramViewWrapper>(view).AlignToGrid(); }
            internal static void AssignHardwareSymbol(CDrawView* view, object symbol, int allInputs, int allOutputs)
            {
                // The symbol arrives boxed and is cast to DisplaySymbolType, so any other type
                // throws InvalidCastException; a nonzero int means true for each flag.
                NativeHeap.Get<DiagramViewWrapper>(view).AssignSymbol((Utilities.DisplaySymbolType)symbol, allInputs != 0, allOutputs != 0);
            }
            /// <summary>
            /// This works on the document, not on the view.
            /// </summary>
            internal static void CompactRam(CFCAdminDoc* doc) { NativeDoc.Of(doc).CompactUserArea(); }
            internal static void EndPrinting(CDrawView* view) { }
            internal static void ExportMetafile(CDrawView* view) { NativeHeap.Get<DiagramViewWrapper>(view).ExportImage(); }
            internal static void PanToBlock(CDrawView* view, string blockName) { NativeHeap.Get<DiagramViewWrapper>(view).CenterOnBlock(blockName, false); }
            /// <summary>
            /// This resolves the block's name and centres on it like the string overload.
            /// </summary>
            internal static void PanToBlock(CDrawView* view, CProgramBlock* block) { PanToBlock(view, NativeHeap.Get<NativeBlock>(block).Name); }
            internal static void ShowBlock(CDrawView* view, CProgramBlock* block) { NativeHeap.Get<DiagramViewWrapper>(view).CenterOnBlock(NativeHeap.Get<NativeBlock>(block).Name, true); }
            internal static CUserAreaCommentInfo* ConvertCommentIndexToPointer(CUserAreaCommentInfoTable* table, int index)
            {
                // An index outside 0 to count-1 gives null, so with 3 comments index 3 gives null.
                return index >= 0 && index < table->nAreaCommentCountFull ? &table->pComments[index] : null;
            }
        }

        internal static class UserArea
        {
            /// <summary>Each configuration's comment table is kept with the document by the engine.</summary>
            internal static CUserAreaCommentInfoTable* GetNativeAreaCommentInfoTable(CFCAdminDoc* doc, ConfigurationTypeLegacy config)
            {
                return NativeDoc.Of(doc).CommentTable(config);
            }

            internal static void RemoveNativeDcsComment(CUserAreaCommentInfoTable* table, int id)
            {
                // Only the first entry with a matching id is removed, and no match leaves the
                // table unchanged.
                int count = table->nAreaCommentCountFull;
                for (int i = 0; i < count; i++)
                {
                    if (table->pComments[i].wCommentId == id)
                    {
                        // Later entries shift down one slot: ids 5, 7, 9 lose 7 and become 5, 9
                        // with a count of 2. The old last slot is not cleared and still holds 9.
                        for (int j = i; j < count - 1; j++) table->pComments[j] = table->pComments[j + 1];
                        table->nAreaCommentCountFull = count - 1;
                        return;
                    }
                }
            }
        }
    }

    /// <summary>Message boxes and diagram connection points of the native engine.</summary>
    internal static unsafe class NativeMethods
    {
        /// <summary>Shows message number id of the program's strings; the text is not in the repo, so the number is shown.</summary>
        internal static int AfxMessageBox(uint id, uint type, uint helpId)
        {
            // The low four bits of type pick the MessageBoxButtons set, and the chosen
            // DialogResult comes back as an int.
            return (int)MessageBox.Show(string.Format("Message {0}", id), Application.ProductName, (MessageBoxButtons)(type & 0xF), MessageBoxIcon.Warning);
        }

        internal static int AddConnectionPoints(CDrawView* view, int count) { return NativeHeap.Get<DiagramViewWrapper>(view).AddConnectionPoints(count); }
        /// <summary>
        /// The true flag removes every connection point; false removes only the selected one.
        /// </summary>
        internal static void RemoveAllConnectionPoints(CDrawView* view) { NativeHeap.Get<DiagramViewWrapper>(view).RemoveConnectionPoints(true); }
        internal static void RemoveSelectedConnectionPoint(CDrawView* view) { NativeHeap.Get<DiagramViewWrapper>(view).RemoveConnectionPoints(false); }
        /// <summary>
        /// Every input counts as visible in every configuration.
        /// </summary>
        internal static int IsInputLinkVisible(CProgramBlockInput* input, ConfigurationTypeLegacy config) { return 1; }
    }
}
