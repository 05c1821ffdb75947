using System;
using System.Collections.Generic;
using System.Linq;
using GC = Bricscad.ApplicationServices;
using AcApp = Bricscad.ApplicationServices.Application;
using GE = Teigha.DatabaseServices;
using TG = Teigha.Geometry;
using VB = Microsoft.VisualBasic.CompilerServices;

namespace BrimeBex
{
    public class Commons3
    {
        internal static bool Unlocked;
        public Commons3() { }
        public static void Activate(string Password)
        {
            if (VB.Operators.CompareString(Password, d.g.A(), false) != 0)
                return;
            Unlocked = true;
        }
        #region LAYOUTS

        /// <summary>
        /// Copies a layout from the source database into the destination database (the source may also be the destination database)
        /// </summary>
        public static bool CopyLayout(GE.Database sourcedata, GE.Database destdata, string layoutname, string destlayoutname = "")
        {
            bool result;
            if (!Unlocked)
                result = false;
            else
            {
                if (VB.Operators.CompareString(destlayoutname, d.g.a(), false) == 0)
                    destlayoutname = layoutname;
                using (GE.Transaction transaction = sourcedata.TransactionManager.StartTransaction())
                {
                    var laydict = (GE.DBDictionary)transaction.GetObject(sourcedata.LayoutDictionaryId, GE.OpenMode.ForRead);
                    if (laydict.Contains(layoutname))
                    {
                        using (GE.Transaction transaction2 = destdata.TransactionManager.StartTransaction())
                        {
                            var laydict2 = (GE.DBDictionary)transaction2.GetObject(destdata.LayoutDictionaryId, GE.OpenMode.ForWrite);
                            if (laydict2.Contains(destlayoutname))
                                throw new Exception(d.g.B() + destlayoutname);
                            var tbl = (GE.BlockTable)transaction2.GetObject(destdata.BlockTableId, GE.OpenMode.ForWrite);
                            var objectId = laydict.GetAt(layoutname);
                            GE.Layout layout = (GE.Layout)objectId.GetObject(GE.OpenMode.ForRead);
                            GE.BlockTableRecord blockTableRecord;
                            // When source and destination are the same database, the record is
                            // read through the destination transaction and cloned in place;
                            // otherwise it is cloned across databases with duplicate records
                            // ignored.
                            if (sourcedata == destdata)
                            {
                                blockTableRecord = (GE.BlockTableRecord)transaction2.GetObject(layout.BlockTableRecordId, GE.OpenMode.ForRead);
                            }
                            else
                            {
                                blockTableRecord = (GE.BlockTableRecord)transaction.GetObject(layout.BlockTableRecordId, GE.OpenMode.ForRead);
                            }
                            GE.ObjectIdCollection objectIdCollection = new GE.ObjectIdCollection();
                            foreach (GE.ObjectId objectId2 in blockTableRecord)
                            {
                                objectIdCollection.Add(objectId2);
                            }
                            // The layout block is created under a fixed name taken from the
                            // helper; the database's layout handling is left to give it its actual
                            // paper-space name when the layout is added.
                            using (GE.BlockTableRecord blockTableRecord2 = new GE.BlockTableRecord())
                            {
                                blockTableRecord2.Name = d.g.b();
                                tbl.Add(blockTableRecord2);
                                transaction2.AddNewlyCreatedDBObject(blockTableRecord2, true);
                                if (sourcedata == destdata)
                                {
                                    sourcedata.DeepCloneObjects(objectIdCollection, blockTableRecord2.ObjectId, new GE.IdMapping(), false);
                                }
                                else
                                {
                                    sourcedata.WblockCloneObjects(objectIdCollection, blockTableRecord2.ObjectId, new GE.IdMapping(), GE.DuplicateRecordCloning.Ignore, false);
                                }
                                using (GE.Layout layout2 = new GE.Layout())
                                {
                                    layout2.LayoutName = destlayoutname;
                                    layout2.AddToLayoutDictionary(destdata, blockTableRecord2.ObjectId);
                                    transaction2.AddNewlyCreatedDBObject(layout2, true);
                                    // CopyFrom also copies the source layout name, so the
                                    // destination name is set again afterwards.
                                    layout2.CopyFrom(layout);
                                    layout2.LayoutName = destlayoutname;
                                    layout2.AnnoAllVisible = layout.AnnoAllVisible;
                                    var plotsDict = (GE.DBDictionary)transaction2.GetObject(destdata.PlotSettingsDictionaryId, GE.OpenMode.ForRead);
                                    // A named page setup missing from the destination is created
                                    // there and filled from the source setup of the same name.
                                    if (VB.Operators.CompareString(layout2.PlotSettingsName, d.g.a(), false) != 0 && !plotsDict.Contains(layout2.PlotSettingsName))
                                    {
                                        plotsDict.UpgradeOpen();
                                        using (GE.PlotSettings plotSettings = new GE.PlotSettings(layout2.ModelType))
                                        {
                                            plotSettings.PlotSettingsName = layout2.PlotSettingsName;
                                            plotSettings.AddToPlotSettingsDictionary(destdata);
                                            transaction2.AddNewlyCreatedDBObject(plotSettings, true);
                                            objectId = ((GE.DBDictionary)transaction.GetObject(sourcedata.PlotSettingsDictionaryId, GE.OpenMode.ForRead)).GetAt(layout2.PlotSettingsName);
                                            GE.PlotSettings plotSettings2 = (GE.PlotSettings)objectId.GetObject(GE.OpenMode.ForRead);
                                            plotSettings.CopyFrom(plotSettings2);
                                        }
                                    }
                                }
                            }
                            transaction2.Commit();
                        }
                        result = true;
                    }
                    else
                        result = false;
                    // The source transaction is committed only when it is also the destination; in
                    // the cross-database case it only read.
                    if (sourcedata == destdata)
                        transaction.Commit();
                    else
                        transaction.Abort();
                }
            }
            return result;
        }
        #endregion
        #region ZOOMING
        /// <summary>
        /// Zooms the active view to the joined extents of the given entities; the first entity
        /// decides the layout that becomes current, and it must lie on a layout block or an
        /// exception is thrown.
        /// </summary>
        public static void ZoomWindow(GE.Database data, GE.Transaction tran, GE.ObjectIdCollection objIDs, double Scale = 1.0)
        {
            if (!Unlocked || objIDs.Count == 0)
                return;
            // A scale of zero would divide by zero further down, so it falls back to 1.
            if (Scale == 0.0)
                Scale = 1.0;
            GE.Extents3d extents = default;
            bool b_initial = false;
            foreach (object arg in objIDs)
            {
                GE.ObjectId entId = arg is GE.ObjectId ? (GE.ObjectId)arg : default;
                var entOj = (GE.Entity)tran.GetObject(entId, GE.OpenMode.ForRead);
                // Entities without geometric extents throw here; they are skipped so the rest can
                // still add to the box.
                try
                {
                    if (b_initial)
                    {
                        extents.AddExtents(entOj.GeometricExtents);
                    }
                    else
                    {
                        extents = entOj.GeometricExtents;
                        b_initial = true;
                    }
                }
                catch (Exception ex)
                {
                    VB.ProjectData.SetProjectError(ex);
                    VB.ProjectData.ClearProjectError();
                }
            }
            var entity = (GE.Entity)tran.GetObject(objIDs[0], GE.OpenMode.ForRead);
            var document = new AcadDrawing(data, tran).Document;
            if (document == null)
                throw new Exception(d.g.C());
            // The drawing that owns the database is made active and its database the working one,
            // because the current view and layout switching below act on the active document.
            if (GC.Application.DocumentManager.MdiActiveDocument != document)
            {
                GC.Application.DocumentManager.MdiActiveDocument = document;
            }
            GE.HostApplicationServices.WorkingDatabase = document.Database;
            var blockTableRecord = (GE.BlockTableRecord)tran.GetObject(entity.BlockId, GE.OpenMode.ForRead);
            using (document.LockDocument())
            {
                if (blockTableRecord.IsLayout)
                {
                    var layout = (GE.Layout)tran.GetObject(blockTableRecord.LayoutId, GE.OpenMode.ForRead);
                    GE.LayoutManager.Current.CurrentLayout = layout.LayoutName;
                    // The system variable is lowered to 1 (paper space) when it is above 1, inside
                    // a floating viewport, before zooming the layout.
                    if (VB.Operators.ConditionalCompareObjectGreater(AcApp.GetSystemVariable(d.g.c()), 1, false))
                    {
                        AcApp.SetSystemVariable(d.g.c(), 1);
                    }
                }
                else
                {
                    throw new Exception(d.g.D());
                }
                ZoomWindow(extents, Scale, data);
            }
        }
        /// <summary>
        /// A null extent zooms to the database extents; a null database uses the active document,
        /// and if none can be found the call returns without doing anything.
        /// </summary>
        public static void ZoomWindow(GE.Extents3d? ext, double Scale = 1.0, GE.Database data = null)
        {
            if (!Unlocked)
                return;
            try
            {
                if (data == null)
                {
                    data = AcApp.DocumentManager.MdiActiveDocument.Database;
                }
            }
            catch (Exception ex)
            {
                VB.ProjectData.SetProjectError(ex);
                VB.ProjectData.ClearProjectError();
            }
            if (data == null)
                return;
            // The document is found through the top transaction of the database, which may be null
            // when the caller has none open.
            var document = new AcadDrawing(data, data.TransactionManager.TopTransaction).Document;
            if (document == null)
                return;
            var vp = document.Editor.GetCurrentView();
            TG.Point3d max, min;
            if (!ext.HasValue)
            {
                max = data.Extmax;
                min = data.Extmin;
            }
            else
            {
                max = ext.Value.MaxPoint;
                min = ext.Value.MinPoint;
            }
            ZoomWindow(vp, min, max, Scale);
            document.Editor.SetCurrentView(vp);
        }
        /// <summary>
        /// An empty list leaves every bound at zero, and the window then has zero height.
        /// </summary>
        public static void ZoomWindow(GE.Viewport vp, List<GE.Extents3d> arExtents, TG.Matrix3d? BlockRefTransform = default(TG.Matrix3d?), bool resizetofit = false)
        {
            double minX = 0.0;
            double minY = 0.0;
            double minZ = 0.0;
            double maxX = 0.0;
            double maxY = 0.0;
            double maxZ = 0.0;
            int num = 0;
            // Extents are taken into the viewport's display coordinates, and with a block
            // reference transform its matrix is applied first, so extents in block space also land
            // in display space.
            TG.Matrix3d matrix3d = WCS2DCSMatrix(vp.ViewDirection, vp.ViewTarget, vp.TwistAngle);
            if (BlockRefTransform.HasValue)
            {
                matrix3d = matrix3d.PostMultiplyBy(BlockRefTransform.Value);
            }
            foreach (GE.Extents3d extents in arExtents)
            {
                GE.Extents3d e = extents;
                // Each extent is transformed as a box, and the union is then gathered axis by
                // axis; the first extent sets the start values so the zero initialisers never
                // count.
                if (matrix3d != default(TG.Matrix3d))
                {
                    e.TransformBy(matrix3d);
                }
                TG.Point3d point3d = e.MinPoint;
                TG.Point3d point3d2 = e.MaxPoint;
                if (num == 0)
                {
                    minX = point3d.X;
                    minY = point3d.Y;
                    minZ = point3d.Z;
                    maxX = point3d2.X;
                    maxY = point3d2.Y;
                    maxZ = point3d2.Z;
                }
                else
                {
                    minX = Math.Min(minX, point3d.X);
                    minY = Math.Min(minY, point3d.Y);
                    minZ = Math.Min(minZ, point3d.Z);
                    maxX = Math.Max(maxX, point3d2.X);
                    maxY = Math.Max(maxY, point3d2.Y);
                    maxZ = Math.Max(maxZ, point3d2.Z);
                }
                num = checked(num + 1);
            }
            var p3d = new TG.Point3d(minX, minY, minZ);
            var p3d2 = new TG.Point3d(maxX, maxY, maxZ);
            ApplyWindowToViewport(vp, p3d, p3d2, resizetofit);
        }
        /// <summary>
        /// Points are taken as world coordinates unless ucs_alreadyConverted says they are already
        /// in display coordinates.
        /// </summary>
        public static void ZoomWindow(GE.Viewport vp, TG.Point3d minP, TG.Point3d maxP, bool resizetofit = false, bool ucs_alreadyConverted = false)
        {
            if (ucs_alreadyConverted==false)
            {
                ConvertToViewExtents(ref minP, ref maxP, vp.ViewDirection, vp.ViewTarget, vp.TwistAngle);
            }
            ApplyWindowToViewport(vp, minP, maxP, resizetofit);
        }

        private static void ApplyWindowToViewport(GE.Viewport vp, TG.Point3d minP, TG.Point3d maxP, bool resizetofit = false)
        {
            vp.UpgradeOpen();
            double dWorldHeight = maxP.Y - minP.Y;
            double dWorldWidth;
            // The scale is viewport paper height over model height; for a viewport 100 high
            // showing a model height of 400, scaleWH is 0.25.
            double scaleWH = vp.Height / dWorldHeight;
            // This gives the model width that the viewport would show at the height-based scale;
            // if the content is wider, width decides the scale instead.
            dWorldWidth = dWorldHeight / vp.Height * vp.Width;
            // When width governs, the scale becomes paper width over model width, and resizetofit
            // changes the viewport height to match the content's aspect ratio.
            if (dWorldWidth < maxP.X - minP.X)
            {
                dWorldWidth = maxP.X - minP.X;
                scaleWH = vp.Width / dWorldWidth;
                if (resizetofit)
                {
                    vp.Height = dWorldHeight * scaleWH;
                }
            }
            else
            {
                // When height governs, the scale from height stays, and resizetofit narrows or
                // widens the viewport so its width matches the content.
                dWorldWidth = maxP.X - minP.X;
                if (resizetofit)
                {
                    vp.Width = dWorldWidth * scaleWH;
                }
            }
            bool locked = vp.Locked;
            // The viewport is unlocked before its scale and centre are set, and locked again as
            // it was afterwards.
            vp.Locked = false;
            vp.CustomScale = scaleWH;
            // The view centre is the midpoint of the window in display coordinates.
            vp.ViewCenter = new TG.Point2d(minP.X * 0.5 + maxP.X * 0.5, minP.Y * 0.5 + maxP.Y * 0.5);
            vp.Locked = locked;
        }
        /// <summary>
        /// Builds the world-to-display matrix from a view direction, target and twist by inverting
        /// the display-to-world chain of plane, displacement to the target and rotation by minus
        /// the twist.
        /// </summary>
        public static TG.Matrix3d WCS2DCSMatrix(TG.Vector3d ViewDir, TG.Point3d Target, double ViewTwist)
        {
            var matrix3d = TG.Matrix3d.PlaneToWorld(ViewDir);
            matrix3d = TG.Matrix3d.Displacement(Target - TG.Point3d.Origin) * matrix3d;
            matrix3d = TG.Matrix3d.Rotation(-ViewTwist, ViewDir, Target) * matrix3d;
            matrix3d = matrix3d.Inverse();
            return matrix3d;
        }
        private static void ConvertToViewExtents(ref TG.Point3d minP, ref TG.Point3d maxP, TG.Vector3d viewDir, TG.Point3d viewTarget, double viewTwist, TG.Matrix3d? WorldToDCS = null)
        {
            TG.Matrix3d matrix3d;
            if (!WorldToDCS.HasValue)
            {
                matrix3d = WCS2DCSMatrix(viewDir, viewTarget, viewTwist);
            }
            else
            {
                matrix3d = WorldToDCS.Value;
            }
            var point3d = new TG.Point3d(minP.X, maxP.Y, minP.Z);
            var point3d2 = new TG.Point3d(maxP.X, minP.Y, minP.Z);
            var point3d3 = new TG.Point3d(maxP.X, maxP.Y, minP.Z);
            var point3d4 = new TG.Point3d(minP.X, maxP.Y, maxP.Z);
            var point3d5 = new TG.Point3d(maxP.X, minP.Y, maxP.Z);
            var point3d6 = new TG.Point3d(minP.X, minP.Y, maxP.Z);
            maxP = maxP.TransformBy(matrix3d);
            minP = minP.TransformBy(matrix3d);
            point3d = point3d.TransformBy(matrix3d);
            point3d2 = point3d2.TransformBy(matrix3d);
            point3d3 = point3d3.TransformBy(matrix3d);
            point3d4 = point3d4.TransformBy(matrix3d);
            point3d5 = point3d5.TransformBy(matrix3d);
            point3d6 = point3d6.TransformBy(matrix3d);
            // The box is rebuilt from all eight transformed corners because a rotated or tilted
            // view can make any corner the extreme one; transforming only min and max would
            // undersize the window.
            maxP = new TG.Point3d(

                new double[]
                {
                        maxP.X,
                        minP.X,
                        point3d.X,
                        point3d2.X,
                        point3d3.X,
                        point3d4.X,
                        point3d5.X,
                        point3d6.X
                }.Max(),

                new double[]
                {
                    maxP.Y,
                    minP.Y,
                    point3d.Y,
                    point3d2.Y,
                    point3d3.Y,
                    point3d4.Y,
                    point3d5.Y,
                    point3d6.Y
                }.Max(),

                new double[]
                {
                    maxP.Z,
                    minP.Z,
                    point3d.Z,
                    point3d2.Z,
                    point3d3.Z,
                    point3d4.Z,
                    point3d5.Z,
                    point3d6.Z
                }.Max()
                );
            // maxP was already overwritten above, so this minimum set mixes the new maximum with
            // the transformed corners; minP itself still holds its transformed value here.
            minP = new TG.Point3d(

                new double[]
                {
                    maxP.X,
                    minP.X,
                    point3d.X,
                    point3d2.X,
                    point3d3.X,
                    point3d4.X,
                    point3d5.X,
                    point3d6.X
                }.Min(),

                new double[]
                {
                    maxP.Y,
                    minP.Y,
                    point3d.Y,
                    point3d2.Y,
                    point3d3.Y,
                    point3d4.Y,
                    point3d5.Y,
                    point3d6.Y
                }.Min(),

                new double[]
                {
                    maxP.Z,
                    minP.Z,
                    point3d.Z,
                    point3d2.Z,
                    point3d3.Z,
                    point3d4.Z,
                    point3d5.Z,
                    point3d6.Z
                }.Min()
                );
            // A flat extent on any axis is widened by one unit each way, so a single point or a
            // line seen edge-on still yields a window of nonzero size, for example a width of 0
            // becomes 2.
            if (maxP.X - minP.X < 1E-05)
            {
                maxP = maxP.Add(new TG.Vector3d(1.0, 0.0, 0.0));
                minP = minP.Add(new TG.Vector3d(-1.0, 0.0, 0.0));
            }
            if (maxP.Y - minP.Y < 1E-05)
            {
                maxP = maxP.Add(new TG.Vector3d(0.0, 1.0, 0.0));
                minP = minP.Add(new TG.Vector3d(0.0, -1.0, 0.0));
            }
            if (maxP.Z - minP.Z < 1E-05)
            {
                maxP = maxP.Add(new TG.Vector3d(0.0, 0.0, 1.0));
                minP = minP.Add(new TG.Vector3d(0.0, 0.0, -1.0));
            }
        }
        /// <summary>
        /// Unlike the viewport overload, this one sizes the view to the window exactly, with no
        /// aspect ratio fitting.
        /// </summary>
        public static void ZoomWindow(GE.ViewportTableRecord vp, TG.Point3d minP, TG.Point3d maxP)
        {
            ConvertToViewExtents(ref minP, ref maxP, vp.ViewDirection, vp.Target, vp.ViewTwist);
            vp.UpgradeOpen();
            double height = maxP.Y - minP.Y;
            double width = maxP.X - minP.X;
            vp.Height = height;
            vp.Width = width;
            vp.CenterPoint = new TG.Point2d(minP.X * 0.5 + maxP.X * 0.5, minP.Y * 0.5 + maxP.Y * 0.5);
        }
        /// <summary>
        /// The window is divided by scale, so a scale of 2 shows half the height and width around
        /// the same centre, zooming in; a scale of zero gives infinite sizes.
        /// </summary>
        public static void ZoomWindow(GE.ViewTableRecord vp, TG.Point3d minP, TG.Point3d maxP, double scale = 1.0)
        {
            ConvertToViewExtents(ref minP, ref maxP, vp.ViewDirection, vp.Target, vp.ViewTwist);
            try
            {
                vp.UpgradeOpen();
            }
            catch (Exception ex)
            {
                VB.ProjectData.SetProjectError(ex);
                VB.ProjectData.ClearProjectError();
            }
            double height = (maxP.Y - minP.Y) / scale;
            double width = (maxP.X - minP.X) / scale;
            vp.CenterPoint = new TG.Point2d(minP.X * 0.5 + maxP.X * 0.5, minP.Y * 0.5 + maxP.Y * 0.5);
            vp.Height = height;
            vp.Width = width;
        }
        public void ZoomExtentOnViewport(GE.ViewportTableRecord vp, GE.Transaction tran, GE.Entity ZoomToObj = null)
        {
            GE.Database database = vp.Database;
            TG.Point3d minP, maxP;
            if (ZoomToObj != null)
            {
                GE.Extents3d geometricExtents = ZoomToObj.GeometricExtents;
                minP = geometricExtents.MinPoint;
                maxP = geometricExtents.MaxPoint;
            }
            else
            {
                maxP = database.Extmax;
                minP = database.Extmin;
            }
            ZoomWindow(vp, minP, maxP);
        }
        /// <summary>
        /// Without an object, the loop looks for the layout that owns the viewport, and viewport
        /// number 1 is zoomed to that layout's extents while other viewports are zoomed to the
        /// model extents.
        /// </summary>
        public static void ZoomExtentOnViewport(GE.Viewport vp, GE.Transaction tran, GE.Entity ZoomToObj = null, bool resizetofit = false)
        {
            GE.Database database = vp.Database;
            GE.Layout layout = null;
            var currentDrawing = new AcadDrawing(database, tran);
            if (ZoomToObj == null)
            {
                foreach (System.Collections.DictionaryEntry entry in currentDrawing.Layouts(GE.OpenMode.ForRead))
                {
                    object obj3 = entry.Value;
                    GE.ObjectId objectId;
                    if (obj3 == null)
                    {
                        objectId = default;
                    }
                    else
                    {
                        objectId = (GE.ObjectId)obj3;
                    }
                    layout = (GE.Layout)tran.GetObject(objectId, GE.OpenMode.ForRead);
                    // If no layout matches, the last layout visited is used.
                    if (layout.BlockTableRecordId == vp.BlockId)
                    {
                        break;
                    }
                }
            }
            int number = vp.Number;
            TG.Point3d maxP, minP;
            if (ZoomToObj != null)
            {
                GE.Extents3d geometricExtents = ZoomToObj.GeometricExtents;
                minP = geometricExtents.MinPoint;
                maxP = geometricExtents.MaxPoint;
            }
            else if (number == 1)
            {
                GE.Extents3d extents = layout.Extents;
                minP = extents.MinPoint;
                maxP = extents.MaxPoint;
            }
            else
            {
                maxP = database.Extmax;
                minP = database.Extmin;
            }
            ZoomWindow(vp, minP, maxP, resizetofit);
        }
        #endregion
        #region VIEWPORTS
        /// <summary>
        /// The first viewport found on the layout is skipped and only the others are returned; any
        /// error stops the scan and returns what was collected so far.
        /// </summary>
        public static List<GE.Viewport> GetLayoutAllViewports(GE.Layout layout, GE.Database data, GE.Transaction tran)
        {
            bool firstSkipped = false;
            List<GE.Viewport> viewports = new List<GE.Viewport>();
            GE.Viewport viewport;
            try
            {
                foreach (GE.ObjectId objId in data.GetViewports(true))
                {
                    viewport = (GE.Viewport)tran.GetObject(objId, GE.OpenMode.ForRead);
                    if (viewport.BlockId == layout.BlockTableRecordId)
                    {
                        if (firstSkipped)
                        {
                            viewports.Add(viewport);
                        }
                        else
                        {
                            firstSkipped = true;
                        }
                    }
                    viewport = null;
                }
            }
            catch (Exception ex)
            {
                VB.ProjectData.SetProjectError(ex);
                VB.ProjectData.ClearProjectError();
            }
            return viewports;
        }
        /// <summary>
        /// Returns the CVPORT-th viewport on the named layout counting from 1, or null when the
        /// layout or the position does not exist.
        /// </summary>
        public static GE.Viewport GetLayoutViewport(string layoutname, int CVPORT, GE.Database data, GE.Transaction tran)
        {
            int num = default;
            GE.Viewport viewport;
            var layoutDict = (GE.DBDictionary)tran.GetObject(data.LayoutDictionaryId, GE.OpenMode.ForRead);
            try
            {
                var layout = (GE.Layout)tran.GetObject(layoutDict.GetAt(layoutname), GE.OpenMode.ForRead);
                try
                {
                    foreach (GE.ObjectId objId in data.GetViewports(true))
                    {
                        viewport = (GE.Viewport)tran.GetObject(objId, GE.OpenMode.ForRead);
                        if (viewport.BlockId == layout.BlockTableRecordId)
                        {
                            num = checked(num + 1);
                            if (num == CVPORT)
                            {
                                return viewport;
                            }
                        }
                    }
                }
                catch (Exception ex)
                {
                    VB.ProjectData.SetProjectError(ex);
                    VB.ProjectData.ClearProjectError();
                }
            }
            catch (Exception ex3)
            {
                VB.ProjectData.SetProjectError(ex3);
                VB.ProjectData.ClearProjectError();
            }
            viewport = null;
            return viewport;
        }
        #endregion
        #region LAYERS
        /// <summary>
        /// Layers named here are thawed in the viewport and all others frozen; names that cannot be
        /// found are skipped, so they are frozen with the rest.
        /// </summary>
        public static void IsolateLayersInViewport(GE.Viewport viewport, AcadDrawing mDwg, params string[] layers)
        {
            GE.ObjectIdCollection objectIdCollection = new GE.ObjectIdCollection();
            GE.ObjectIdCollection objectIdCollection2 = new GE.ObjectIdCollection();
            GE.ObjectId objectId;
            foreach (string layername in layers)
            {
                try
                {
                    objectId = mDwg.Layers(GE.OpenMode.ForRead)[layername];
                    objectIdCollection.Add(objectId);
                }
                catch (Exception ex)
                {
                    VB.ProjectData.SetProjectError(ex);
                    VB.ProjectData.ClearProjectError();
                }
            }
            viewport.ThawLayersInViewport(objectIdCollection.GetEnumerator());
            foreach (GE.ObjectId objectId2 in mDwg.Layers(GE.OpenMode.ForRead))
            {
                if (!objectIdCollection.Contains(objectId2))
                {
                    objectIdCollection2.Add(objectId2);
                }
            }
            viewport.FreezeLayersInViewport(objectIdCollection2.GetEnumerator());
        }

        [System.Runtime.CompilerServices.SpecialName]
        public static string get_DrawingCustomProperty(GE.Database data, string cName)
        {
            string result;
            if (!Unlocked)
                result = null;
            else
            {
                cName = cName.ToUpper();
                var enumerator = data.SummaryInfo.CustomProperties;
                enumerator.Reset();
                result = null;
                while (enumerator.MoveNext())
                {
                    var key = VB.Conversions.ToString(enumerator.Key);
                    var value = VB.Conversions.ToString(enumerator.Value);
                    if (VB.Operators.CompareString(key.ToUpper(), cName, false) == 0)
                    {
                        result = value;
                        break;
                    }
                }
            }
            return result;
        }

        [System.Runtime.CompilerServices.SpecialName]
        public static void set_DrawingCustomProperty(GE.Database data, string cName, string value)
        {
            if (!Unlocked)
            {
                return;
            }
            GE.Transaction transaction = data.TransactionManager.StartTransaction();
            using (transaction)
            {
                try
                {
                    var databaseSummaryInfoBuilder = new GE.DatabaseSummaryInfoBuilder();
                    cName = cName.ToUpper();
                    GE.DatabaseSummaryInfo summaryInfo = data.SummaryInfo;
                    databaseSummaryInfoBuilder.Author = summaryInfo.Author;
                    databaseSummaryInfoBuilder.Comments = summaryInfo.Comments;
                    databaseSummaryInfoBuilder.HyperlinkBase = summaryInfo.HyperlinkBase;
                    databaseSummaryInfoBuilder.Keywords = summaryInfo.Keywords;
                    databaseSummaryInfoBuilder.LastSavedBy = summaryInfo.LastSavedBy;
                    databaseSummaryInfoBuilder.RevisionNumber = summaryInfo.RevisionNumber;
                    databaseSummaryInfoBuilder.Subject = summaryInfo.Subject;
                    databaseSummaryInfoBuilder.Title = summaryInfo.Title;
                    var enumerator = data.SummaryInfo.CustomProperties;
                    enumerator.Reset();
                    bool found = false;
                    while (enumerator.MoveNext())
                    {
                        var key = VB.Conversions.ToString(enumerator.Key);
                        var value2 = VB.Conversions.ToString(enumerator.Value);
                        if (VB.Operators.CompareString(key.ToUpper(), cName, false) == 0)
                        {
                            if (value != null)
                            {
                                databaseSummaryInfoBuilder.CustomPropertyTable.Add(key, value);
                            }
                            found = true;
                        }
                        else
                        {
                            databaseSummaryInfoBuilder.CustomPropertyTable.Add(key, value2);
                        }
                    }
                    // A new property is stored under the upper-cased name, even when value is
                    // null.
                    if (!found)
                    {
                        databaseSummaryInfoBuilder.CustomPropertyTable.Add(cName, value);
                    }
                    data.SummaryInfo = databaseSummaryInfoBuilder.ToDatabaseSummaryInfo();
                }
                catch (Exception ex)
                {
                    VB.ProjectData.SetProjectError(ex);
                    VB.ProjectData.ClearProjectError();
                }
                // The transaction commits even when rebuilding failed, in which case the summary
                // info is unchanged.
                transaction.Commit();
            }
        }
        #endregion
    }
}
