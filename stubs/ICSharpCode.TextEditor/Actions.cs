// Stand-in for the ICSharpCode.TextEditor library (namespace ICSharpCode.TextEditor.Actions), written for DVX.
// Edit actions are the values of TextEditorControl.editactions; TextArea.ExecuteDialogKey runs them.
using System;
using System.Drawing;
using ICSharpCode.TextEditor.Document;

namespace ICSharpCode.TextEditor.Actions
{
    public interface IEditAction
    {
        void Execute(TextArea textArea);
    }

    public abstract class AbstractEditAction : IEditAction
    {
        public abstract void Execute(TextArea textArea);
    }

    public class CaretUp : AbstractEditAction
    {
        public override void Execute(TextArea textArea)
        {
            Point p = textArea.Caret.Position;
            if (p.Y > 0) textArea.Caret.Position = new Point(p.X, p.Y - 1);
        }
    }

    public class CaretDown : AbstractEditAction
    {
        public override void Execute(TextArea textArea)
        {
            Point p = textArea.Caret.Position;
            textArea.Caret.Position = new Point(p.X, p.Y + 1);
        }
    }

    /// <summary>Line break; unless IndentStyle is None the new line gets the current line's indentation.</summary>
    public class Return : AbstractEditAction
    {
        public override void Execute(TextArea textArea)
        {
            string indent = "";
            if (textArea.IndentStyle != IndentStyle.None)
            {
                Point p = textArea.Caret.Position;
                string line = textArea.Text.Substring(textArea.Caret.Offset - p.X, p.X);
                indent = line.Substring(0, line.Length - line.TrimStart().Length);
            }
            textArea.InsertString("\r\n" + indent);
        }
    }

    /// <summary>Deletes the selection, else the character (or line break) before the caret.</summary>
    public class Backspace : AbstractEditAction
    {
        public override void Execute(TextArea textArea)
        {
            if (textArea.SelectedLength == 0)
            {
                int offset = textArea.Caret.Offset;
                if (offset == 0) return;
                string text = textArea.Text;
                int n = offset > 1 && text[offset - 1] == '\n' && text[offset - 2] == '\r' ? 2 : 1;
                textArea.Select(offset - n, n);
            }
            textArea.InsertString("");
        }
    }

    /// <summary>
    /// Comments the lines of the selection (or the caret line) out, or back in when the first of them is
    /// commented. The line comment comes from the highlighting: "'" for VBNET, "//" for C# and JavaScript,
    /// otherwise "#" (AviSynth).
    /// </summary>
    public class ToggleComment : AbstractEditAction
    {
        public override void Execute(TextArea textArea)
        {
            IDocument doc = textArea.Document;
            string name = doc.HighlightingStrategy == null ? "" : doc.HighlightingStrategy.Name;
            string prefix = name == "VBNET" ? "'" : name == "C#" || name == "JavaScript" ? "//" : "#";
            int selStart = textArea.SelectionStart, selEnd = selStart + textArea.SelectedLength;
            Point a = doc.OffsetToPosition(selStart), b = doc.OffsetToPosition(selEnd);
            if (b.Y > a.Y && b.X == 0) b.Y--;
            int start = doc.PositionToOffset(new Point(0, a.Y)), end = doc.PositionToOffset(new Point(int.MaxValue, b.Y));
            string[] lines = doc.TextContent.Substring(start, end - start).Split('\n');
            bool remove = lines[0].TrimStart().StartsWith(prefix);
            for (int i = 0; i < lines.Length; i++)
            {
                int indent = lines[i].Length - lines[i].TrimStart().Length;
                if (!remove) lines[i] = prefix + lines[i];
                else if (lines[i].Substring(indent).StartsWith(prefix)) lines[i] = lines[i].Remove(indent, prefix.Length);
            }
            string block = string.Join("\n", lines);
            textArea.Select(start, end - start);
            textArea.InsertString(block);
            if (selEnd > selStart) textArea.SelectionManager.SetSelection(new DefaultSelection(start, block.Length));
        }
    }
}
