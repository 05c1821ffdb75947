// Stand-in for the CAD host: the drawing database, its ids and handles, transactions and
// cloning. Objects live in Database.objects under their handle; tables, dictionaries and blocks
// hold the handles of what they own. A transaction keeps a snapshot of every object that it opens
// or that is changed under it, and abort (or dispose without commit) puts the snapshots back and
// drops the objects created under it.
#if BCAD
namespace Teigha.DatabaseServices
#else
namespace Autodesk.AutoCAD.DatabaseServices
#endif
{
    public enum OpenMode { ForRead = 0, ForWrite = 1, ForNotify = 2 }
    public enum DuplicateRecordCloning { NotApplicable = 0, Ignore = 1, Replace = 2 }
    public enum FileOpenMode { OpenForReadAndReadShare = 1, OpenForReadAndWriteNoShare = 2, OpenForReadAndAllShare = 3, OpenTryForReadShare = 4 }
    public enum DwgVersion { Current = 0 }

    /// <summary>An object's handle; it stays the same across save and load. Written as hex.</summary>
    [JsonConverter(typeof(HandleConverter))]
    public struct Handle
    {
        public Handle(long value) { Value = value; }
        public long Value { get; }
        public override string ToString() => Value.ToString("X");
    }

    internal class HandleConverter : JsonConverter
    {
        public override bool CanConvert(Type objectType) => objectType == typeof(Handle);
        public override void WriteJson(JsonWriter writer, object value, JsonSerializer serializer) => writer.WriteValue(value.ToString());
        public override object ReadJson(JsonReader reader, Type objectType, object existingValue, JsonSerializer serializer) =>
            new Handle(Convert.ToInt64(reader.Value.ToString(), 16));
    }

    public struct ObjectId
    {
        internal ObjectId(Database database, Handle handle) { Database = database; Handle = handle; }
        public static ObjectId Null => default;
        public Database Database { get; }
        public Handle Handle { get; }
        public bool IsNull => Database is null;
        public bool IsErased => !IsNull && (Database.Find(Handle)?.erased ?? true);

        /// <summary>Opens the object through the top transaction of its database.</summary>
        public DBObject GetObject(OpenMode mode) =>
            (Database?.TransactionManager.TopTransaction ?? throw new InvalidOperationException("eNoActiveTransactions")).GetObject(this, mode);

        public static bool operator ==(ObjectId a, ObjectId b) => ReferenceEquals(a.Database, b.Database) && a.Handle.Value == b.Handle.Value;
        public static bool operator !=(ObjectId a, ObjectId b) => !(a == b);
        public override bool Equals(object obj) => obj is ObjectId id && this == id;
        public override int GetHashCode() => Handle.Value.GetHashCode();
        public override string ToString() => $"({Handle})";
    }

    public class ObjectIdCollection : System.Collections.ObjectModel.Collection<ObjectId> { }

    /// <summary>The pairs of source and clone ids that a clone made.</summary>
    public class IdMapping : DisposableWrapper
    {
        internal readonly Dictionary<ObjectId, ObjectId> pairs = new Dictionary<ObjectId, ObjectId>();
        public IdPair this[ObjectId key] => new IdPair(pairs[key]);
    }

    public struct IdPair
    {
        internal IdPair(ObjectId value) { Value = value; }
        public ObjectId Value { get; }
    }

    public class TransactionManager
    {
        private readonly Stack<Transaction> open = new Stack<Transaction>();
        internal TransactionManager(Database database) { Database = database; }
        internal Database Database { get; }
        public Transaction TopTransaction => open.Count == 0 ? null : open.Peek();
        public Transaction StartTransaction()
        {
            var transaction = new Transaction(this, TopTransaction);
            open.Push(transaction);
            return transaction;
        }
        internal void End(Transaction transaction)
        {
            if (TopTransaction != transaction) throw new InvalidOperationException("eNotTopTransaction");
            open.Pop();
        }
    }

    public class Transaction : DisposableWrapper
    {
        private readonly TransactionManager manager;
        private readonly Transaction parent;
        private readonly Dictionary<DBObject, string> saved = new Dictionary<DBObject, string>();
        private readonly List<DBObject> created = new List<DBObject>();
        private bool ended;
        internal Transaction(TransactionManager manager, Transaction parent) { this.manager = manager; this.parent = parent; }

        public DBObject GetObject(ObjectId id, OpenMode mode) => GetObject(id, mode, false);
        public DBObject GetObject(ObjectId id, OpenMode mode, bool openErased)
        {
            if (id.IsNull) throw new InvalidOperationException("eNullObjectId");
            var obj = id.Database.Find(id.Handle) ?? throw new InvalidOperationException("eWasErased");
            if (obj.erased && !openErased) throw new InvalidOperationException("eWasErased");
            if (mode == OpenMode.ForWrite) obj.CheckWritable();
            Save(obj);
            return obj;
        }

        public void AddNewlyCreatedDBObject(DBObject obj, bool add)
        {
            if (add && obj.Database is null) throw new InvalidOperationException("eNotInDatabase");
        }

        internal void Save(DBObject obj)
        {
            if (!saved.ContainsKey(obj)) saved[obj] = DrawingFile.Snapshot(obj);
        }
        internal void Created(DBObject obj) => created.Add(obj);

        public void Commit()
        {
            End();
            if (parent is null) return;
            foreach (var pair in saved)
                if (!parent.saved.ContainsKey(pair.Key)) parent.saved[pair.Key] = pair.Value;
            parent.created.AddRange(created);
        }

        public void Abort()
        {
            End();
            foreach (var pair in saved) DrawingFile.Restore(pair.Key, pair.Value);
            foreach (var obj in created) manager.Database.Remove(obj);
        }

        public override void Dispose()
        {
            if (!ended) Abort();
        }

        private void End()
        {
            if (ended) throw new InvalidOperationException("eNoActiveTransactions");
            manager.End(this);
            ended = true;
        }
    }

    public static class HostApplicationServices
    {
        public static Database WorkingDatabase { get; set; }
    }

    /// <summary>Switches the current layout of the working database.</summary>
    public class LayoutManager
    {
        public static LayoutManager Current { get; } = new LayoutManager();
        public string CurrentLayout
        {
            get => HostApplicationServices.WorkingDatabase.currentLayout;
            set
            {
                var database = HostApplicationServices.WorkingDatabase;
                var layout = database.Find(database.layouts).Find(value) ?? throw new ArgumentException("eInvalidInput: no layout " + value);
                database.currentLayout = layout.EntryName;
            }
        }
    }

    public class Database : DisposableWrapper
    {
        private readonly Dictionary<long, DBObject> objects = new Dictionary<long, DBObject>();
        internal long nextHandle = 1;
        internal Handle blockTable, layerTable, viewportTable, layouts, plotSettings;
        internal string currentLayout = "Model";
        internal Dictionary<string, object> variables = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase);

        /// <summary>buildDefaultDrawing gives layer 0, model space, Layout1 with its paper
        /// viewport and the *Active view; without it, only the empty tables.</summary>
        public Database(bool buildDefaultDrawing, bool noDocument)
        {
            TransactionManager = new TransactionManager(this);
            CreateTables();
            if (!buildDefaultDrawing) return;
            Add(layerTable, new LayerTableRecord { Name = "0" });
            ActiveViewport();
            var model = Add(blockTable, new BlockTableRecord { Name = BlockTableRecord.ModelSpace });
            var paper = Add(blockTable, new BlockTableRecord { Name = BlockTableRecord.PaperSpace });
            Add(layouts, new Layout { LayoutName = "Model", ModelType = true, block = model.handle });
            Add(layouts, new Layout { LayoutName = "Layout1", TabOrder = 1, block = paper.handle });
            Add(paper.handle, new Viewport { CenterPoint = new Point3d(148.5, 105, 0), Width = 297, Height = 210 });
            variables["CVPORT"] = 2;
        }

        public TransactionManager TransactionManager { get; }
        public string Filename { get; private set; } = "";
        public ObjectId BlockTableId => Id(blockTable);
        public ObjectId LayerTableId => Id(layerTable);
        public ObjectId ViewportTableId => Id(viewportTable);
        public ObjectId LayoutDictionaryId => Id(layouts);
        public ObjectId PlotSettingsDictionaryId => Id(plotSettings);
        public DatabaseSummaryInfo SummaryInfo { get; set; } = new DatabaseSummaryInfo();

        /// <summary>The extents of model space, worked out from its entities; an empty model
        /// space gives min 1E20 and max -1E20, as the host's.</summary>
        public Point3d Extmin => ModelExtents.MinPoint;
        public Point3d Extmax => ModelExtents.MaxPoint;
        private Extents3d ModelExtents => ExtentsOf(Find(blockTable).Find(BlockTableRecord.ModelSpace));

        /// <summary>The viewport entities of the paper layouts, by tab order; without
        /// paperspaceVportsOnly also the model-space viewport records.</summary>
        public ObjectIdCollection GetViewports(bool paperspaceVportsOnly)
        {
            var ids = new ObjectIdCollection();
            foreach (var layout in Find(layouts).Items().Cast<Layout>().Where(l => !l.ModelType).OrderBy(l => l.TabOrder))
                foreach (var viewport in Find(layout.block).Items().OfType<Viewport>())
                    ids.Add(viewport.ObjectId);
            if (!paperspaceVportsOnly)
                foreach (var record in Find(viewportTable).Items()) ids.Add(record.ObjectId);
            return ids;
        }

        /// <summary>Clones the objects into the block owner of the same database.</summary>
        public void DeepCloneObjects(ObjectIdCollection identifiers, ObjectId id, IdMapping mapping, bool deferTranslation) =>
            CloneInto(identifiers, id, mapping, DuplicateRecordCloning.Ignore);

        /// <summary>Clones the objects into the block owner of another database; the layers they
        /// use are cloned along, and a layer of the same name already there is kept (Ignore) or
        /// overwritten (Replace).</summary>
        public void WblockCloneObjects(ObjectIdCollection identifiers, ObjectId id, IdMapping mapping, DuplicateRecordCloning cloning, bool deferTranslation) =>
            CloneInto(identifiers, id, mapping, cloning);

        /// <summary>Clones each object with what it owns (a block reference its attributes); into
        /// another database the block definitions that the clones show come along by name.</summary>
        private void CloneInto(IEnumerable<ObjectId> identifiers, ObjectId owner, IdMapping mapping, DuplicateRecordCloning cloning)
        {
            var destination = owner.Database;
            foreach (var id in identifiers)
            {
                var source = Find(id.Handle);
                var clone = DrawingFile.Copy(source);
                if (destination != this && clone is Entity entity)
                {
                    foreach (var name in entity.LayerNames) CloneLayer(name, destination, cloning);
                    if (clone is BlockReference reference)
                    {
                        reference.block = CloneBlock(reference.block, destination, mapping);
                        if (reference.dynamicBlock.Value != 0) reference.dynamicBlock = CloneBlock(reference.dynamicBlock, destination, mapping);
                    }
                    if (clone is MLeader leader && leader.blockContent.Value != 0)
                    {
                        var block = CloneBlock(leader.blockContent, destination, mapping);
                        leader.attributes = leader.attributes.ToDictionary(a => destination.Find(block).Items().OfType<AttributeDefinition>()
                            .First(d => d.Tag == ((AttributeDefinition)Find(new Handle(Convert.ToInt64(a.Key, 16)))).Tag).handle.ToString(), a => a.Value);
                        leader.blockContent = block;
                    }
                }
                destination.Add(owner.Handle, clone);
                mapping.pairs[id] = clone.ObjectId;
                if (source is Entity && source.entries != null) CloneInto(source.Ids().ToList(), clone.ObjectId, mapping, cloning);
            }
        }

        /// <summary>The block of that name in the destination; a copy of this one when it has none.</summary>
        private Handle CloneBlock(Handle handle, Database destination, IdMapping mapping)
        {
            var block = Find(handle);
            var existing = destination.Find(destination.blockTable).Find(block.EntryName);
            if (existing != null) return existing.handle;
            var copy = destination.Add(destination.blockTable, DrawingFile.Copy(block));
            CloneInto(block.Ids().ToList(), copy.ObjectId, mapping, DuplicateRecordCloning.Ignore);
            return copy.handle;
        }

        private void CloneLayer(string name, Database destination, DuplicateRecordCloning cloning)
        {
            var layer = Find(layerTable).Find(name);
            var existing = destination.Find(destination.layerTable).Find(name);
            if (layer is null || (existing != null && cloning != DuplicateRecordCloning.Replace)) return;
            if (existing is null) destination.Add(destination.layerTable, DrawingFile.Copy(layer));
            else DrawingFile.CopyFields(layer, existing, "Handle", "Owner");
        }

        /// <summary>Reads a drawing in the stand-in's own format (see DrawingFile.cs).</summary>
        public void ReadDwgFile(string fileName, FileOpenMode mode, bool allowCPConversion, string password)
        {
            objects.Clear();
            variables.Clear();
            nextHandle = 1;
            CreateTables();
            DrawingFile.Read(this, fileName);
            if (!variables.ContainsKey("CVPORT")) variables["CVPORT"] = 2;
            Filename = fileName;
        }

        /// <summary>The id of the object of the handle; an unknown handle throws.</summary>
        public ObjectId GetObjectId(bool createIfNotFound, Handle objHandle, int identifier) =>
            Find(objHandle) != null ? Id(objHandle) : throw new ArgumentException("eUnknownHandle: " + objHandle);

        /// <summary>The stand-in reads the whole file at once, so there is nothing left to read.</summary>
        public void CloseInput(bool closeFile) { }

        public void SaveAs(string fileName, DwgVersion version)
        {
            DrawingFile.Write(this, fileName);
            Filename = fileName;
        }

        private void CreateTables()
        {
            blockTable = Add(default, new BlockTable()).handle;
            layerTable = Add(default, new LayerTable()).handle;
            viewportTable = Add(default, new ViewportTable()).handle;
            layouts = Add(default, new DBDictionary()).handle;
            plotSettings = Add(default, new DBDictionary()).handle;
        }

        /// <summary>The "*Active" viewport record, which holds the view that the editor shows; a
        /// drawing without one gets it.</summary>
        internal ViewportTableRecord ActiveViewport() =>
            (ViewportTableRecord)Find(viewportTable).Find("*Active") ?? Add(viewportTable, new ViewportTableRecord { Name = "*Active", Height = 10, Width = 16 });

        internal ObjectId Id(Handle handle) => new ObjectId(this, handle);
        internal DBObject Find(Handle handle) => objects.TryGetValue(handle.Value, out var obj) ? obj : null;
        internal IEnumerable<DBObject> All => objects.Values;

        /// <summary>Makes the object resident under a new handle (or the one it brings from a
        /// file) and appends it to its owner; under a transaction it counts as created there.</summary>
        internal T Add<T>(Handle owner, T obj, bool keepHandle = false) where T : DBObject
        {
            if (!keepHandle) obj.handle = new Handle(nextHandle);
            if (objects.ContainsKey(obj.handle.Value)) throw new InvalidOperationException("eDuplicateKey: handle " + obj.handle);
            nextHandle = Math.Max(nextHandle, obj.handle.Value + 1);
            objects[obj.handle.Value] = obj;
            obj.database = this;
            TransactionManager.TopTransaction?.Created(obj);
            if (owner.Value != 0) Find(owner).Append(obj);
            return obj;
        }

        internal void Remove(DBObject obj)
        {
            objects.Remove(obj.handle.Value);
            obj.database = null;
        }

        internal static Extents3d ExtentsOf(DBObject block)
        {
            var extents = new Extents3d(new Point3d(1E20, 1E20, 1E20), new Point3d(-1E20, -1E20, -1E20));
            foreach (var entity in block.Items().OfType<Entity>())
            {
                try { extents.AddExtents(entity.GeometricExtents); }
                catch (InvalidOperationException) { }
            }
            return extents;
        }
    }

    /// <summary>Custom properties keep their order; names are compared as written.</summary>
    [JsonObject(MemberSerialization.OptIn)]
    public class DatabaseSummaryInfo
    {
        [JsonProperty] public string Title { get; private set; }
        [JsonProperty] public string Subject { get; private set; }
        [JsonProperty] public string Author { get; private set; }
        [JsonProperty] public string Keywords { get; private set; }
        [JsonProperty] public string Comments { get; private set; }
        [JsonProperty] public string LastSavedBy { get; private set; }
        [JsonProperty] public string RevisionNumber { get; private set; }
        [JsonProperty] public string HyperlinkBase { get; private set; }
        [JsonProperty("Custom")] private Dictionary<string, string> custom = new Dictionary<string, string>();

        internal DatabaseSummaryInfo() { }
        internal DatabaseSummaryInfo(DatabaseSummaryInfoBuilder b)
        {
            (Title, Subject, Author, Keywords, Comments, LastSavedBy, RevisionNumber, HyperlinkBase) =
                (b.Title, b.Subject, b.Author, b.Keywords, b.Comments, b.LastSavedBy, b.RevisionNumber, b.HyperlinkBase);
            foreach (DictionaryEntry entry in b.CustomPropertyTable)
                custom.Add((string)entry.Key, (string)entry.Value);
        }

        public IDictionaryEnumerator CustomProperties
        {
            get
            {
                var table = new System.Collections.Specialized.OrderedDictionary();
                foreach (var pair in custom) table.Add(pair.Key, pair.Value);
                return table.GetEnumerator();
            }
        }
    }

    public class DatabaseSummaryInfoBuilder
    {
        public string Title { get; set; }
        public string Subject { get; set; }
        public string Author { get; set; }
        public string Keywords { get; set; }
        public string Comments { get; set; }
        public string LastSavedBy { get; set; }
        public string RevisionNumber { get; set; }
        public string HyperlinkBase { get; set; }
        public IDictionary CustomPropertyTable { get; } = new System.Collections.Specialized.OrderedDictionary();
        public DatabaseSummaryInfo ToDatabaseSummaryInfo() => new DatabaseSummaryInfo(this);
    }
}
