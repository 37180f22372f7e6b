// Stand-in for the DockingSuite docking-panes library, written for DVX (the AviSynth editor's side panes).
// Plain panes only, no floating or dragging: a DockHost sits at the form side its Dock says and holds
// DockPanels; a DockPanel shows a caption (the selected tab's text) on top, a strip of tabs (one per
// DockControl, image and text) at the bottom, and the selected DockControl between them.
using System;
using System.Drawing;
using System.Windows.Forms;

namespace DockingSuite
{
    /// <summary>
    /// Docking area. Its DockPanels fill it, leaving a 4 px gap on the side facing the form. Docked left or
    /// right it takes a panel's DockedWidth, top or bottom its DockedHeight (0 keeps the current size).
    /// </summary>
    public class DockHost : Panel
    {
        const int Gap = 4;

        protected override void OnLayout(LayoutEventArgs levent)
        {
            base.OnLayout(levent);
            bool sideways = Dock == DockStyle.Left || Dock == DockStyle.Right;
            foreach (Control c in Controls)
            {
                DockPanel panel = c as DockPanel;
                if (panel == null) continue;
                int size = sideways ? panel.DockedWidth : panel.DockedHeight;
                if (size > 0 && sideways && Width != size + Gap) Width = size + Gap;
                if (size > 0 && !sideways && Height != size + Gap) Height = size + Gap;
                Rectangle r = ClientRectangle;
                if (Dock == DockStyle.Right) { r.X += Gap; r.Width -= Gap; }
                if (Dock == DockStyle.Left) r.Width -= Gap;
                if (Dock == DockStyle.Bottom) { r.Y += Gap; r.Height -= Gap; }
                if (Dock == DockStyle.Top) r.Height -= Gap;
                panel.Bounds = r;
            }
        }
    }

    public class DockPanel : Panel
    {
        internal const int CaptionHeight = 20, StripHeight = 23;
        DockControl selectedTab;

        public DockPanel()
        {
            SetStyle(ControlStyles.ResizeRedraw | ControlStyles.OptimizedDoubleBuffer, true);
        }

        public int DockedWidth { get; set; }
        public int DockedHeight { get; set; }

        /// <summary>Kept as a setting only: these panes are always shown.</summary>
        public bool AutoHide { get; set; }

        /// <summary>The DockControl shown; Nothing means the first one.</summary>
        public DockControl SelectedTab
        {
            get
            {
                if (selectedTab == null || selectedTab.Parent != this)
                    foreach (Control c in Controls) if (c is DockControl) return (DockControl)c;
                return selectedTab;
            }
            set
            {
                selectedTab = value;
                PerformLayout();
                Invalidate();
            }
        }

        Rectangle[] GetTabRectangles(out DockControl[] tabs)
        {
            tabs = new DockControl[Controls.Count];
            int n = 0;
            foreach (Control c in Controls) if (c is DockControl) tabs[n++] = (DockControl)c;
            Array.Resize(ref tabs, n);
            Rectangle[] rects = new Rectangle[n];
            int x = 0;
            for (int i = 0; i < n; i++)
            {
                int w = TextRenderer.MeasureText(tabs[i].Text, Font).Width + 8 + (tabs[i].TabImage == null ? 0 : 18);
                rects[i] = new Rectangle(x, Height - StripHeight, w, StripHeight - 2);
                x += w;
            }
            return rects;
        }

        protected override void OnLayout(LayoutEventArgs levent)
        {
            base.OnLayout(levent);
            DockControl selected = SelectedTab;
            foreach (Control c in Controls)
            {
                if (!(c is DockControl)) continue;
                if (c.Visible != (c == selected)) c.Visible = c == selected;
                if (c == selected) c.Bounds = new Rectangle(0, CaptionHeight, Width, Math.Max(0, Height - CaptionHeight - StripHeight));
            }
        }

        protected override void OnControlAdded(ControlEventArgs e)
        {
            base.OnControlAdded(e);
            PerformLayout();
            Invalidate();
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            DockControl selected = SelectedTab;
            Rectangle caption = new Rectangle(0, 0, Width, CaptionHeight - 2);
            e.Graphics.FillRectangle(SystemBrushes.ActiveCaption, caption);
            if (selected != null)
                TextRenderer.DrawText(e.Graphics, selected.Text, Font, caption, SystemColors.ActiveCaptionText, TextFormatFlags.VerticalCenter | TextFormatFlags.Left);
            DockControl[] tabs;
            Rectangle[] rects = GetTabRectangles(out tabs);
            for (int i = 0; i < tabs.Length; i++)
            {
                Rectangle r = rects[i];
                if (tabs[i] == selected) e.Graphics.FillRectangle(SystemBrushes.Window, r);
                e.Graphics.DrawRectangle(SystemPens.ControlDark, r);
                int textX = r.X + 4;
                if (tabs[i].TabImage != null)
                {
                    e.Graphics.DrawImage(tabs[i].TabImage, r.X + 3, r.Y + (r.Height - 16) / 2, 16, 16);
                    textX += 18;
                }
                TextRenderer.DrawText(e.Graphics, tabs[i].Text, Font, new Rectangle(textX, r.Y, r.Right - textX, r.Height), SystemColors.ControlText, TextFormatFlags.VerticalCenter | TextFormatFlags.Left);
            }
        }

        protected override void OnMouseDown(MouseEventArgs e)
        {
            base.OnMouseDown(e);
            DockControl[] tabs;
            Rectangle[] rects = GetTabRectangles(out tabs);
            for (int i = 0; i < tabs.Length; i++)
                if (rects[i].Contains(e.Location)) SelectedTab = tabs[i];
        }
    }

    /// <summary>One pane (tab) of a DockPanel; its Text is the tab's caption.</summary>
    public class DockControl : Panel
    {
        Image tabImage;

        public Guid Guid { get; set; }

        public Image TabImage
        {
            get { return tabImage; }
            set { tabImage = value; if (Parent != null) Parent.Invalidate(); }
        }

        protected override void OnTextChanged(EventArgs e)
        {
            base.OnTextChanged(e);
            if (Parent != null) Parent.Invalidate();
        }
    }
}
