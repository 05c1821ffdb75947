Imports System.Runtime.CompilerServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports BrimeBex

''' <summary>
''' AttData and BrefData on Drawings/Blocks.dwg: in model space Title (40: NUMBER, NAME, NAME, an
''' MText NOTE and a FILE field) on Walls, the dynamic Desk (50, anonymous *U1) on the locked
''' Notes, a multileader with the block Label (52) and Plain (53); on the layout Sheet a Title
''' (60) whose attributes do not match its definition.
''' </summary>
Public Class BrimeBexTests
    Implements IDisposable

    ReadOnly files As New List(Of String)

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseDocuments()
        files.ForEach(AddressOf IO.File.Delete)
    End Sub

    Shared Sub CloseDocuments()
        For Each doc As Autodesk.AutoCAD.ApplicationServices.Document In Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.Cast(Of Object).ToList()
            Autodesk.AutoCAD.ApplicationServices.DocumentExtension.CloseAndDiscard(doc)
        Next
    End Sub

    ''' <summary>Makes the folder with two copies of Blocks.dwg in it, A.dwg and B.dwg.</summary>
    Shared Function CopiesIn(folder As String) As String()
        IO.Directory.CreateDirectory(folder)
        Dim paths = {"A.dwg", "B.dwg"}.Select(Function(n) IO.Path.Combine(folder, n)).ToArray()
        For Each path In paths
            IO.File.Copy(TestDrawing("Blocks.dwg"), path)
        Next
        Return paths
    End Function

    ''' <summary>A copy of a test drawing (Drawings here, or the C# tests' Sheets.dwg) in the temp folder.</summary>
    Shared Function TestDrawing(name As String, <CallerFilePath> Optional here As String = "") As String
        Return IO.Path.Combine(IO.Path.GetDirectoryName(here), If(name = "Sheets.dwg", "../CsTests/Drawings", "Drawings"), name)
    End Function

    Function CopyOf(name As String) As String
        Dim path = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString() & ".dwg")
        IO.File.Copy(TestDrawing(name), path)
        files.Add(path)
        Return path
    End Function

    Shared Function Read(path As String) As Database
        Dim db As New Database(False, True)
        db.ReadDwgFile(path, FileOpenMode.OpenForReadAndAllShare, False, "")
        Return db
    End Function

    Shared Function Bref(dwg As AcadDrawing, handle As String) As AcadBlockReference
        Return New AcadBlockReference(DirectCast(Commons2.Handent(handle, dwg), BlockReference), dwg)
    End Function

    ''' <summary>The row of a block reference, read as the sheet reads it.</summary>
    Shared Function Row(dwg As AcadDrawing, handle As String, Optional noSync As Boolean = True) As BrefData
        Dim abref = Bref(dwg, handle)
        Return New BrefData(New BdefData(dwg.Database.Filename, abref.BlockReference.Name, abref.EffectiveName()), abref, noSync)
    End Function

    Shared Function Values(atts As IEnumerable(Of AttData)) As String()
        Return atts.Select(Function(a) a.TagFull() & "=" & a.Value).ToArray()
    End Function

    <Fact>
    Sub BrefDataReadsAttributesPositionsAndDynamicProperties()
        Dim path = CopyOf("Blocks.dwg")
        Dim db = Read(path)
        Using tr = db.TransactionManager.StartTransaction()
            Dim dwg As New AcadDrawing(db, tr)
            Dim title = Row(dwg, "40")
            Assert.Equal({"~*POSITION X=10", "~*POSITION Y=20", "~*POSITION Z=0", "NUMBER=A-101", "NAME=Ann", "NAME [2]=Bob",
                          "NOTE=Line one" & vbCrLf & "Line two", "FILE=" & IO.Path.GetFileName(path)}, Values(title.attDatas))
            Assert.Equal({"Drawing number", "Name", "Second name", "Note", "File"}, title.attDatas.Skip(3).Select(Function(a) a.prompt))
            Assert.True(title.attDatas(6).isMultilines)
            Assert.True(title.attDatas(7).hasFields)
            Assert.Equal(("Layout[Model]", 0, "Walls"), (title.layout, title.layoutTab, title.layer))

            Dim desk = Row(dwg, "50")
            Assert.Equal(("*U1", "Desk"), (desk.BlockName, desk.EffectiveName))
            Assert.Equal({"~*POSITION X=100", "~*POSITION Y=0", "~*POSITION Z=0", "TAG=D-1", "~*WIDTH=1600", "~*ANGLE=90", "~*VISIBILITY=Closed"}, Values(desk.attDatas))
            Assert.Equal({1200.0, 1600.0}, desk.attDatas(4).AllowedValues.Cast(Of Double))
            Assert.Equal({"Open", "Closed"}, desk.attDatas(6).AllowedValues.Cast(Of String))
            Assert.True(desk.attDatas(5).IsPositionOrDynProp AndAlso Not desk.attDatas(3).IsPositionOrDynProp)

            Dim onSheet = Row(dwg, "60")
            Assert.Equal(("Layout[Sheet]", 1), (onSheet.layout, onSheet.layoutTab))
            Dim plain = Row(dwg, "53")
            Assert.Equal(("Layout[Model]", 0), (plain.layout, plain.layoutTab))
        End Using
    End Sub

    <Fact>
    Sub SyncReadsTheAttributesAsTheDefinitionHasThemKeepingValuesAndFields()
        Dim path = CopyOf("Blocks.dwg")
        Dim db = Read(path)
        Using tr = db.TransactionManager.StartTransaction()
            Dim onSheet = Row(New AcadDrawing(db, tr), "60", False)
            Assert.Equal({"NAME=Cy", "NUMBER=ACME"}, Values(onSheet.attDatas.Skip(3)))
            Assert.Equal({"NUMBER=ACME", "NAME=Cy", "NAME [2]=", "NOTE=", "FILE=" & IO.Path.GetFileName(path)}, Values(onSheet.attDatasSynced.Skip(3)))
            Assert.True(onSheet.attDatasSynced(3).hasFields)
            Assert.Same(onSheet.attDatas(0), onSheet.attDatasSynced(0))
        End Using
    End Sub

    <Fact>
    Sub EditsAreUndoneOrAppliedToTheDrawing()
        Dim path = CopyOf("Blocks.dwg")
        Dim db = Read(path)
        Using tr = db.TransactionManager.StartTransaction()
            Dim dwg As New AcadDrawing(db, tr)
            Dim title = Row(dwg, "40")
            Dim number = title.attDatas(3), note = title.attDatas(6), file = title.attDatas(7), x = title.attDatas(0)
            number.SetValue("A-102", Nothing)
            Assert.True(number.IsModified)
            number.SetValue(Nothing, Nothing)
            Assert.Equal((False, "A-101"), (number.IsModified, number.Value))
            Dim cell As New DataGridViewTextBoxCell()
            number.LoadToCell(cell, New DataGridViewCellStyle())
            cell.Value = "A-102"
            number.LoadFromCell(cell)
            Assert.Equal((True, "A-102"), (number.IsModified, number.Value))
            Assert.Same(number, cell.Tag)
            note.SetValue("One" & vbCrLf & "Two", Nothing)
            file.SetValue("%<\AcVar Title>%", Nothing)
            x.SetValue("15", Nothing)
            Dim unlock As New UnlockLayer()
            For Each att In {number, note, file, x}
                att.Apply(att, dwg, unlock, Bref(dwg, "40"))
                Assert.False(att.IsModified)
            Next
            Assert.Equal(("A-102", "Blocks", True), (CStr(cell.Value), file.Value, file.hasFields))

            Dim desk = Row(dwg, "50")
            Dim width = desk.attDatas(4), angle = desk.attDatas(5), tag = desk.attDatas(3)
            width.SetValue("1200", Nothing)
            angle.SetValue("45", Nothing)
            tag.SetValue("D-2", Nothing)
            unlock.Unlock(Bref(dwg, "50").BlockReference, tr)
            ' A width that the block does not allow is not written and stays pending.
            width.SetValue("1300", Nothing)
            Assert.Throws(Of ArgumentException)(Sub() width.Apply(width, dwg, unlock, Bref(dwg, "50")))
            Assert.True(width.IsModified)
            width.SetValue("1200", Nothing)
            For Each att In {width, angle, tag}
                att.Apply(att, dwg, unlock, Bref(dwg, "50"))
            Next
            unlock.Relock()
            tr.Commit()
        End Using
        db.SaveAs(path, DwgVersion.Current)

        db = Read(path)
        Using tr = db.TransactionManager.StartTransaction()
            Dim dwg As New AcadDrawing(db, tr)
            Assert.Equal({"~*POSITION X=15", "~*POSITION Y=20", "~*POSITION Z=0", "NUMBER=A-102", "NAME=Ann", "NAME [2]=Bob", "NOTE=One" & vbCrLf & "Two", "FILE=Blocks"}, Values(Row(dwg, "40").attDatas))
            Dim note = DirectCast(Commons2.Handent("44", dwg), AttributeReference)
            Assert.Equal("One\PTwo", note.MTextAttribute.getMTextWithFieldCodes())
            Assert.Equal("%<\AcVar Title>%", DirectCast(Commons2.Handent("45", dwg), AttributeReference).getTextWithFieldCodes())
            Assert.Equal(15.0, DirectCast(Commons2.Handent("41", dwg), AttributeReference).Position.X)
            Assert.Equal({"TAG=D-2", "~*WIDTH=1200", "~*ANGLE=45", "~*VISIBILITY=Closed"}, Values(Row(dwg, "50").attDatas.Skip(3)))
            Assert.True(DirectCast(tr.GetObject(dwg.Layers(OpenMode.ForRead)("Notes"), OpenMode.ForRead), LayerTableRecord).IsLocked)
        End Using
    End Sub

    <Fact>
    Sub ACopyOfARowAndTheAttributesOfAMultileader()
        Dim db = Read(CopyOf("Blocks.dwg"))
        Using tr = db.TransactionManager.StartTransaction()
            Dim dwg As New AcadDrawing(db, tr)
            Dim title = Row(dwg, "40")
            title.attDatas(4).SetValue("Ada", Nothing)
            Dim copy = title.CreateCopy()
            Assert.Equal((0L, True), (copy.handle.Value, copy.HasOriginal()))
            Assert.Contains(copy, title.parent.brefDatas)
            Assert.Equal(Values(title.attDatas), Values(copy.attDatas))
            copy.attDatas(4).SetValue("Eve", Nothing)
            Assert.Equal(("Ada", "Eve"), (title.attDatas(4).Value, copy.attDatas(4).Value))
            Assert.Same(title, copy.CreateCopy().GetOriginal())
            Assert.True(DirectCast(Row(dwg, "50").CreateCopy().attDatas(5), AttData_Ex_Double).IsAngular)

            Dim leader = DirectCast(Commons2.Handent("52", dwg), MLeader)
            Dim defs = AcadAttributeCommons.AttributeDefinitions(DirectCast(tr.GetObject(leader.BlockContentId, OpenMode.ForRead), BlockTableRecord), tr)
            Dim atts = defs.Select(Function(d) leader.GetBlockAttribute(d.ObjectId)).ToList()
            Dim leaderRow As New BrefData(New BdefData("", "Label", "Label"), leader, defs.Select(Function(d) d.ObjectId).ToList(),
                                    atts.Select(Function(a) a.TextString).ToList(), tr, atts.Select(Function(a) a.getTextWithFieldCodes()).ToList())
            Assert.Equal({"REF=R-7"}, Values(leaderRow.attDatas))
            Assert.Equal((True, "Reference", "Layout[Model]"), (leaderRow.isLeader, leaderRow.attDatas(0).prompt, leaderRow.layout))
            Assert.Equal({True, False}, {"%<\AcVar Filename>%", "{\C1;Red}C-9"}.Select(Function(code) New AttData(defs(0), leaderRow, 1, "", code).hasFields))
        End Using
    End Sub

    <Fact>
    Sub EvaluateWorksOutFieldsAndLoadDatabaseFromFileReadsTheDrawing()
        Dim path = CopyOf("Blocks.dwg")
        Dim db = Read(path)
        Using tr = db.TransactionManager.StartTransaction()
            Dim file = Row(New AcadDrawing(db, tr), "40").attDatas(7)
            Assert.Equal(IO.Path.GetFileName(path), file.Evaluate("%<\AcVar Filename>%"))
            Assert.Equal("#Error evaluating", file.Evaluate("%<\AcVar Nothing>%"))
            HostApplicationServices.WorkingDatabase = file.LoadDatabaseFromFile(path)
            Assert.Equal("Title BLOCKS", file.Evaluate("Title %<\AcVar Title \f ""%tc1"">%"))
            Assert.Equal(path, HostApplicationServices.WorkingDatabase.Filename)
            HostApplicationServices.WorkingDatabase = Nothing
        End Using
    End Sub
    ' The jobs of Commons3.vb on the C# tests' Sheets.dwg (see CsTests.Commons3Tests); each test
    ' begins behind the lock by setting Commons3.s itself.

    Shared Function Entities(tr As Transaction, db As Database, layout As String) As List(Of DBObject)
        Dim lay = DirectCast(tr.GetObject(DirectCast(tr.GetObject(db.LayoutDictionaryId, OpenMode.ForRead), DBDictionary).GetAt(layout), OpenMode.ForRead), Layout)
        Return DirectCast(tr.GetObject(lay.BlockTableRecordId, OpenMode.ForRead), BlockTableRecord).Cast(Of ObjectId).Select(Function(id) tr.GetObject(id, OpenMode.ForRead)).ToList()
    End Function

    Shared Function View(doc As Autodesk.AutoCAD.ApplicationServices.Document) As String
        Return doc.Editor.GetCurrentView().ToString()
    End Function

    <Fact>
    Sub Commons3CopiesALayoutBetweenAndWithinDrawings()
        Commons3.s = True
        Dim source = Read(CopyOf("Sheets.dwg")), destination As New Database(True, True)
        Assert.True(Commons3.CopyLayout(source, destination, "Plan", "Sheet A"))
        Assert.True(Commons3.CopyLayout(source, source, "Plan", "Plan 2"))
        Assert.Equal("Destination Layoutname already exists:detail", Assert.Throws(Of Exception)(Function() Commons3.CopyLayout(destination, source, "Sheet A", "detail")).Message)
        Assert.False(Commons3.CopyLayout(source, destination, "Nothing here"))
        Using tr = destination.TransactionManager.StartTransaction()
            Assert.Equal({"Viewport", "Viewport", "Viewport", "Line"}, Entities(tr, destination, "Sheet A").Select(Function(e) e.GetType().Name))
            Assert.True(DirectCast(tr.GetObject(destination.PlotSettingsDictionaryId, OpenMode.ForRead), DBDictionary).Contains("A3 Plot"))
            Assert.True(DirectCast(tr.GetObject(destination.LayerTableId, OpenMode.ForRead), LayerTable).Has("Notes"))
        End Using
        Using tr = source.TransactionManager.StartTransaction()
            Assert.Empty(Entities(tr, source, "Plan 2").Select(Function(e) e.ObjectId).Intersect(Entities(tr, source, "Plan").Select(Function(e) e.ObjectId)))
            Assert.Equal(4, DirectCast(tr.GetObject(source.LayoutDictionaryId, OpenMode.ForRead), DBDictionary).Count)
        End Using
    End Sub

    <Fact>
    Sub Commons3ReadsAndWritesDrawingCustomProperties()
        Commons3.s = True
        Dim db = Read(CopyOf("Sheets.dwg"))
        Assert.Equal("ACME", Commons3.DrawingCustomProperty(db, "client"))
        Assert.Null(Commons3.DrawingCustomProperty(db, "Unknown"))
        Commons3.DrawingCustomProperty(db, "STAGE") = "Final"
        Commons3.DrawingCustomProperty(db, "Phase") = "2"
        Commons3.DrawingCustomProperty(db, "Client") = Nothing
        Dim e = db.SummaryInfo.CustomProperties, found As New List(Of String)
        While e.MoveNext()
            found.Add(e.Key & "=" & e.Value)
        End While
        Assert.Equal({"Stage=Final", "PHASE=2"}, found)
        Assert.Equal("Sheets", db.SummaryInfo.Title)
    End Sub

    <Fact>
    Sub Commons3ZoomsToObjectsExtentsViewportsAndViews()
        Commons3.s = True
        Dim doc = Autodesk.AutoCAD.ApplicationServices.DocumentCollectionExtension.Open(Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager, CopyOf("Sheets.dwg"), False)
        Dim db = doc.Database
        Using tr = db.TransactionManager.StartTransaction()
            ' From inside the first floating viewport the zoom goes back to the sheet.
            Autodesk.AutoCAD.ApplicationServices.Core.Application.SetSystemVariable("CVPORT", 2)
            Commons3.ZoomWindow(db, tr, New ObjectIdCollection From {Entities(tr, db, "Plan")(3).ObjectId}, 2)
            Assert.Equal(("Plan", "center (30,15), height 5, width 20", 1), (LayoutManager.Current.CurrentLayout, View(doc), CInt(Autodesk.AutoCAD.ApplicationServices.Core.Application.GetSystemVariable("CVPORT"))))
            Dim door = DirectCast(tr.GetObject(DirectCast(tr.GetObject(db.BlockTableId, OpenMode.ForRead), BlockTable)("Door"), OpenMode.ForRead), BlockTableRecord)
            Assert.Equal("Not available in model space.", Assert.Throws(Of Exception)(Sub() Commons3.ZoomWindow(db, tr, New ObjectIdCollection From {door.Cast(Of ObjectId).First()})).Message)
            Commons3.ZoomWindow(Nothing)
            Assert.Equal("center (100,25), height 50, width 200", View(doc))
            Dim viewport = Commons3.GetLayoutViewport("Plan", 2, db, tr)
            Commons3.ZoomExtentOnViewport(viewport, tr)
            Assert.Equal((0.5, 100.0, 25.0), (viewport.CustomScale, viewport.ViewCenter.X, viewport.ViewCenter.Y))
            Commons3.ZoomWindow(viewport, New List(Of Extents3d) From {New Extents3d(New Point3d(0, 0, 0), New Point3d(100, 100, 0)), New Extents3d(New Point3d(300, 50, 0), New Point3d(400, 60, 0))}, Nothing, True)
            Assert.Equal((0.25, 100.0, 25.0), (viewport.CustomScale, viewport.Width, viewport.Height))
            Dim record As New ViewTableRecord()
            Commons3.ZoomWindow(record, New Point3d(0, 0, 0), New Point3d(40, 20, 0), 2)
            Assert.Equal("center (20,10), height 10, width 20", record.ToString())
        End Using
        Dim closed = Read(CopyOf("Sheets.dwg"))
        Using tr = closed.TransactionManager.StartTransaction()
            Dim ids As New ObjectIdCollection From {Entities(tr, closed, "Plan")(3).ObjectId}
            Assert.Equal("The drawing is not open in the editor.", Assert.Throws(Of Exception)(Sub() Commons3.ZoomWindow(closed, tr, ids)).Message)
        End Using
    End Sub

    <Fact>
    Sub Commons3ListsViewportsAndIsolatesLayersInOne()
        Commons3.s = True
        Dim db = Read(CopyOf("Sheets.dwg"))
        Using tr = db.TransactionManager.StartTransaction()
            Dim plan = Entities(tr, db, "Plan")
            Dim lay = DirectCast(tr.GetObject(DirectCast(tr.GetObject(db.LayoutDictionaryId, OpenMode.ForRead), DBDictionary).GetAt("Plan"), OpenMode.ForRead), Layout)
            Assert.Equal({plan(1), plan(2)}, Commons3.GetLayoutAllViewports(lay, db, tr))
            Assert.Same(plan(2), Commons3.GetLayoutViewport("Plan", 3, db, tr))
            Assert.Null(Commons3.GetLayoutViewport("Plan", 4, db, tr))
            Dim dwg As New AcadDrawing(db, tr)
            Commons3.IsolateLayersInViewport(DirectCast(plan(1), Viewport), dwg, "Doors", "Nothing here")
            Assert.Equal({"0", "Walls", "Notes"}, dwg.Layers(OpenMode.ForRead).Cast(Of ObjectId).Where(AddressOf DirectCast(plan(1), Viewport).IsLayerFrozenInViewport).
                         Select(Function(id) DirectCast(tr.GetObject(id, OpenMode.ForRead), LayerTableRecord).Name))
        End Using
    End Sub

    <Fact>
    Sub Commons3StaysLockedWithAWrongPassword()
        Commons3.s = False
        Commons3.Activate("password")
        Commons3.Activate("")
        Dim db = Read(CopyOf("Sheets.dwg"))
        Assert.False(Commons3.CopyLayout(db, db, "Plan", "Plan 2"))
        Commons3.DrawingCustomProperty(db, "Client") = "Other"
        Assert.Null(Commons3.DrawingCustomProperty(db, "Client"))
        Assert.False(Commons3.s)
    End Sub
End Class
