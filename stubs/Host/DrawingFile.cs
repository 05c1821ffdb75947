// Stand-in for the CAD host: the drawing file. A drawing is a JSON text file (usually named
// *.dwg); Database.ReadDwgFile reads it and Database.SaveAs writes it. Real DWG files are not read.
//
// {
//   "Format": "CAD host stand-in drawing",
//   "NextHandle": "40",                   (optional: the next free handle, hex)
//   "CurrentLayout": "Model",             (the layout tab that is current)
//   "Variables": { "CVPORT": 2 },         (the drawing's system variables)
//   "SummaryInfo": { "Title": "...", "Author": "...", "Custom": { "Client": "ACME" } },
//   "Objects": [ ... ]
// }
//
// Each object has "Type" (the class name: LayerTableRecord, ViewportTableRecord,
// BlockTableRecord, Line, Viewport, Layout, PlotSettings ...), "Handle" (hex, unique, above 5;
// left out, one is given) and the members that its class marks [JsonProperty], by name; a point
// or vector is an array [x, y, z], a Point2d [x, y]. Examples:
//   { "Type": "LayerTableRecord", "Handle": "10", "Name": "Walls", "IsFrozen": false, "IsLocked": true }
//   { "Type": "BlockTableRecord", "Handle": "20", "Name": "*Model_Space" }
//   { "Type": "Line", "Handle": "30", "Owner": "20", "Layer": "Walls", "StartPoint": [0, 0, 0], "EndPoint": [100, 50, 0] }
//   { "Type": "Viewport", "Owner": "21", "CenterPoint": [150, 100, 0], "Width": 200, "Height": 100,
//     "ViewCenter": [50, 25], "CustomScale": 1, "FrozenLayers": ["Walls"] }
//   { "Type": "Layout", "Handle": "50", "LayoutName": "Model", "ModelType": true, "Block": "20", "TabOrder": 0 }
//   { "Type": "PlotSettings", "PlotSettingsName": "A3", "CanonicalMediaName": "ISO_A3", "PlotConfigurationName": "Plotter.pc3" }
// Blocks (see Blocks.cs): a definition holds its entities and attribute definitions (their
// "Owner" is its handle); a reference names its "Block" (and the "DynamicBlock" behind an
// anonymous one), holds the values of dynamic "Properties" and owns its attribute references:
//   { "Type": "BlockTableRecord", "Handle": "30", "Name": "Desk", "DynamicProperties": [ { "Name": "Width",
//     "UnitsType": "Distance", "Value": 1200, "AllowedValues": [1200, 1600] } ] }
//   { "Type": "AttributeDefinition", "Owner": "30", "Tag": "TAG", "Prompt": "Tag", "TextString": "D-0" }
//   { "Type": "BlockReference", "Handle": "50", "Block": "30", "Position": [100, 0, 0], "Properties": { "Width": 1600 } }
//   { "Type": "AttributeReference", "Owner": "50", "Tag": "TAG", "TextString": "%<\\AcVar Filename>%", "IsMText": false }
//   { "Type": "MLeader", "BlockContent": "36", "BlockPosition": [50, 50, 0], "Attributes": { "37": "R-7" } }
// (an MLeader keeps the values of its block's attributes by the handle of their definitions).
// "Owner" is the handle of the block that holds an entity; it may be left out for table records,
// layouts and page setups (their table or dictionary) and for model-space entities. The order in
// the file is the order in the tables and blocks. A layout's "Block" is its block; "ModelType"
// marks the model layout. The block table, layer table, viewport table and the layout and page
// setup dictionaries are the database's own (handles 1 to 5) and are not written.
#if BCAD
namespace Teigha.DatabaseServices
#else
namespace Autodesk.AutoCAD.DatabaseServices
#endif
{
    internal static class DrawingFile
    {
        private const string Format = "CAD host stand-in drawing";
        // Snapshots and copies hold every member, also those that the file leaves out at their default.
        private static readonly JsonSerializerSettings settings = new JsonSerializerSettings { ObjectCreationHandling = ObjectCreationHandling.Replace, ContractResolver = new EveryMember() };
        private static readonly JsonSerializer serializer = JsonSerializer.Create(settings);
        private static readonly JsonSerializer fileSerializer = JsonSerializer.Create(new JsonSerializerSettings { NullValueHandling = NullValueHandling.Ignore });

        internal static string Snapshot(DBObject obj) => JsonConvert.SerializeObject(obj, settings);
        internal static void Restore(DBObject obj, string snapshot) => JsonConvert.PopulateObject(snapshot, obj, settings);

        /// <summary>A copy that is not in any database and owns nothing.</summary>
        internal static DBObject Copy(DBObject obj)
        {
            var copy = (DBObject)JsonConvert.DeserializeObject(Snapshot(obj), obj.GetType(), settings);
            copy.owner = default;
            if (copy.entries != null) copy.entries = new List<Handle>();
            return copy;
        }

        internal static void CopyFields(DBObject from, DBObject to, params string[] except)
        {
            var fields = JObject.FromObject(from, serializer);
            foreach (var name in except.Append("Entries")) fields.Remove(name);
            using (var reader = fields.CreateReader()) serializer.Populate(reader, to);
        }

        internal static void Write(Database database, string path)
        {
            var objects = new JArray();
            foreach (var table in new[] { database.layerTable, database.viewportTable, database.blockTable, database.layouts, database.plotSettings })
                WriteItems(database.Find(table), objects);
            var root = new JObject
            {
                ["Format"] = Format,
                ["NextHandle"] = new Handle(database.nextHandle).ToString(),
                ["CurrentLayout"] = database.currentLayout,
                ["Variables"] = JObject.FromObject(database.variables),
                ["SummaryInfo"] = JObject.FromObject(database.SummaryInfo, fileSerializer),
                ["Objects"] = objects
            };
            // Lists of numbers and names stand on one line: [1.0, 2.0, 0.0].
            var text = System.Text.RegularExpressions.Regex.Replace(root.ToString(), @"\[[^\[\]{}]*\]",
                list => System.Text.RegularExpressions.Regex.Replace(list.Value, @"\s*\n\s*", " ").Replace("[ ", "[").Replace(" ]", "]"));
            System.IO.File.WriteAllText(path, text);
        }

        private static void WriteItems(DBObject owner, JArray objects)
        {
            foreach (var obj in owner.Items())
            {
                var fields = JObject.FromObject(obj, fileSerializer);
                fields.Remove("Entries");
                fields.AddFirst(new JProperty("Type", obj.GetType().Name));
                objects.Add(fields);
                if (obj.entries != null) WriteItems(obj, objects);
            }
        }

        internal static void Read(Database database, string path)
        {
            JObject root;
            try { root = JObject.Parse(System.IO.File.ReadAllText(path)); }
            catch (JsonReaderException e) { throw new InvalidOperationException("eBadDwgHeader: not a stand-in drawing: " + path, e); }
            if ((string)root["Format"] != Format) throw new InvalidOperationException("eBadDwgHeader: not a stand-in drawing: " + path);
            database.currentLayout = (string)root["CurrentLayout"] ?? "Model";
            foreach (var variable in (JObject)root["Variables"] ?? new JObject())
                database.variables[variable.Key] = ((JValue)variable.Value).Value;
            database.SummaryInfo = root["SummaryInfo"]?.ToObject<DatabaseSummaryInfo>() ?? new DatabaseSummaryInfo();
            var loaded = new List<(JObject fields, DBObject obj)>();
            foreach (JObject fields in root["Objects"] ?? new JArray())
            {
                var typeName = typeof(DBObject).Namespace + "." + (string)fields["Type"];
                var type = typeof(DBObject).Assembly.GetType(typeName) ?? throw new InvalidOperationException("eBadDwgHeader: unknown object type " + fields["Type"]);
                loaded.Add((fields, (DBObject)fields.ToObject(type, serializer)));
            }
            foreach (var item in loaded.Where(l => l.obj.handle.Value != 0)) database.Add(default, item.obj, true);
            foreach (var item in loaded.Where(l => l.obj.database is null)) database.Add(default, item.obj);
            if (root["NextHandle"] != null) database.nextHandle = Math.Max(database.nextHandle, root["NextHandle"].ToObject<Handle>().Value);
            var modelSpace = loaded.Select(l => l.obj).OfType<BlockTableRecord>().FirstOrDefault(b => b.Name == BlockTableRecord.ModelSpace);
            foreach (var (fields, obj) in loaded)
            {
                var owner = fields["Owner"] != null ? obj.owner
                    : obj is LayerTableRecord ? database.layerTable
                    : obj is ViewportTableRecord ? database.viewportTable
                    : obj is BlockTableRecord ? database.blockTable
                    : obj is Layout ? database.layouts
                    : obj is PlotSettings ? database.plotSettings
                    : modelSpace?.handle ?? default;
                (database.Find(owner) ?? throw new InvalidOperationException("eBadDwgHeader: no owner for object " + obj.handle)).Append(obj);
            }
        }

        private class EveryMember : Newtonsoft.Json.Serialization.DefaultContractResolver
        {
            protected override Newtonsoft.Json.Serialization.JsonProperty CreateProperty(System.Reflection.MemberInfo member, MemberSerialization memberSerialization)
            {
                var property = base.CreateProperty(member, memberSerialization);
                property.DefaultValueHandling = DefaultValueHandling.Include;
                property.NullValueHandling = NullValueHandling.Include;
                return property;
            }
        }
    }
}
