// Stand-in for DevExpress.XtraEditors.Drawing (editor button painting) written for this project from its callers.
using System.Drawing;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.Utils.Drawing;
using DevExpress.XtraEditors.Controls;

namespace DevExpress.XtraEditors.Drawing
{
    public class EditorButtonObjectInfoArgs : ObjectInfoArgs
    {
        public EditorButtonObjectInfoArgs(EditorButton button, AppearanceObject backStyle) { Button = button; BackAppearance = backStyle; }
        public EditorButton Button { get; }
        public AppearanceObject BackAppearance { get; }
    }

    /// <summary>Draws an editor button: its face (DrawObject) and its glyph (DrawKindImage).</summary>
    public class EditorButtonPainter : ObjectPainter
    {
        protected readonly ObjectPainter ButtonPainter;
        public EditorButtonPainter(ObjectPainter buttonPainter) { ButtonPainter = buttonPainter; }
        public override void DrawObject(ObjectInfoArgs e)
        {
            if (e.Graphics == null || e.Bounds.Width <= 0) return;
            var state = e.State.HasFlag(ObjectState.Pressed) ? ButtonState.Pushed : e.State.HasFlag(ObjectState.Disabled) ? ButtonState.Inactive : ButtonState.Normal;
            ControlPaint.DrawButton(e.Graphics, e.Bounds, state);
        }
        protected virtual void DrawKindImage(EditorButtonObjectInfoArgs e, Rectangle rect)
        {
            var img = e.Button?.Image;
            if (img == null || e.Graphics == null) return;
            e.Graphics.DrawImage(img, rect.X + (rect.Width - img.Width) / 2, rect.Y + (rect.Height - img.Height) / 2, img.Width, img.Height);
        }
    }

    public class SkinEditorButtonPainter : EditorButtonPainter
    {
        /// <summary>
        /// The look-and-feel argument is ignored and no inner painter is kept, so buttons draw as
        /// plain Windows buttons through ControlPaint, not in the current skin as the DevExpress
        /// painter draws them.
        /// </summary>
        public SkinEditorButtonPainter(object lookAndFeel) : base(null) { }
    }
}
