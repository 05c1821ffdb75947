// Stand-in for the CAD host: block definitions and references, their attributes (single-line and
// MText), fields in texts, dynamic block properties and multileaders with block content.
//
// A field is a code in the stored text, as the host writes it: %<\AcVar Filename>%,
// %<\AcVar Title>% (and the other summary fields) and %<\AcVar CustomDP.Name>% (a custom
// drawing property), each optionally with a format such as \f "%tc1". TextString shows the
// values, getTextWithFieldCodes the codes.
#if BCAD
namespace Teigha.DatabaseServices
#else
namespace Autodesk.AutoCAD.DatabaseServices
#endif
{
    public enum FieldEvaluationStatus { NotYetEvaluated = 1, Success = 2, EvaluatorNotFound = 4, SyntaxError = 8, InvalidCode = 16, InvalidContext = 32, OtherError = 64 }

    public class FieldEvaluationStatusResult
    {
        internal FieldEvaluationStatusResult(FieldEvaluationStatus status) { Status = status; }
        public FieldEvaluationStatus Status { get; }
    }

    /// <summary>A field: a text with field codes; Evaluate works its value out in its drawing
    /// (the working drawing when it is in none).</summary>
    public class Field : DBObject
    {
        private readonly string code;
        private FieldEvaluationStatus status = FieldEvaluationStatus.NotYetEvaluated;
        public Field(string code) { this.code = code ?? ""; }
        public object Value { get; private set; }
        public FieldEvaluationStatusResult EvaluationStatus => new FieldEvaluationStatusResult(status);
        public string GetFieldCode() => code;
        public void Evaluate()
        {
            var value = Fields.Evaluate(code, database ?? HostApplicationServices.WorkingDatabase, out status);
            Value = status == FieldEvaluationStatus.Success ? value : null;
        }
    }

    internal static class Fields
    {
        private static readonly System.Text.RegularExpressions.Regex code =
            new System.Text.RegularExpressions.Regex(@"%<\\AcVar\s+([^>%\\]+?)\s*(?:\\f\s+""([^""]*)"")?>%");

        /// <summary>The text with each field code replaced by its value; a code that cannot be
        /// worked out shows "####".</summary>
        internal static string Evaluate(string text, Database database) => Evaluate(text, database, out _);

        internal static string Evaluate(string text, Database database, out FieldEvaluationStatus status)
        {
            var result = FieldEvaluationStatus.Success;
            var value = code.Replace(text ?? "", m =>
            {
                var v = Variable(m.Groups[1].Value, database, ref result);
                return m.Groups[2].Value == "%tc1" ? v.ToUpperInvariant() : m.Groups[2].Value == "%tc2" ? v.ToLowerInvariant() : v;
            });
            if (result == FieldEvaluationStatus.Success && (text ?? "").Contains("%<")
                && code.Replace(text, "").Contains("%<")) result = FieldEvaluationStatus.InvalidCode;
            status = result;
            return value;
        }

        private static string Variable(string name, Database database, ref FieldEvaluationStatus status)
        {
            if (database is null) { status = FieldEvaluationStatus.InvalidContext; return "####"; }
            var info = database.SummaryInfo;
            string value = null;
            if (name.Equals("Filename", StringComparison.OrdinalIgnoreCase)) value = System.IO.Path.GetFileName(database.Filename);
            else if (name.StartsWith("CustomDP.", StringComparison.OrdinalIgnoreCase))
            {
                var e = info.CustomProperties;
                while (e.MoveNext()) if (string.Equals((string)e.Key, name.Substring(9), StringComparison.OrdinalIgnoreCase)) value = (string)e.Value;
            }
            else value = (string)typeof(DatabaseSummaryInfo).GetProperty(name, System.Reflection.BindingFlags.Public | System.Reflection.BindingFlags.Instance | System.Reflection.BindingFlags.IgnoreCase)?.GetValue(info);
            if (value is null) status = FieldEvaluationStatus.EvaluatorNotFound;
            return value ?? "####";
        }

        private static readonly System.Text.RegularExpressions.Regex format = new System.Text.RegularExpressions.Regex(
            @"\\P|\\~|\\\\|\\\{|\\\}|\\[ACcFfHhQqTtWwp][^;]*;|\\[LlOoKk]|\\S([^;]*?)[#^/]([^;]*);|[{}]");

        /// <summary>MText contents as plain text: formatting codes left out, paragraphs as line breaks.</summary>
        internal static string PlainText(string contents) => format.Replace(contents ?? "", m =>
            m.Value == "\\P" ? "\r\n" : m.Value == "\\~" ? " " : m.Value.Length == 2 && "\\{}".Contains(m.Value[1]) ? m.Value.Substring(1)
            : m.Value.StartsWith("\\S") ? m.Groups[1].Value + "/" + m.Groups[2].Value : "");
    }

    /// <summary>Multiline text: Contents holds its formatting codes; a copy of it stands for an
    /// MText attribute.</summary>
    public class MText : Entity
    {
        [JsonProperty("Contents")] internal string contents = "";
        internal Database context;
        /// <summary>The contents with the values of its fields.</summary>
        public string Contents { get => Fields.Evaluate(contents, database ?? context); set => contents = value ?? ""; }
        public string getMTextWithFieldCodes() => contents;
        /// <summary>The text without formatting codes, paragraphs as line breaks.</summary>
        public string Text => Fields.PlainText(Contents);
    }

    /// <summary>The text of an attribute definition or reference. The stored text keeps its field
    /// codes and, for an MText attribute, its formatting codes.</summary>
    public abstract class DBText : Entity
    {
        [JsonProperty] public Point3d Position { get; set; }
        [JsonProperty] public double Height { get; set; } = 2.5;
        [JsonProperty("TextString")] internal string text = "";
        [JsonProperty("IsMText", DefaultValueHandling = DefaultValueHandling.Ignore)] internal bool isMText;
        internal Database context;

        public string TextString
        {
            get
            {
                var value = Fields.Evaluate(text, database ?? context);
                return isMText ? Fields.PlainText(value) : value;
            }
            set => text = value ?? "";
        }
        public string getTextWithFieldCodes() => text;
        /// <summary>Makes the text the field's.</summary>
        public ObjectId SetField(Field field)
        {
            field.database = database ?? context;
            text = field.GetFieldCode();
            return ObjectId.Null;
        }
        /// <summary>Replaces the fields by their values.</summary>
        public void ConvertFieldToText() => text = Fields.Evaluate(text, database ?? context);

        internal MText AsMText() => new MText { contents = text, context = database ?? context, Layer = Layer };
        public override Extents3d GeometricExtents =>
            new Extents3d(Position, Position.Add(new Vector3d(Math.Max(1, TextString.Length) * Height * 0.8, Height, 0)));
        public override void TransformBy(Matrix3d transform) => Position = Position.TransformBy(transform);
    }

    public class AttributeDefinition : DBText
    {
        [JsonProperty] public string Tag { get; set; } = "";
        [JsonProperty] public string Prompt { get; set; } = "";
        [JsonProperty(DefaultValueHandling = DefaultValueHandling.Ignore)] public bool Constant { get; set; }
        public bool IsMTextAttributeDefinition => isMText;
    }

    public class AttributeReference : DBText
    {
        [JsonProperty] public string Tag { get; set; } = "";
        public bool IsMTextAttribute => isMText;
        /// <summary>A copy of the MText; setting it writes its contents into the attribute.</summary>
        public MText MTextAttribute
        {
            get => AsMText();
            set { isMText = true; text = value.contents; }
        }
        public void UpdateMTextAttribute() { }

        /// <summary>Takes tag, text, kind, layer and place (moved by the block's transform) from
        /// the definition.</summary>
        public void SetAttributeFromBlock(AttributeDefinition definition, Matrix3d blockTransform)
        {
            (Tag, text, isMText, Height) = (definition.Tag, definition.text, definition.isMText, definition.Height);
            if (definition.Layer != "0") Layer = definition.Layer;
            Position = definition.Position.TransformBy(blockTransform);
        }
    }

    /// <summary>The attribute references of a block reference, as ids, in order.</summary>
    public class AttributeCollection : IEnumerable
    {
        private readonly BlockReference owner;
        internal AttributeCollection(BlockReference owner) { this.owner = owner; }
        public int Count => owner.Items().Count();
        public ObjectId AppendAttribute(AttributeReference attribute)
        {
            owner.UpgradeOpen();
            return owner.Database.Add(owner.Handle, attribute).ObjectId;
        }
        public IEnumerator GetEnumerator() => owner.Ids().GetEnumerator();
    }

    public enum DynamicBlockReferencePropertyUnitsType { NoUnits = 0, Angular = 1, Distance = 2, Area = 3 }

    /// <summary>A dynamic property of a block definition: its kind, default value and the values it
    /// allows (none listed: any).</summary>
    public class DynamicPropertyDefinition
    {
        [JsonProperty] public string Name { get; set; } = "";
        [JsonProperty, JsonConverter(typeof(Newtonsoft.Json.Converters.StringEnumConverter))]
        public DynamicBlockReferencePropertyUnitsType UnitsType { get; set; }
        [JsonProperty] public object Value { get; set; }
        [JsonProperty(NullValueHandling = NullValueHandling.Ignore)] public List<object> AllowedValues { get; set; }
    }

    /// <summary>A dynamic property of a block reference; its value is the reference's own or the
    /// definition's default. Distances and angles (radians) are doubles.</summary>
    public class DynamicBlockReferenceProperty
    {
        private readonly BlockReference reference;
        private readonly DynamicPropertyDefinition definition;
        internal DynamicBlockReferenceProperty(BlockReference reference, DynamicPropertyDefinition definition)
        { this.reference = reference; this.definition = definition; }

        public string PropertyName => definition.Name;
        public DynamicBlockReferencePropertyUnitsType UnitsType => definition.UnitsType;
        public bool ReadOnly => definition.Name == "Origin";
        public object[] GetAllowedValues() => (definition.AllowedValues ?? new List<object>()).Select(Typed).ToArray();

        public object Value
        {
            get => definition.Name == "Origin" ? Point3d.Origin : Typed(reference.properties.TryGetValue(definition.Name, out var v) ? v : definition.Value);
            set
            {
                if (ReadOnly) throw new InvalidOperationException("eNotApplicable: " + PropertyName);
                var typed = Typed(value);
                var allowed = GetAllowedValues();
                if (allowed.Length > 0 && !allowed.Any(a => typed is double d ? Math.Abs(d - (double)a) < 1e-9 : Equals(a, typed)))
                    throw new ArgumentException("eInvalidInput: " + value + " is not a value of " + PropertyName);
                reference.UpgradeOpen();
                reference.properties[definition.Name] = typed;
            }
        }

        private object Typed(object value) =>
            UnitsType == DynamicBlockReferencePropertyUnitsType.NoUnits ? Convert.ToString(value, System.Globalization.CultureInfo.InvariantCulture)
            : (object)Convert.ToDouble(value, System.Globalization.CultureInfo.InvariantCulture);
    }

    public class DynamicBlockReferencePropertyCollection : IEnumerable
    {
        private readonly List<DynamicBlockReferenceProperty> properties;
        internal DynamicBlockReferencePropertyCollection(List<DynamicBlockReferenceProperty> properties) { this.properties = properties; }
        public IEnumerator GetEnumerator() => properties.GetEnumerator();
    }

    /// <summary>An insert of a block definition; it owns its attribute references. A reference to
    /// a dynamic block may stand on an anonymous block ("Block") made from the dynamic one
    /// ("DynamicBlock").</summary>
    public class BlockReference : Entity
    {
        [JsonConstructor] private BlockReference() { entries = new List<Handle>(); }
        public BlockReference(Point3d position, ObjectId blockTableRecord) : this()
        {
            Position = position;
            block = blockTableRecord.Handle;
        }
        [JsonProperty] public Point3d Position { get; set; }
        [JsonProperty("Block")] internal Handle block;
        [JsonProperty("DynamicBlock", DefaultValueHandling = DefaultValueHandling.Ignore)] internal Handle dynamicBlock;
        [JsonProperty("Properties")] internal Dictionary<string, object> properties = new Dictionary<string, object>();

        public ObjectId BlockTableRecord => database.Id(block);
        public ObjectId DynamicBlockTableRecord => database.Id(dynamicBlock.Value != 0 ? dynamicBlock : block);
        public string Name => ((BlockTableRecord)database.Find(block)).Name;
        public bool IsDynamicBlock => ((BlockTableRecord)database.Find(DynamicBlockTableRecord.Handle)).IsDynamicBlock;
        public AttributeCollection AttributeCollection => new AttributeCollection(this);
        public Matrix3d BlockTransform => Matrix3d.Displacement(Position - Point3d.Origin);

        /// <summary>The host's base-point property "Origin" first, then the definition's.</summary>
        public DynamicBlockReferencePropertyCollection DynamicBlockReferencePropertyCollection
        {
            get
            {
                var definitions = ((BlockTableRecord)database.Find(DynamicBlockTableRecord.Handle)).DynamicProperties ?? new List<DynamicPropertyDefinition>();
                var list = definitions.Select(d => new DynamicBlockReferenceProperty(this, d)).ToList();
                if (list.Count > 0) list.Insert(0, new DynamicBlockReferenceProperty(this, new DynamicPropertyDefinition { Name = "Origin" }));
                return new DynamicBlockReferencePropertyCollection(list);
            }
        }

        /// <summary>Moves the reference and its attributes.</summary>
        public override void TransformBy(Matrix3d transform)
        {
            UpgradeOpen();
            Position = Position.TransformBy(transform);
            foreach (var attribute in Items().OfType<AttributeReference>())
            {
                attribute.UpgradeOpen();
                attribute.TransformBy(transform);
            }
        }

        /// <summary>The definition's entities (attribute definitions aside) moved to the insert
        /// point, with the attributes; the insert point alone when there are none.</summary>
        public override Extents3d GeometricExtents
        {
            get
            {
                var extents = new Extents3d(Position, Position);
                foreach (var entity in database.Find(block).Items().OfType<Entity>().Where(e => !(e is AttributeDefinition)).Concat(Items().OfType<Entity>()))
                {
                    try
                    {
                        var e = entity.GeometricExtents;
                        if (!(entity is AttributeReference)) e.TransformBy(BlockTransform);
                        extents.AddExtents(e);
                    }
                    catch (InvalidOperationException) { }
                }
                return extents;
            }
        }
    }

    public enum ContentType { NoneContent = 0, BlockContent = 1, MTextContent = 2, ToleranceContent = 3 }

    /// <summary>A multileader; with block content it shows a block whose attribute values it keeps
    /// by the handle of the attribute definition.</summary>
    public class MLeader : Entity
    {
        [JsonProperty, JsonConverter(typeof(Newtonsoft.Json.Converters.StringEnumConverter))]
        public ContentType ContentType { get; set; } = ContentType.BlockContent;
        [JsonProperty("BlockContent", DefaultValueHandling = DefaultValueHandling.Ignore)] internal Handle blockContent;
        [JsonProperty] public Point3d BlockPosition { get; set; }
        [JsonProperty("Attributes")] internal Dictionary<string, string> attributes = new Dictionary<string, string>();

        public ObjectId BlockContentId => blockContent.Value == 0 ? ObjectId.Null : database.Id(blockContent);

        /// <summary>A copy of the attribute of the definition, with the leader's value.</summary>
        public AttributeReference GetBlockAttribute(ObjectId attributeDefinitionId)
        {
            var definition = (AttributeDefinition)database.Find(attributeDefinitionId.Handle);
            var attribute = new AttributeReference { context = database };
            attribute.SetAttributeFromBlock(definition, Matrix3d.Displacement(BlockPosition - Point3d.Origin));
            if (attributes.TryGetValue(attributeDefinitionId.Handle.ToString(), out var value)) attribute.text = value;
            return attribute;
        }

        public void SetBlockAttribute(ObjectId attributeDefinitionId, AttributeReference attribute)
        {
            UpgradeOpen();
            attributes[attributeDefinitionId.Handle.ToString()] = attribute.text;
        }

        public override Extents3d GeometricExtents => new Extents3d(BlockPosition, BlockPosition);
    }
}
