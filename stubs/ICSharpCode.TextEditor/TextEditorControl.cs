// Stand-in for the ICSharpCode.TextEditor library (SharpDevelop's editor control), written for DVX.
// Only the members DVX uses, in the old 1.x/2.0 shape (positions are Points: X = column, Y = line).
// The text area is a multiline TextBox: typing, caret and selection are the TextBox's own; keys listed in
// editactions run their IEditAction instead (ExecuteDialogKey). Display options (ShowSpaces, ShowTabs,
// folding, rulers, keyword colours) are kept as settings only: a TextBox can't draw them.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Drawing;
using System.Text;
using System.Windows.Forms;
using ICSharpCode.TextEditor.Actions;
using ICSharpCode.TextEditor.Document;

namespace ICSharpCode.TextEditor
{
    /// <summary>Raised for each typed character; returning true consumes it (it is not inserted).</summary>
    public delegate bool KeyEventHandler(char ch);

    public class TextEditorControl : UserControl
    {
        static readonly HighlightingManager highlightingManager = new HighlightingManager();
        protected internal Hashtable editactions = new Hashtable();
        readonly TextAreaControl textAreaControl;

        public TextEditorControl()
        {
            editactions[Keys.Up] = new CaretUp();
            editactions[Keys.Down] = new CaretDown();
            editactions[Keys.Enter] = new Return();
            editactions[Keys.Back] = new Backspace();
            editactions[Keys.Control | Keys.OemQuestion] = new ToggleComment();
            textAreaControl = new TextAreaControl(this);
            textAreaControl.Dock = DockStyle.Fill;
            Controls.Add(textAreaControl);
            Font = new Font("Courier New", 10f);
        }

        public TextAreaControl ActiveTextAreaControl { get { return textAreaControl; } }
        public IDocument Document { get { return textAreaControl.TextArea.Document; } }
        public bool EnableFolding { get; set; }
        public Encoding Encoding { get; set; } = Encoding.Default;
        public IndentStyle IndentStyle { get; set; } = IndentStyle.Smart;
        public bool ShowEOLMarkers { get; set; }
        public bool ShowMatchingBracket { get; set; }
        public bool ShowSpaces { get; set; }
        public bool ShowTabs { get; set; }
        public bool ShowVRuler { get; set; }
        public int VRulerRow { get; set; } = 80;

        /// <summary>Applies the control's settings (font) to the text area.</summary>
        public virtual void OptionsChanged()
        {
            textAreaControl.TextArea.Font = Font;
            textAreaControl.TextArea.Invalidate();
        }

        public void SetHighlighting(string name)
        {
            Document.HighlightingStrategy = highlightingManager.FindHighlighter(name);
        }

        public void Undo()
        {
            textAreaControl.TextArea.Undo();
        }

        protected override void OnFontChanged(EventArgs e)
        {
            base.OnFontChanged(e);
            OptionsChanged();
        }

        protected override void OnContextMenuChanged(EventArgs e)
        {
            base.OnContextMenuChanged(e);
            textAreaControl.TextArea.ContextMenu = ContextMenu;
        }

        protected override void OnGotFocus(EventArgs e)
        {
            base.OnGotFocus(e);
            textAreaControl.TextArea.Focus();
        }
    }

    public class TextAreaControl : Panel
    {
        readonly TextArea textArea;

        internal TextAreaControl(TextEditorControl editor)
        {
            textArea = new TextArea(editor);
            textArea.Dock = DockStyle.Fill;
            Controls.Add(textArea);
        }

        public TextArea TextArea { get { return textArea; } }
        public SelectionManager SelectionManager { get { return textArea.SelectionManager; } }
    }

    public class TextArea : TextBox
    {
        readonly TextEditorControl editor;
        readonly DefaultDocument document;
        readonly List<string> undoStack = new List<string>();
        string lastText = "";
        bool silent, undoing;
        int lastSelectionStart, lastSelectionLength;

        internal TextArea(TextEditorControl editor)
        {
            this.editor = editor;
            Multiline = true;
            AcceptsReturn = true;
            AcceptsTab = true;
            WordWrap = false;
            HideSelection = false;
            ScrollBars = ScrollBars.Both;
            BorderStyle = BorderStyle.None;
            document = new DefaultDocument(this);
            Caret = new Caret(this);
            SelectionManager = new SelectionManager(this);
            TextView = new TextView(this);
        }

        public event KeyEventHandler KeyEventHandler;
        public IDocument Document { get { return document; } }
        public Caret Caret { get; private set; }
        public SelectionManager SelectionManager { get; private set; }
        public TextView TextView { get; private set; }
        internal IndentStyle IndentStyle { get { return editor.IndentStyle; } }

        /// <summary>Length of the selection (Mono's SelectionLength miscounts line breaks).</summary>
        internal int SelectedLength { get { return SelectedText.Length; } }

        /// <summary>Scroll offset in pixels (how far line 0 / column 0 lie above / left of the view).</summary>
        public Point VirtualTop
        {
            get { Point p = GetPositionFromCharIndex(0); return new Point(-p.X, -p.Y); }
        }

        /// <summary>Replaces the selection (or inserts at the caret); the caret ends after the text.</summary>
        public void InsertString(string s)
        {
            SelectedText = s ?? "";
            ScrollToCaret();
            CheckSelection();
        }

        /// <summary>Runs the edit action registered for the key; false if there is none.</summary>
        public bool ExecuteDialogKey(Keys keyData)
        {
            IEditAction action = editor.editactions[keyData] as IEditAction;
            if (action == null) return false;
            action.Execute(this);
            ScrollToCaret();
            CheckSelection();
            return true;
        }

        public new void Undo()
        {
            if (undoStack.Count == 0) return;
            string previous = undoStack[undoStack.Count - 1];
            undoStack.RemoveAt(undoStack.Count - 1);
            string current = Text;
            int i = 0;
            while (i < previous.Length && i < current.Length && previous[i] == current[i]) i++;
            undoing = true;
            Text = previous;
            undoing = false;
            Select(i, 0);
            ScrollToCaret();
            CheckSelection();
        }

        protected override bool ProcessCmdKey(ref Message msg, Keys keyData)
        {
            return ExecuteDialogKey(keyData) || base.ProcessCmdKey(ref msg, keyData);
        }

        protected override void OnKeyPress(KeyPressEventArgs e)
        {
            // Mono gives Ctrl+Space as the character 0, Windows as a space (with Ctrl held).
            if (e.KeyChar == '\0' && ModifierKeys == Keys.Control) e.KeyChar = ' ';
            base.OnKeyPress(e);
            if (e.Handled || KeyEventHandler == null) return;
            foreach (KeyEventHandler handler in KeyEventHandler.GetInvocationList())
            {
                if (handler(e.KeyChar)) { e.Handled = true; return; }
            }
        }

        protected override void OnKeyUp(KeyEventArgs e)
        {
            CheckSelection();
            base.OnKeyUp(e);
        }

        protected override void OnMouseUp(MouseEventArgs e)
        {
            CheckSelection();
            base.OnMouseUp(e);
        }

        protected override void OnTextChanged(EventArgs e)
        {
            base.OnTextChanged(e);
            if (silent) return;
            string text = Text;
            if (!undoing && text != lastText)
            {
                undoStack.Add(lastText);
                if (undoStack.Count > 1000) undoStack.RemoveAt(0);
            }
            lastText = text;
            document.OnDocumentChanged();
            CheckSelection();
        }

        /// <summary>Document.TextContent setter: new text starts a new undo history; always raises DocumentChanged.</summary>
        internal void SetContent(string value)
        {
            value = value ?? "";
            if (value != Text)
            {
                silent = true;
                Text = value;
                silent = false;
                undoStack.Clear();
                lastText = Text;
            }
            document.OnDocumentChanged();
            CheckSelection();
        }

        /// <summary>Raises SelectionChanged when the selected range differs from the last one seen.</summary>
        internal void CheckSelection()
        {
            int start = SelectionStart, length = SelectedLength;
            bool changed = length != lastSelectionLength || (length > 0 && start != lastSelectionStart);
            lastSelectionStart = start;
            lastSelectionLength = length;
            if (changed) SelectionManager.OnSelectionChanged();
        }
    }

    public class Caret
    {
        readonly TextArea textArea;

        internal Caret(TextArea textArea) { this.textArea = textArea; }

        public int Offset { get { return textArea.SelectionStart; } }

        /// <summary>Setting it keeps the selection only when the caret lands on one of its ends.</summary>
        public Point Position
        {
            get { return textArea.Document.OffsetToPosition(Offset); }
            set
            {
                int offset = textArea.Document.PositionToOffset(value);
                if (offset != textArea.SelectionStart && offset != textArea.SelectionStart + textArea.SelectedLength)
                    textArea.Select(offset, 0);
                textArea.ScrollToCaret();
                textArea.CheckSelection();
            }
        }
    }

    public class TextView
    {
        readonly TextArea textArea;

        internal TextView(TextArea textArea) { this.textArea = textArea; }

        public Rectangle DrawingPosition { get { return textArea.ClientRectangle; } }
        public int FontHeight { get { return textArea.Font.Height; } }

        /// <summary>X pixel of the column in the line, relative to DrawingPosition (scrolling included).</summary>
        public int GetDrawingXPos(int line, int column)
        {
            string text = textArea.Text;
            int offset = textArea.Document.PositionToOffset(new Point(column, line));
            if (offset < text.Length) return textArea.GetPositionFromCharIndex(offset).X;
            if (offset == 0 || text[offset - 1] == '\n') return textArea.GetPositionFromCharIndex(0).X;
            return textArea.GetPositionFromCharIndex(offset - 1).X
                + TextRenderer.MeasureText(text.Substring(offset - 1, 1), textArea.Font, Size.Empty, TextFormatFlags.NoPadding).Width;
        }
    }
}
