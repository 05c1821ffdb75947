// Stand-in for the CAD host: the application, its open documents and their editors. There is no
// screen: the editor prints the view it is given and its messages to standard output, and its
// prompts read the answer from standard input, as the host's command line takes typed input.
#if !BCAD
// One class named Application (the host's core one), so that a Visual Basic file that imports
// both ApplicationServices and ApplicationServices.Core finds no second one.
global using Application = Autodesk.AutoCAD.ApplicationServices.Core.Application;
#endif
using Forms = System.Windows.Forms;

#if BCAD
namespace Bricscad.ApplicationServices
#else
namespace Autodesk.AutoCAD.ApplicationServices.Core
#endif
{
    public static class Application
    {
        public static DocumentCollection DocumentManager { get; } = new DocumentCollection();

        /// <summary>The host's window; here the command line on standard input and output.</summary>
        public static Window MainWindow { get; } = new Window();

        /// <summary>Shows the form modeless, the way the host shows a palette or dialog beside
        /// its window.</summary>
        public static void ShowModelessDialog(Forms.Form formToShow) => formToShow.Show();

        /// <summary>The variables of the working drawing; an unknown name throws.</summary>
        public static object GetSystemVariable(string name) =>
            Variables.TryGetValue(name, out var value) ? value : throw new ArgumentException("eInvalidInput: " + name);

        public static void SetSystemVariable(string name, object value)
        {
            if (!Variables.ContainsKey(name)) throw new ArgumentException("eInvalidInput: " + name);
            Variables[name] = value;
        }

        private static Dictionary<string, object> Variables =>
            (HostApplicationServices.WorkingDatabase ?? throw new InvalidOperationException("eNoDatabase")).variables;
    }
#if !BCAD
}

namespace Autodesk.AutoCAD.ApplicationServices
{
#endif
    /// <summary>The host's main window. Input goes to the command line, which has no window
    /// here, so focusing it leaves every form as it is.</summary>
    public class Window
    {
        internal Window() { }
        public void Focus() { }
    }

    public class DocumentCollection : IEnumerable
    {
        internal readonly List<Document> documents = new List<Document>();
        private Document active;

        /// <summary>Setting it also makes its database the working one.</summary>
        public Document MdiActiveDocument
        {
            get => active;
            set
            {
                if (value != null && !documents.Contains(value)) throw new ArgumentException("eInvalidInput: the document is not open");
                active = value;
                HostApplicationServices.WorkingDatabase = value?.Database;
            }
        }
        public IEnumerator GetEnumerator() => documents.GetEnumerator();
    }

    public static class DocumentCollectionExtension
    {
        /// <summary>Opens a drawing file (see DrawingFile.cs) and makes it the active document.</summary>
        public static Document Open(this DocumentCollection documents, string fileName, bool forReadOnly)
        {
            var database = new Database(false, false);
            database.ReadDwgFile(fileName, FileOpenMode.OpenForReadAndAllShare, false, "");
            var document = new Document(database, fileName);
            documents.documents.Add(document);
            documents.MdiActiveDocument = document;
            return document;
        }
    }

    public static class DocumentExtension
    {
        public static void CloseAndDiscard(this Document document)
        {
            var documents = Application.DocumentManager;
            documents.documents.Remove(document);
            if (documents.MdiActiveDocument == document) documents.MdiActiveDocument = documents.documents.LastOrDefault();
        }
    }

    public class Document : DisposableWrapper
    {
        internal Document(Database database, string name)
        {
            Database = database;
            Name = name;
            Editor = new Editor(this);
        }
        public Database Database { get; }
        public string Name { get; }
        public Editor Editor { get; }
        public DocumentLock LockDocument() => new DocumentLock();
    }

    public class DocumentLock : DisposableWrapper { }
}

#if BCAD
namespace Bricscad.EditorInput
#else
namespace Autodesk.AutoCAD.EditorInput
#endif
{
    public class Editor
    {
        private readonly Document document;
        internal Editor(Document document) { this.document = document; }

        /// <summary>A copy of the view on screen (the drawing's "*Active" viewport record).</summary>
        public ViewTableRecord GetCurrentView()
        {
            var view = new ViewTableRecord();
            view.CopyView(document.Database.ActiveViewport());
            return view;
        }

        /// <summary>Shows the view: it is kept in the drawing and printed.</summary>
        public void SetCurrentView(ViewTableRecord value)
        {
            var active = document.Database.ActiveViewport();
            active.CopyView(value);
            Console.WriteLine($"{System.IO.Path.GetFileName(document.Name)}: view {active}");
        }

        public void WriteMessage(string message) => Console.Write(message);

        /// <summary>Asks for one object: prints the message and reads its handle (hex). An object
        /// that is not on screen, of a class not allowed or, unless allowed, on a locked layer is
        /// rejected and asked for again. An empty line gives None when AllowNone is set, else
        /// Error; the end of the input cancels.</summary>
        public PromptEntityResult GetEntity(PromptEntityOptions options)
        {
            while (true)
            {
                var line = Ask(options.Message);
                if (line is null) return new PromptEntityResult(PromptStatus.Cancel, ObjectId.Null);
                if (line.Length == 0) return new PromptEntityResult(options.AllowNone ? PromptStatus.None : PromptStatus.Error, ObjectId.Null);
                var entity = Pick(line);
                if (entity is null) WriteMessage("*Invalid selection*\n");
                else if (!options.Allows(entity)) WriteMessage(options.RejectMessage);
                else if (!options.AllowObjectOnLockedLayer && OnLockedLayer(entity)) WriteMessage("The object is on a locked layer.\n");
                else return new PromptEntityResult(PromptStatus.OK, entity.ObjectId);
            }
        }

        /// <summary>Asks for objects: prints the message and reads lines of handles (hex, apart by
        /// blanks or commas) until an empty line. Unknown handles are rejected; the objects that
        /// the filter refuses are left out, as the host does. Nothing selected gives Error; the end
        /// of the input cancels.</summary>
        public PromptSelectionResult GetSelection(PromptSelectionOptions options, SelectionFilter filter)
        {
            var ids = new List<ObjectId>();
            string line;
            while (!string.IsNullOrEmpty(line = Ask(options.MessageForAdding)))
            {
                int found = 0, filtered = 0;
                foreach (var word in line.Split(new[] { ' ', ',', '\t' }, StringSplitOptions.RemoveEmptyEntries))
                {
                    var entity = Pick(word);
                    if (entity is null) WriteMessage($"{word}: *Invalid selection*\n");
                    else if (filter != null && !filter.Matches(entity)) filtered++;
                    else if (!ids.Contains(entity.ObjectId)) { ids.Add(entity.ObjectId); found++; }
                }
                WriteMessage(filtered == 0 ? $"{found} found\n" : $"{found} found, {filtered} filtered out\n");
            }
            if (line is null) return new PromptSelectionResult(PromptStatus.Cancel, null);
            return ids.Count == 0 ? new PromptSelectionResult(PromptStatus.Error, null) : new PromptSelectionResult(PromptStatus.OK, new SelectionSet(ids));
        }

        private static string Ask(string message)
        {
            Console.Write(message);
            return Console.In.ReadLine()?.Trim();
        }

        /// <summary>The entity of the handle that lies in model space or on a layout, or null.</summary>
        private Entity Pick(string handle)
        {
            if (!long.TryParse(handle, System.Globalization.NumberStyles.HexNumber, null, out var value)) return null;
            var database = document.Database;
            return database.Find(new Handle(value)) is Entity entity && database.Find(entity.owner) is BlockTableRecord block && block.IsLayout ? entity : null;
        }

        private bool OnLockedLayer(Entity entity)
        {
            var database = document.Database;
            return database.Find(database.layerTable)?.Find(entity.Layer) is LayerTableRecord layer && layer.IsLocked;
        }
    }

    public enum PromptStatus { None, OK, Cancel, Error }

    public class PromptEntityOptions
    {
        private readonly List<(Type type, bool exactMatch)> allowed = new List<(Type, bool)>();
        public PromptEntityOptions(string message) { Message = message; }
        public string Message { get; set; }
        public bool AllowNone { get; set; }
        public bool AllowObjectOnLockedLayer { get; set; }
        internal string RejectMessage { get; private set; } = "";
        public void SetRejectMessage(string message) => RejectMessage = message;
        /// <summary>With no class added, every entity is allowed.</summary>
        public void AddAllowedClass(Type type, bool exactMatch) => allowed.Add((type, exactMatch));
        internal bool Allows(Entity entity) =>
            allowed.Count == 0 || allowed.Any(a => a.exactMatch ? entity.GetType() == a.type : a.type.IsInstanceOfType(entity));
    }

    public class PromptEntityResult
    {
        internal PromptEntityResult(PromptStatus status, ObjectId id) { Status = status; ObjectId = id; }
        public PromptStatus Status { get; }
        public ObjectId ObjectId { get; }
    }

    public class PromptSelectionOptions
    {
        public string MessageForAdding { get; set; } = "Select objects: ";
    }

    public class PromptSelectionResult
    {
        internal PromptSelectionResult(PromptStatus status, SelectionSet value) { Status = status; Value = value; }
        public PromptStatus Status { get; }
        public SelectionSet Value { get; }
    }

    public class SelectionSet
    {
        private readonly ObjectId[] ids;
        internal SelectionSet(IEnumerable<ObjectId> ids) { this.ids = ids.ToArray(); }
        public int Count => ids.Length;
        public ObjectId[] GetObjectIds() => (ObjectId[])ids.Clone();
    }

    /// <summary>Selects the entities that its values allow: code 0 the DXF entity name (names
    /// apart by commas, * and ? as wildcards), -4 "&lt;OR" ... "OR&gt;" and "&lt;AND" ... "AND&gt;"
    /// groups; the values outside a group must all hold.</summary>
    public class SelectionFilter
    {
        private readonly TypedValue[] values;
        public SelectionFilter(TypedValue[] value) { values = value; }

        internal bool Matches(Entity entity)
        {
            var position = 0;
            var result = Group(entity, ref position, true);
            if (position < values.Length) throw new ArgumentException("eInvalidInput: unbalanced -4 group in the filter");
            return result;
        }

        /// <summary>Reads values up to the end of the group (a -4 value ending in "&gt;").</summary>
        private bool Group(Entity entity, ref int position, bool all)
        {
            bool result = all;
            while (position < values.Length)
            {
                var value = values[position++];
                var text = Convert.ToString(value.Value, System.Globalization.CultureInfo.InvariantCulture);
                bool match;
                if (value.TypeCode == -4 && text.EndsWith(">")) return result;
                if (value.TypeCode == -4 && text.Equals("<OR", StringComparison.OrdinalIgnoreCase)) match = Group(entity, ref position, false);
                else if (value.TypeCode == -4 && text.Equals("<AND", StringComparison.OrdinalIgnoreCase)) match = Group(entity, ref position, true);
                else if (value.TypeCode == 0) match = text.Split(',').Any(name => Like(DxfName(entity), name.Trim()));
                else throw new NotSupportedException($"eInvalidInput: filter code {value.TypeCode} {text}");
                result = all ? result && match : result || match;
            }
            return result;
        }

        private static bool Like(string name, string pattern) =>
            System.Text.RegularExpressions.Regex.IsMatch(name, "^" + System.Text.RegularExpressions.Regex.Escape(pattern).Replace("\\*", ".*").Replace("\\?", ".") + "$",
                System.Text.RegularExpressions.RegexOptions.IgnoreCase);

        private static readonly Dictionary<string, string> DxfNames = new Dictionary<string, string>
        {
            ["BlockReference"] = "INSERT", ["MLeader"] = "MULTILEADER", ["Line"] = "LINE", ["Viewport"] = "VIEWPORT",
            ["AttributeReference"] = "ATTRIB", ["AttributeDefinition"] = "ATTDEF", ["DBText"] = "TEXT", ["MText"] = "MTEXT",
        };

        private static string DxfName(Entity entity) =>
            DxfNames.TryGetValue(entity.GetType().Name, out var name) ? name : entity.GetType().Name.ToUpperInvariant();
    }
}

#if BCAD
namespace Teigha.DatabaseServices
#else
namespace Autodesk.AutoCAD.DatabaseServices
#endif
{
    /// <summary>A DXF group code and its value.</summary>
    public struct TypedValue
    {
        public TypedValue(int typeCode, object value) { TypeCode = (short)typeCode; Value = value; }
        public short TypeCode { get; }
        public object Value { get; }
    }
}

#if BCAD
namespace Teigha.Runtime
#else
namespace Autodesk.AutoCAD.Runtime
#endif
{
    /// <summary>Marks a public method as the command of the given name; the host runs it on a new
    /// instance of the method's class (see stubs/HostExample).</summary>
    [AttributeUsage(AttributeTargets.Method)]
    public sealed class CommandMethodAttribute : Attribute
    {
        public CommandMethodAttribute(string globalName) { GlobalName = globalName; }
        public string GlobalName { get; }
    }
}
