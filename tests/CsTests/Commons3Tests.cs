using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Runtime.CompilerServices;
using Bricscad.ApplicationServices;
using BrimeBex;
using Teigha.DatabaseServices;
using Teigha.Geometry;
using Xunit;

namespace CsTests
{
    /// <summary>
    /// The jobs of Commons3 (the C# build) on stand-in drawings. Drawings/Sheets.dwg holds layers
    /// 0, Walls, Doors, Notes; model space two lines (0,0)-(200,50) and (20,10)-(40,30); layout
    /// Plan its own viewport (297 x 210), a 100 x 50 viewport, a 50 x 50 viewport and a line
    /// (10,10)-(50,20), with the page setup "A3 Plot"; layout Detail its own viewport; the block
    /// Door a line. The host's application is shared: tests that use it join the "Host" collection.
    /// </summary>
    [Collection("Host")]
    public class Commons3Tests : IDisposable
    {
        private readonly List<string> files = new List<string>();

        public Commons3Tests()
        {
            Commons3.Unlocked = true;
        }

        public void Dispose()
        {
            foreach (var document in Application.DocumentManager.Cast<Document>().ToList()) document.CloseAndDiscard();
            files.ForEach(File.Delete);
        }

        private string CopyOfDrawing([CallerFilePath] string here = "")
        {
            var path = Path.Combine(Path.GetTempPath(), Guid.NewGuid() + ".dwg");
            File.Copy(Path.Combine(Path.GetDirectoryName(here), "Drawings", "Sheets.dwg"), path);
            files.Add(path);
            return path;
        }

        private Database ReadDrawing(string path = null)
        {
            var database = new Database(false, true);
            database.ReadDwgFile(path ?? CopyOfDrawing(), FileOpenMode.OpenForReadAndAllShare, false, "");
            return database;
        }

        private static Layout GetLayout(Transaction tran, Database data, string name) =>
            (Layout)tran.GetObject(((DBDictionary)tran.GetObject(data.LayoutDictionaryId, OpenMode.ForRead)).GetAt(name), OpenMode.ForRead);

        private static List<DBObject> Entities(Transaction tran, Database data, string layout) =>
            ((BlockTableRecord)tran.GetObject(GetLayout(tran, data, layout).BlockTableRecordId, OpenMode.ForRead))
                .Cast<ObjectId>().Select(id => tran.GetObject(id, OpenMode.ForRead)).ToList();

        private static void AssertView(AbstractViewTableRecord view, double x, double y, double height, double width)
        {
            Assert.Equal(x, view.CenterPoint.X, 6);
            Assert.Equal(y, view.CenterPoint.Y, 6);
            Assert.Equal(height, view.Height, 6);
            Assert.Equal(width, view.Width, 6);
        }

        [Fact]
        public void CopyLayout_IntoAnotherDrawing_TakesEntitiesLayersAndPageSetup_AndIsSaved()
        {
            var source = ReadDrawing();
            var destination = new Database(true, true);
            Assert.True(Commons3.CopyLayout(source, destination, "Plan", "Sheet A"));
            var path = CopyOfDrawing();
            destination.SaveAs(path, DwgVersion.Current);
            var saved = ReadDrawing(path);
            using (var tran = saved.TransactionManager.StartTransaction())
            {
                var layout = GetLayout(tran, saved, "Sheet A");
                Assert.Equal(("A3 Plot", "ISO_A3_(420.00_x_297.00_MM)", true, 2),
                    (layout.PlotSettingsName, layout.CanonicalMediaName, layout.AnnoAllVisible, layout.TabOrder));
                Assert.Equal(new[] { "Viewport", "Viewport", "Viewport", "Line" }, Entities(tran, saved, "Sheet A").Select(e => e.GetType().Name));
                Assert.True(((DBDictionary)tran.GetObject(saved.PlotSettingsDictionaryId, OpenMode.ForRead)).Contains("A3 Plot"));
                var layers = (LayerTable)tran.GetObject(saved.LayerTableId, OpenMode.ForRead);
                Assert.True(layers.Has("Notes") && layers.Has("Doors"));
                Assert.False(layers.Has("Walls"));
            }
        }

        [Fact]
        public void CopyLayout_WithinTheSameDrawing_MakesNewEntities()
        {
            var data = ReadDrawing();
            Assert.True(Commons3.CopyLayout(data, data, "Plan", "Plan 2"));
            using (var tran = data.TransactionManager.StartTransaction())
            {
                var copies = Entities(tran, data, "Plan 2");
                Assert.Equal(4, copies.Count);
                Assert.Empty(copies.Select(e => e.ObjectId).Intersect(Entities(tran, data, "Plan").Select(e => e.ObjectId)));
                Assert.Equal("A3 Plot", GetLayout(tran, data, "Plan 2").PlotSettingsName);
                Assert.Equal(4, ((DBDictionary)tran.GetObject(data.LayoutDictionaryId, OpenMode.ForRead)).Count);
            }
        }

        [Fact]
        public void CopyLayout_RefusesAnExistingName_AndMissingSourceGivesFalse()
        {
            var source = ReadDrawing();
            var destination = ReadDrawing();
            var error = Assert.Throws<Exception>(() => Commons3.CopyLayout(source, destination, "Plan", "detail"));
            Assert.Equal("Destination Layoutname already exists:detail", error.Message);
            Assert.False(Commons3.CopyLayout(source, destination, "Nothing here", "New"));
            using (var tran = destination.TransactionManager.StartTransaction())
            {
                Assert.Equal(3, ((DBDictionary)tran.GetObject(destination.LayoutDictionaryId, OpenMode.ForRead)).Count);
                Assert.Equal(4, ((BlockTable)tran.GetObject(destination.BlockTableId, OpenMode.ForRead)).Cast<ObjectId>().Count());
            }
        }

        [Fact]
        public void DrawingCustomProperty_MatchesAnyCase_AddsReplacesAndDeletes()
        {
            var data = ReadDrawing();
            Assert.Equal("ACME", Commons3.get_DrawingCustomProperty(data, "client"));
            Assert.Null(Commons3.get_DrawingCustomProperty(data, "Unknown"));
            Commons3.set_DrawingCustomProperty(data, "STAGE", "Final");
            Commons3.set_DrawingCustomProperty(data, "Phase", "2");
            Commons3.set_DrawingCustomProperty(data, "Client", null);
            var properties = new List<string>();
            var enumerator = data.SummaryInfo.CustomProperties;
            while (enumerator.MoveNext()) properties.Add(enumerator.Key + "=" + enumerator.Value);
            Assert.Equal(new[] { "Stage=Final", "PHASE=2" }, properties);
            Assert.Equal(("Sheets", "Tests"), (data.SummaryInfo.Title, data.SummaryInfo.Author));
        }

        [Fact]
        public void ZoomWindow_Objects_MakesTheirLayoutCurrentAndFitsTheView()
        {
            var document = Application.DocumentManager.Open(CopyOfDrawing(), false);
            var data = document.Database;
            Application.SetSystemVariable("CVPORT", 2);
            using (var tran = data.TransactionManager.StartTransaction())
            {
                var line = Entities(tran, data, "Plan")[3];
                Commons3.ZoomWindow(data, tran, new ObjectIdCollection { line.ObjectId }, 2);
                Assert.Equal("Plan", LayoutManager.Current.CurrentLayout);
                Assert.Equal(1, Convert.ToInt32(Application.GetSystemVariable("CVPORT")));
                AssertView(document.Editor.GetCurrentView(), 30, 15, 5, 20);
            }
        }

        [Fact]
        public void ZoomWindow_Objects_RefusesABlockDefinitionAndADrawingNotOpen()
        {
            var document = Application.DocumentManager.Open(CopyOfDrawing(), false);
            var closed = ReadDrawing();
            using (var tran = document.Database.TransactionManager.StartTransaction())
            {
                var door = (BlockTableRecord)tran.GetObject(((BlockTable)tran.GetObject(document.Database.BlockTableId, OpenMode.ForRead))["Door"], OpenMode.ForRead);
                var ids = new ObjectIdCollection { door.Cast<ObjectId>().First() };
                Assert.Equal("Not available in model space.", Assert.Throws<Exception>(() => Commons3.ZoomWindow(document.Database, tran, ids)).Message);
            }
            using (var tran = closed.TransactionManager.StartTransaction())
            {
                var ids = new ObjectIdCollection { Entities(tran, closed, "Plan")[3].ObjectId };
                Assert.Equal("The drawing is not open in the editor.", Assert.Throws<Exception>(() => Commons3.ZoomWindow(closed, tran, ids)).Message);
            }
        }

        [Fact]
        public void ZoomWindow_Extents_FitsTheCurrentViewToGivenOrDrawingExtents()
        {
            var document = Application.DocumentManager.Open(CopyOfDrawing(), false);
            Commons3.ZoomWindow(null);
            AssertView(document.Editor.GetCurrentView(), 100, 25, 50, 200);
            Commons3.ZoomWindow(new Extents3d(new Point3d(10, 10, 0), new Point3d(30, 20, 0)), 0.5, document.Database);
            AssertView(document.Editor.GetCurrentView(), 20, 15, 20, 40);
        }

        [Fact]
        public void ZoomWindow_Viewport_ToExtentsListAndPoints_WithAndWithoutResize()
        {
            var data = ReadDrawing();
            using (var tran = data.TransactionManager.StartTransaction())
            {
                var viewport = Commons3.GetLayoutViewport("Plan", 2, data, tran);
                var extents = new List<Extents3d> { new Extents3d(new Point3d(0, 0, 0), new Point3d(100, 100, 0)), new Extents3d(new Point3d(300, 50, 0), new Point3d(400, 60, 0)) };
                Commons3.ZoomWindow(viewport, extents, null, true);
                Assert.Equal((0.25, 100, 25), (viewport.CustomScale, viewport.Width, viewport.Height));
                Assert.Equal((200, 50), (viewport.ViewCenter.X, viewport.ViewCenter.Y));
                Commons3.ZoomWindow(viewport, new Point3d(0, 0, 0), new Point3d(100, 100, 0));
                Assert.Equal((0.25, 100, 25), (viewport.CustomScale, viewport.Width, viewport.Height));
                Commons3.ZoomWindow(viewport, new Point3d(0, 0, 0), new Point3d(10, 100, 0), true);
                Assert.Equal((0.25, 2.5, 25), (viewport.CustomScale, viewport.Width, viewport.Height));
                Assert.Equal((5, 50), (viewport.ViewCenter.X, viewport.ViewCenter.Y));
                Assert.False(viewport.Locked);
            }
        }

        [Fact]
        public void ZoomWindow_ViewportRecordAndViewRecord()
        {
            var data = ReadDrawing();
            using (var tran = data.TransactionManager.StartTransaction())
            {
                var record = (ViewportTableRecord)tran.GetObject(((ViewportTable)tran.GetObject(data.ViewportTableId, OpenMode.ForRead))["*Active"], OpenMode.ForRead);
                new Commons3().ZoomExtentOnViewport(record, tran);
                AssertView(record, 100, 25, 50, 200);
                var view = new ViewTableRecord();
                Commons3.ZoomWindow(view, new Point3d(0, 0, 0), new Point3d(40, 20, 0), 2);
                AssertView(view, 20, 10, 10, 20);
            }
        }

        [Fact]
        public void ZoomExtentOnViewport_FirstViewportTakesLayoutExtents_OthersModelExtents()
        {
            var data = ReadDrawing();
            using (var tran = data.TransactionManager.StartTransaction())
            {
                var sheet = Commons3.GetLayoutViewport("Plan", 1, data, tran);
                Commons3.ZoomExtentOnViewport(sheet, tran);
                Assert.Equal((1, 148.5, 105), (sheet.CustomScale, sheet.ViewCenter.X, sheet.ViewCenter.Y));
                var viewport = Commons3.GetLayoutViewport("Plan", 2, data, tran);
                Commons3.ZoomExtentOnViewport(viewport, tran);
                Assert.Equal((0.5, 100, 25), (viewport.CustomScale, viewport.ViewCenter.X, viewport.ViewCenter.Y));
            }
        }

        [Fact]
        public void LayoutViewports_LeaveTheLayoutsOwnOut_AndMissingGivesNull()
        {
            var data = ReadDrawing();
            using (var tran = data.TransactionManager.StartTransaction())
            {
                var plan = Entities(tran, data, "Plan");
                Assert.Equal(new[] { plan[1], plan[2] }, Commons3.GetLayoutAllViewports(GetLayout(tran, data, "Plan"), data, tran));
                Assert.Same(plan[2], Commons3.GetLayoutViewport("Plan", 3, data, tran));
                Assert.Null(Commons3.GetLayoutViewport("Plan", 4, data, tran));
                Assert.Null(Commons3.GetLayoutViewport("Nothing here", 1, data, tran));
            }
        }

        [Fact]
        public void IsolateLayersInViewport_ThawsTheNamedAndFreezesAllOthers()
        {
            var data = ReadDrawing();
            using (var tran = data.TransactionManager.StartTransaction())
            {
                var viewport = Commons3.GetLayoutViewport("Plan", 2, data, tran);
                var drawing = new AcadDrawing(data, tran);
                Commons3.IsolateLayersInViewport(viewport, drawing, "Doors", "Nothing here");
                var frozen = drawing.Layers(OpenMode.ForRead).Cast<ObjectId>().Where(viewport.IsLayerFrozenInViewport);
                Assert.Equal(new[] { "0", "Walls", "Notes" }, frozen.Select(id => ((LayerTableRecord)tran.GetObject(id, OpenMode.ForRead)).Name));
            }
        }

        [Fact]
        public void Activate_WithAWrongPassword_LeavesEverythingLocked()
        {
            Commons3.Unlocked = false;
            Commons3.Activate("password");
            Commons3.Activate("");
            var data = ReadDrawing();
            Assert.False(Commons3.CopyLayout(data, data, "Plan", "Plan 2"));
            Commons3.set_DrawingCustomProperty(data, "Client", "Other");
            Assert.Null(Commons3.get_DrawingCustomProperty(data, "Client"));
            Assert.False(Commons3.Unlocked);
            using (var tran = data.TransactionManager.StartTransaction())
                Assert.Equal(3, ((DBDictionary)tran.GetObject(data.LayoutDictionaryId, OpenMode.ForRead)).Count);
        }
    }
}
