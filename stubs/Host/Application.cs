// Stand-in for the CAD host: the application, its open documents and their editors. There is no
// screen: the editor prints the view it is given and its messages to standard output.
#if BCAD
namespace Bricscad.ApplicationServices
#else
namespace Autodesk.AutoCAD.ApplicationServices
#endif
{
    public static class Application
    {
        public static DocumentCollection DocumentManager { get; } = new DocumentCollection();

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
    }
}
