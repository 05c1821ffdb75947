// An example of the C# library (BrimeBex.Bcad.dll) on the sample drawing, through the second
// host's stand-in: lists the viewports of the layout "Sheet", isolates two layers in the second
// one, saves the drawing to a new file. Run from the project folder (see README.md, "Start").
using Teigha.DatabaseServices;
using BrimeBex;

var db = new Database(false, true);
db.ReadDwgFile("stubs/Sample/Sample.dwg", FileOpenMode.OpenForReadAndAllShare, false, "");
using (var tr = db.TransactionManager.StartTransaction())
{
    var layouts = (DBDictionary)tr.GetObject(db.LayoutDictionaryId, OpenMode.ForRead);
    var sheet = (Layout)tr.GetObject(layouts.GetAt("Sheet"), OpenMode.ForRead);
    foreach (var vp in Commons3.GetLayoutAllViewports(sheet, db, tr))
        Console.WriteLine("viewport " + vp.Handle + " at " + vp.CenterPoint + ", " + vp.Width + " x " + vp.Height);
    var second = Commons3.GetLayoutViewport("Sheet", 2, db, tr);
    Commons3.IsolateLayersInViewport(second, new AcadDrawing(db, tr), "Rooms", "Furniture");
    foreach (ObjectId id in (LayerTable)tr.GetObject(db.LayerTableId, OpenMode.ForRead))
        if (second.IsLayerFrozenInViewport(id))
            Console.WriteLine("frozen in viewport " + second.Handle + ": " + ((LayerTableRecord)tr.GetObject(id, OpenMode.ForRead)).Name);
    tr.Commit();
}
var saved = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "Sample-isolated.dwg");
db.SaveAs(saved, DwgVersion.Current);
Console.WriteLine("saved " + saved);
