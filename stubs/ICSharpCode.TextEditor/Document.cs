// Stand-in for the ICSharpCode.TextEditor library (namespace ICSharpCode.TextEditor.Document), written for DVX.
// The document is the text of its TextArea (a TextBox). Lines end at "\n"; a "\r" before it is not part of
// the line. Highlighting strategies only carry their keyword tables (syntax files are not read, nothing is
// coloured).
using System;
using System.Collections;
using System.Collections.Generic;
using System.Drawing;

namespace ICSharpCode.TextEditor.Document
{
    /// <summary>
    /// Offsets and line/column Points are worked out by scanning the TextArea's string again on
    /// every call, where the library keeps a table of line segments. DocumentChanged and
    /// SelectionChanged fire when the TextArea calls the internal raise methods.
    /// </summary>
    public enum IndentStyle { None, Auto, Smart }

    public delegate void DocumentEventHandler(object sender, DocumentEventArgs e);

    /// <summary>
    /// Carries only the document, whereas the library's event arguments also give the offset,
    /// length and text of the change.
    /// </summary>
    public class DocumentEventArgs : EventArgs
    {
        public DocumentEventArgs(IDocument document) { Document = document; }
        public IDocument Document { get; private set; }
    }

    public interface IDocument
    {
        string TextContent { get; set; }
        IHighlightingStrategy HighlightingStrategy { get; set; }
        Point OffsetToPosition(int offset);
        int PositionToOffset(Point position);
        event DocumentEventHandler DocumentChanged;
    }

    public class DefaultDocument : IDocument
    {
        readonly TextArea textArea;

        internal DefaultDocument(TextArea textArea) { this.textArea = textArea; }

        public event DocumentEventHandler DocumentChanged;
        /// <summary>Starts as the "Default" strategy, as the real control's document does.</summary>
        public IHighlightingStrategy HighlightingStrategy { get; set; } = new DefaultHighlightingStrategy("Default");

        public string TextContent
        {
            get { return textArea.Text; }
            set { textArea.SetContent(value); }
        }

        internal void OnDocumentChanged()
        {
            if (DocumentChanged != null) DocumentChanged(this, new DocumentEventArgs(this));
        }

        public Point OffsetToPosition(int offset)
        {
            string text = textArea.Text;
            offset = Math.Max(0, Math.Min(offset, text.Length));
            int line = 0, lineStart = 0;
            for (int i = 0; i < offset; i++)
            {
                if (text[i] == '\n') { line++; lineStart = i + 1; }
            }
            return new Point(offset - lineStart, line);
        }

        /// <summary>Line and column are clamped to the document and to the line's length.</summary>
        public int PositionToOffset(Point position)
        {
            string text = textArea.Text;
            int start = 0;
            for (int line = 0; line < position.Y; line++)
            {
                int next = text.IndexOf('\n', start);
                if (next < 0) break;
                start = next + 1;
            }
            int end = text.IndexOf('\n', start);
            if (end < 0) end = text.Length;
            if (end > start && text[end - 1] == '\r') end--;
            return start + Math.Max(0, Math.Min(position.X, end - start));
        }
    }

    public interface ISelection
    {
        int Offset { get; }
        int Length { get; }
    }

    public class DefaultSelection : ISelection
    {
        public DefaultSelection(IDocument document, Point startPosition, Point endPosition)
        {
            int start = document.PositionToOffset(startPosition), end = document.PositionToOffset(endPosition);
            Offset = Math.Min(start, end);
            Length = Math.Abs(end - start);
        }

        internal DefaultSelection(int offset, int length) { Offset = offset; Length = length; }

        public int Offset { get; private set; }
        public int Length { get; private set; }
    }

    /// <summary>The TextBox holds at most one selection.</summary>
    public class SelectionManager
    {
        readonly TextArea textArea;

        internal SelectionManager(TextArea textArea) { this.textArea = textArea; }

        public event EventHandler SelectionChanged;

        internal void OnSelectionChanged()
        {
            if (SelectionChanged != null) SelectionChanged(this, EventArgs.Empty);
        }

        public List<ISelection> SelectionCollection
        {
            get
            {
                List<ISelection> list = new List<ISelection>();
                if (textArea.SelectedLength > 0) list.Add(new DefaultSelection(textArea.SelectionStart, textArea.SelectedLength));
                return list;
            }
        }

        public string SelectedText { get { return textArea.SelectedText; } }

        public void SetSelection(ISelection selection)
        {
            textArea.Select(selection.Offset, selection.Length);
            textArea.ScrollToCaret();
            textArea.CheckSelection();
        }

        public void RemoveSelectedText()
        {
            if (textArea.SelectedLength > 0) textArea.InsertString("");
        }
    }

    public interface IHighlightingStrategy
    {
        string Name { get; }
    }

    public class DefaultHighlightingStrategy : IHighlightingStrategy
    {
        public DefaultHighlightingStrategy(string name)
        {
            Name = name;
            Rules.Add(new HighlightRuleSet());
        }

        public string Name { get; private set; }
        public ArrayList Rules { get; } = new ArrayList();
    }

    public class HighlightRuleSet
    {
        /// <summary>Word → HighlightColor.</summary>
        public Hashtable KeyWords { get; } = new Hashtable();
    }

    public class HighlightColor
    {
        public HighlightColor(Color color, bool bold, bool italic)
        {
            Color = color;
            Bold = bold;
            Italic = italic;
        }

        public Color Color { get; private set; }
        public bool Bold { get; private set; }
        public bool Italic { get; private set; }
    }

    public class FileSyntaxModeProvider
    {
        public FileSyntaxModeProvider(string directory) { Directory = directory; }
        public string Directory { get; private set; }
    }

    /// <summary>Gives one strategy per name (the same object each time), with one rule set.</summary>
    public class HighlightingManager
    {
        readonly Hashtable strategies = new Hashtable();

        public ArrayList SyntaxModeFileProviders { get; } = new ArrayList();

        public void AddSyntaxModeFileProvider(FileSyntaxModeProvider provider)
        {
            SyntaxModeFileProviders.Add(provider);
        }

        /// <summary>
        /// An unknown name gets a new strategy under that name, where the library falls back to its
        /// Default strategy, so ToggleComment sees the name that SetHighlighting asked for.
        /// </summary>
        public IHighlightingStrategy FindHighlighter(string name)
        {
            if (!strategies.ContainsKey(name)) strategies[name] = new DefaultHighlightingStrategy(name);
            return (IHighlightingStrategy)strategies[name];
        }
    }
}
