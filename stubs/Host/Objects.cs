// Stand-in for the CAD host: the objects of a drawing. Every state member is marked
// [JsonProperty]: that is what a drawing file holds and what a transaction restores.
#if BCAD
namespace Teigha.DatabaseServices
#else
namespace Autodesk.AutoCAD.DatabaseServices
#endif
{
    [JsonObject(MemberSerialization.OptIn)]
    public abstract class DBObject : DisposableWrapper
    {
        [JsonProperty("Handle")] internal Handle handle;
        [JsonProperty("Owner")] internal Handle owner;
        /// <summary>The handles of the owned objects, in order; null when the object owns none.</summary>
        [JsonProperty("Entries", NullValueHandling = NullValueHandling.Ignore)] internal List<Handle> entries;
        [JsonProperty("Erased", DefaultValueHandling = DefaultValueHandling.Ignore)] internal bool erased;
        internal Database database;

        public Database Database => database;
        public Handle Handle => handle;
        public ObjectId ObjectId => database is null ? ObjectId.Null : database.Id(handle);
        public ObjectId OwnerId => database is null || owner.Value == 0 ? ObjectId.Null : database.Id(owner);

        public bool IsErased => erased;

        /// <summary>Opens for write: from here on the top transaction can undo the changes.</summary>
        public void UpgradeOpen()
        {
            CheckWritable();
            database?.TransactionManager.TopTransaction?.Save(this);
        }
        /// <summary>Throws when the object may not be opened for write.</summary>
        internal virtual void CheckWritable() { }

        /// <summary>Marks it erased: its owner and the file leave it out; an abort brings it back.</summary>
        public void Erase()
        {
            UpgradeOpen();
            erased = true;
        }

        /// <summary>The name that the object stands under in its table or dictionary.</summary>
        internal virtual string EntryName => null;

        internal IEnumerable<DBObject> Items() => entries.Select(h => database.Find(h)).Where(o => o != null && !o.erased);
        internal IEnumerable<ObjectId> Ids() => Items().Select(o => o.ObjectId);
        internal DBObject Find(string name) => Items().FirstOrDefault(o => string.Equals(o.EntryName, name, StringComparison.OrdinalIgnoreCase));
        internal void Append(DBObject child)
        {
            if (entries is null) throw new InvalidOperationException("eInvalidOwnerObject");
            database.TransactionManager.TopTransaction?.Save(this);
            child.owner = handle;
            entries.Add(child.handle);
        }
    }

    public abstract class SymbolTable : DBObject, IEnumerable
    {
        protected SymbolTable() { entries = new List<Handle>(); }
        public bool Has(string key) => Find(key) != null;
        public ObjectId this[string key] => (Find(key) ?? throw new ArgumentException("eKeyNotFound: " + key)).ObjectId;
        public ObjectId Add(SymbolTableRecord value)
        {
            if (Has(value.Name)) throw new ArgumentException("eDuplicateRecordName: " + value.Name);
            return database.Add(handle, value).ObjectId;
        }
        public IEnumerator GetEnumerator() => Ids().GetEnumerator();
    }

    public class BlockTable : SymbolTable { }
    public class LayerTable : SymbolTable { }
    public class ViewportTable : SymbolTable { }

    public abstract class SymbolTableRecord : DBObject
    {
        [JsonProperty] public string Name { get; set; } = "";
        internal override string EntryName => Name;
    }

    public class LayerTableRecord : SymbolTableRecord
    {
        [JsonProperty] public bool IsFrozen { get; set; }
        [JsonProperty] public bool IsLocked { get; set; }
    }

    public class BlockTableRecord : SymbolTableRecord, IEnumerable
    {
        public const string ModelSpace = "*Model_Space";
        public const string PaperSpace = "*Paper_Space";
        public BlockTableRecord() { entries = new List<Handle>(); }
        /// <summary>The properties of a dynamic block (see Blocks.cs); null for a plain block.</summary>
        [JsonProperty(NullValueHandling = NullValueHandling.Ignore)] public List<DynamicPropertyDefinition> DynamicProperties { get; set; }
        public bool IsDynamicBlock => DynamicProperties?.Count > 0;
        public bool IsAnonymous => Name.StartsWith("*") && !IsLayout;
        public bool HasAttributeDefinitions => Items().OfType<AttributeDefinition>().Any();
        public ObjectId LayoutId =>
            database?.Find(database.layouts).Items().Cast<Layout>().FirstOrDefault(l => l.block.Value == handle.Value)?.ObjectId ?? ObjectId.Null;
        public bool IsLayout => !LayoutId.IsNull;
        public ObjectId AppendEntity(Entity entity) => database.Add(handle, entity).ObjectId;
        public IEnumerator GetEnumerator() => Ids().GetEnumerator();
    }

    /// <summary>The members that views and viewport records share.</summary>
    public abstract class AbstractViewTableRecord : SymbolTableRecord
    {
        [JsonProperty] public Point2d CenterPoint { get; set; }
        [JsonProperty] public double Height { get; set; }
        [JsonProperty] public double Width { get; set; }
        [JsonProperty] public Vector3d ViewDirection { get; set; } = Vector3d.ZAxis;
        [JsonProperty] public Point3d Target { get; set; }
        [JsonProperty] public double ViewTwist { get; set; }
        internal void CopyView(AbstractViewTableRecord from) =>
            (CenterPoint, Height, Width, ViewDirection, Target, ViewTwist) = (from.CenterPoint, from.Height, from.Width, from.ViewDirection, from.Target, from.ViewTwist);
        public override string ToString() => $"center {CenterPoint}, height {Height:0.####}, width {Width:0.####}";
    }

    /// <summary>A model-space viewport; "*Active" holds the view that the editor shows.</summary>
    public class ViewportTableRecord : AbstractViewTableRecord { }
    public class ViewTableRecord : AbstractViewTableRecord { }

    /// <summary>A dictionary of named objects: the layouts, or the page setups. It enumerates
    /// DictionaryEntry of name and ObjectId.</summary>
    public class DBDictionary : DBObject, IEnumerable
    {
        public DBDictionary() { entries = new List<Handle>(); }
        public int Count => Items().Count();
        public bool Contains(string searchKey) => Find(searchKey) != null;
        public ObjectId GetAt(string entryName) => (Find(entryName) ?? throw new ArgumentException("eKeyNotFound: " + entryName)).ObjectId;
        public IEnumerator GetEnumerator() => Items().Select(o => new DictionaryEntry(o.EntryName, o.ObjectId)).GetEnumerator();
    }

    /// <summary>A page setup; the plot fields are set in the drawing file.</summary>
    public class PlotSettings : DBObject
    {
        [JsonConstructor] private PlotSettings() { }
        public PlotSettings(bool modelType) { ModelType = modelType; }
        [JsonProperty] public string PlotSettingsName { get; set; } = "";
        [JsonProperty] public bool ModelType { get; internal set; }
        [JsonProperty] public string PlotConfigurationName { get; internal set; } = "None";
        [JsonProperty] public string CanonicalMediaName { get; internal set; } = "";
        internal override string EntryName => PlotSettingsName;

        public void AddToPlotSettingsDictionary(Database database) => database.Add(database.plotSettings, this);

        /// <summary>Copies every setting of the source, a layout's name with it; not its
        /// handle, owner, block or tab.</summary>
        public virtual void CopyFrom(DBObject source)
        {
            UpgradeOpen();
            DrawingFile.CopyFields(source, this, "Handle", "Owner", "Block", "TabOrder");
        }
    }

    public class Layout : PlotSettings
    {
        public Layout() : base(false) { }
        [JsonProperty] public string LayoutName { get; set; } = "";
        [JsonProperty] public int TabOrder { get; set; }
        [JsonProperty] public bool AnnoAllVisible { get; set; }
        [JsonProperty("Block")] internal Handle block;
        public ObjectId BlockTableRecordId => database?.Id(block) ?? ObjectId.Null;
        /// <summary>The extents of the layout's entities.</summary>
        public Extents3d Extents => Database.ExtentsOf(database.Find(block));
        internal override string EntryName => LayoutName;

        /// <summary>Adds the layout behind the others; its block gets the next free
        /// paper-space name (*Paper_Space, *Paper_Space0, *Paper_Space1 ...).</summary>
        public void AddToLayoutDictionary(Database database, ObjectId blockTableRecordId)
        {
            var dictionary = database.Find(database.layouts);
            TabOrder = dictionary.Items().Cast<Layout>().Select(l => l.TabOrder).DefaultIfEmpty(-1).Max() + 1;
            block = blockTableRecordId.Handle;
            var record = (BlockTableRecord)database.Find(block);
            if (!record.Name.StartsWith(BlockTableRecord.PaperSpace, StringComparison.OrdinalIgnoreCase))
            {
                var blocks = database.Find(database.blockTable);
                var name = BlockTableRecord.PaperSpace;
                for (int i = 0; blocks.Find(name) != null; i++) name = BlockTableRecord.PaperSpace + i;
                record.UpgradeOpen();
                record.Name = name;
            }
            database.Add(database.layouts, this);
        }
    }

    public abstract class Entity : DBObject
    {
        [JsonProperty] public string Layer { get; set; } = "0";
        public ObjectId BlockId => OwnerId;
        /// <summary>The name of the block that holds it.</summary>
        public string BlockName => (database?.Find(owner) as SymbolTableRecord)?.Name ?? "";
        public ObjectId LayerId => database.Find(database.layerTable).Find(Layer)?.ObjectId ?? ObjectId.Null;
        /// <summary>An entity on a locked layer cannot be opened for write, as in the host.</summary>
        internal override void CheckWritable()
        {
            if (database != null && (database.Find(database.layerTable).Find(Layer) as LayerTableRecord)?.IsLocked == true)
                throw new InvalidOperationException("eOnLockedLayer: " + Layer);
        }
        public virtual void TransformBy(Matrix3d transform) => throw new InvalidOperationException("eNotApplicable");
        /// <summary>An entity with no geometry throws, as the host's.</summary>
        public virtual Extents3d GeometricExtents => throw new InvalidOperationException("eInvalidExtents");
        /// <summary>The layers a clone into another drawing takes along.</summary>
        internal virtual IEnumerable<string> LayerNames => new[] { Layer };
    }

    public class Line : Entity
    {
        [JsonProperty] public Point3d StartPoint { get; set; }
        [JsonProperty] public Point3d EndPoint { get; set; }
        public override Extents3d GeometricExtents
        {
            get
            {
                var extents = new Extents3d(StartPoint, StartPoint);
                extents.AddPoint(EndPoint);
                return extents;
            }
        }
    }

    /// <summary>A paper-space viewport: its frame on the sheet (CenterPoint, Width, Height) and
    /// the model view it shows (ViewCenter, CustomScale, view direction, target, twist).</summary>
    public class Viewport : Entity
    {
        [JsonProperty] public Point3d CenterPoint { get; set; }
        [JsonProperty] public double Height { get; set; }
        [JsonProperty] public double Width { get; set; }
        [JsonProperty] public Point2d ViewCenter { get; set; }
        [JsonProperty] public Vector3d ViewDirection { get; set; } = Vector3d.ZAxis;
        [JsonProperty] public Point3d ViewTarget { get; set; }
        [JsonProperty] public double TwistAngle { get; set; }
        [JsonProperty] public double CustomScale { get; set; } = 1;
        [JsonProperty] public bool Locked { get; set; }
        [JsonProperty] internal List<string> FrozenLayers { get; set; } = new List<string>();

        /// <summary>Its place among the viewports of its layout, from 1 (the layout's own).</summary>
        public int Number => database.Find(owner).Items().OfType<Viewport>().ToList().IndexOf(this) + 1;

        public override Extents3d GeometricExtents =>
            new Extents3d(CenterPoint.Add(new Vector3d(-Width / 2, -Height / 2, 0)), CenterPoint.Add(new Vector3d(Width / 2, Height / 2, 0)));
        internal override IEnumerable<string> LayerNames => FrozenLayers.Append(Layer);

        public void FreezeLayersInViewport(IEnumerator layerIds) =>
            FrozenLayers = FrozenLayers.Union(LayerNamesOf(layerIds), StringComparer.OrdinalIgnoreCase).ToList();
        public void ThawLayersInViewport(IEnumerator layerIds) =>
            FrozenLayers = FrozenLayers.Except(LayerNamesOf(layerIds), StringComparer.OrdinalIgnoreCase).ToList();
        public bool IsLayerFrozenInViewport(ObjectId layerId) =>
            FrozenLayers.Contains(((SymbolTableRecord)database.Find(layerId.Handle)).Name, StringComparer.OrdinalIgnoreCase);

        private List<string> LayerNamesOf(IEnumerator layerIds)
        {
            UpgradeOpen();
            var names = new List<string>();
            while (layerIds.MoveNext()) names.Add(((SymbolTableRecord)database.Find(((ObjectId)layerIds.Current).Handle)).Name);
            return names;
        }
    }

    public struct Extents3d
    {
        public Extents3d(Point3d min, Point3d max) { MinPoint = min; MaxPoint = max; }
        public Point3d MinPoint { get; private set; }
        public Point3d MaxPoint { get; private set; }
        public void AddPoint(Point3d p)
        {
            MinPoint = new Point3d(Math.Min(MinPoint.X, p.X), Math.Min(MinPoint.Y, p.Y), Math.Min(MinPoint.Z, p.Z));
            MaxPoint = new Point3d(Math.Max(MaxPoint.X, p.X), Math.Max(MaxPoint.Y, p.Y), Math.Max(MaxPoint.Z, p.Z));
        }
        public void AddExtents(Extents3d extents)
        {
            AddPoint(extents.MinPoint);
            AddPoint(extents.MaxPoint);
        }
        /// <summary>The box around the eight transformed corners.</summary>
        public void TransformBy(Matrix3d transform)
        {
            Point3d a = MinPoint, b = MaxPoint;
            var corners = from x in new[] { a.X, b.X } from y in new[] { a.Y, b.Y } from z in new[] { a.Z, b.Z }
                          select new Point3d(x, y, z).TransformBy(transform);
            var first = corners.First();
            this = new Extents3d(first, first);
            foreach (var corner in corners) AddPoint(corner);
        }
        public override string ToString() => $"({MinPoint},{MaxPoint})";
    }
}
