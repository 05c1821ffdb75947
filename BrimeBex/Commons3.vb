Imports Autodesk.AutoCAD
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.ApplicationServices.Core
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports AcCoreMgd = Autodesk.AutoCAD
Imports AcDbMgd = Autodesk.AutoCAD.DatabaseServices


Public Class Commons3
    ''' <summary>
    ''' Most entry points return early or do nothing while s is False.
    ''' </summary>
    Friend Shared s As Boolean
    Public Shared Sub Activate(ByVal Password As String)
        ' A wrong password leaves s as it was; it is never reset to False here.
        If Password = Computing_How_Hard.Complex_Simple_Steps.get_ActivatePassword Then s = True
    End Sub


    ''' <summary>
    ''' Copies (or moves) a layout from one database to another (or the same one)
    ''' This Method has NOT been tested with Model-Space Layout (replace = model)
    ''' </summary>
    ''' <returns>True if successful</returns>
    Public Shared Function CopyLayout(ByVal sourcedata As Database, ByVal destdata As Database, ByVal layoutname As String, Optional destlayoutname As String = "") As Boolean
        ' In a Boolean function, Nothing comes back as False.
        If s = False Then Return Nothing
        ' An empty destination name keeps the source layout name.
        If destlayoutname = "" Then destlayoutname = layoutname
        Dim sourceLayoutDict As DBDictionary
        Dim id As ObjectId
        Dim objIDs As ObjectIdCollection
        Dim sourceLayout As AcDbMgd.Layout
        Dim sourceLayouttr As BlockTableRecord
        Using tr As Transaction = sourcedata.TransactionManager.StartTransaction()
            'Get the layout dictionary of the source database
            sourceLayoutDict = tr.GetObject(sourcedata.LayoutDictionaryId, OpenMode.ForRead)
            'Check if the LayoutName exists to be copied into  that database
            If sourceLayoutDict.Contains(layoutname) Then
                'First make sure that destLayoutname does not exist
                Using tr2 As Transaction = destdata.TransactionManager.StartTransaction
                    Dim destLayoutDict As DBDictionary = tr2.GetObject(destdata.LayoutDictionaryId, OpenMode.ForWrite)

                    ' Throwing here disposes both transactions uncommitted, so neither database
                    ' changes.
                    If destLayoutDict.Contains(destlayoutname) Then
                        Throw New System.Exception( _
                            "Destination Layoutname already exists:" & destlayoutname)
                    End If
                    Dim destBlocktab As BlockTable = DirectCast(tr2.GetObject(destdata.BlockTableId, OpenMode.ForWrite, False), BlockTable)

                    'Get the source Layout.  Open the ObjectID in
                    ' ForRead mode if it's in the same database.
                    id = sourceLayoutDict.GetAt(layoutname)
                    sourceLayout = id.GetObject(OpenMode.ForRead)

                    ' When both databases are the same, tr2 is the innermost transaction, so the
                    ' record is opened through it.
                    If sourcedata Is destdata Then
                        sourceLayouttr = tr2.GetObject(sourceLayout.BlockTableRecordId, OpenMode.ForRead)
                    Else
                        sourceLayouttr = tr.GetObject(sourceLayout.BlockTableRecordId, OpenMode.ForRead)
                    End If
                    'Get all ObjectIds owned by the layout from the source database
                    objIDs = New ObjectIdCollection()
                    For Each id2 As ObjectId In sourceLayouttr
                        objIDs.Add(id2)
                    Next

                    ''Define the new layout as a block table record
                    Using btr As New BlockTableRecord()
                        btr.Name = Computing_How_Hard.Complex_Simple_Steps.get_TmpLayoutBlock


                        'Add the new block to the block table
                        destBlocktab.Add(btr)
                        tr2.AddNewlyCreatedDBObject(btr, True)

                        'Clone the objects from the source layout to the new one.
                        If sourcedata Is destdata Then
                            'If Source and destination are same extra code is required to get things to work
                            sourcedata.DeepCloneObjects(objIDs, btr.ObjectId, New IdMapping, False)
                        Else
                            ' Ignore keeps destination symbol records of the same name instead of
                            ' overwriting them.
                            sourcedata.WblockCloneObjects(objIDs, btr.ObjectId, New IdMapping, DuplicateRecordCloning.Ignore, False)
                        End If

                        Using newLayout As New AcDbMgd.Layout
                            newLayout.LayoutName = destlayoutname

                            newLayout.AddToLayoutDictionary(destdata, btr.ObjectId)

                            tr2.AddNewlyCreatedDBObject(newLayout, True)

                            ''Copy other properties from the source layout to the new one.
                            ' Copy the PlotSetting

                            newLayout.CopyFrom(sourceLayout)
                            ' Set again after CopyFrom so the destination name is kept whatever
                            ' the copy brought.
                            newLayout.LayoutName = destlayoutname
                            newLayout.AnnoAllVisible = sourceLayout.AnnoAllVisible

                            ' Open the PlotSetting dictionary
                            Dim plsDict As DBDictionary = tr2.GetObject(destdata.PlotSettingsDictionaryId, OpenMode.ForRead)
                            ' Copy PlotSetting entry
                            If newLayout.PlotSettingsName <> "" AndAlso _
                                (Not plsDict.Contains(newLayout.PlotSettingsName)) Then
                                ' Upgrade open the DBDictionary to write
                                plsDict.UpgradeOpen()
                                ' Create a new PlotSetting object
                                Using ps As PlotSettings = New PlotSettings(newLayout.ModelType)
                                    ps.PlotSettingsName = newLayout.PlotSettingsName
                                    ' Add PlotSettings to dictionary
                                    ps.AddToPlotSettingsDictionary(destdata)
                                    tr2.AddNewlyCreatedDBObject(ps, True)
                                    ' The named PlotSettings is read through tr, so tr must still
                                    ' be open here. tr only ends after tr2 commits.
                                    id = CType(tr.GetObject(sourcedata.PlotSettingsDictionaryId, OpenMode.ForRead), DBDictionary).GetAt(newLayout.PlotSettingsName)
                                    Dim sourcePlotSettings As PlotSettings = id.GetObject(OpenMode.ForRead)
                                    ps.CopyFrom(sourcePlotSettings)
                                End Using
                            End If
                        End Using
                    End Using
                ' tr2 commits before tr ends, keeping the nesting order.
                tr2.Commit()
                End Using
                CopyLayout = True
            Else
                CopyLayout = False
                ' There is no such layout
            End If
            ' When both databases are the same, tr2 is nested inside tr, so its changes only last
            ' if tr commits too. Across two databases the source was only read, so aborting tr
            ' discards nothing.
            If sourcedata Is destdata Then
                tr.Commit()
            Else
                tr.Abort()
            End If


        End Using
    End Function

    Public Shared Property DrawingCustomProperty(ByVal data As AcDbMgd.Database, ByVal cName As String) As String
        Get
            If Not s Then Return Nothing
            'Custom Prop allow max 255 char;  This neglects Unused Prop (CEOBA)
            cName = cName.ToUpper
            Dim enumerator As System.Collections.IDictionaryEnumerator = data.SummaryInfo.CustomProperties
            Dim value, key As String
            enumerator.Reset()
            Do While enumerator.MoveNext()
                key = CStr(enumerator.Key)
                value = CStr(enumerator.Value)
                ' Names match case-insensitively, and the first match wins. An unknown name gives
                ' Nothing.
                If key.ToUpper = cName Then Return value
            Loop
            Return Nothing
        End Get
        Set(ByVal value As String)
            If s = False Then Return
            Using tr As Transaction = data.TransactionManager.StartTransaction
                ' Any error leaves SummaryInfo unchanged and is not reported. The transaction
                ' still commits.
                Try
                    Dim summ As New DatabaseSummaryInfoBuilder()
                    cName = cName.ToUpper

                    ' The builder starts empty, so every field copied here is carried over.
                    ' Anything not copied is not carried over.
                    With data.SummaryInfo
                        summ.Author = .Author
                        summ.Comments = .Comments
                        summ.HyperlinkBase = .HyperlinkBase
                        summ.Keywords = .Keywords
                        summ.LastSavedBy = .LastSavedBy
                        summ.RevisionNumber = .RevisionNumber
                        summ.Subject = .Subject
                        summ.Title = .Title
                    End With
                    Dim oldEnum As System.Collections.IDictionaryEnumerator
                    oldEnum = data.SummaryInfo.CustomProperties
                    oldEnum.Reset()
                    ' found marks a match. With no match, the property is added under the upper-cased
                    ' name.
                    Dim found As Boolean = False
                    While oldEnum.MoveNext()
                        Dim key As String = CStr(oldEnum.Key)
                        Dim cvalue As String = CStr(oldEnum.Value)

                        ' Names match case-insensitively, so every case variant of cName gets the
                        ' same value.
                        If key.ToUpper = cName Then
                            'if value=null Then it DELETE all entries named in Cname!
                            If value IsNot Nothing Then summ.CustomPropertyTable.Add(key, value)
                            found = True
                        Else
                            summ.CustomPropertyTable.Add(key, cvalue)
                        End If
                    End While
                    'custom prop is not yet defined.
                    If Not found Then summ.CustomPropertyTable.Add(cName, value)
                    data.SummaryInfo = summ.ToDatabaseSummaryInfo
                Catch ex As System.Exception
                End Try
                tr.Commit()
            End Using
        End Set
    End Property


    Public Shared Sub ZoomWindow(ByVal data As Database, ByVal tran As Transaction, ByVal objIDs As ObjectIdCollection, Optional ByVal Scale As Double = 1)
        If Not s OrElse objIDs.Count = 0 Then Return
        ' Scale 0 is treated as 1 because the view overload divides width and height by it.
        If Scale = 0 Then Scale = 1
        'Gets combined extents of all
        Dim ext As Extents3d
        Dim AlreadyInit As Boolean
        Dim acEnt As Entity
        For Each obj As ObjectId In objIDs
            acEnt = tran.GetObject(obj, OpenMode.ForRead)
            Try
                If AlreadyInit Then
                    ext.AddExtents(acEnt.GeometricExtents)
                Else
                    ext = acEnt.GeometricExtents
                    AlreadyInit = True
                End If
            Catch ex As System.Exception
                'Get Extent ex: Objects not visible
            End Try
        Next
        ' The layout switched to is the one owning the first id only.
        acEnt = tran.GetObject(objIDs(0), OpenMode.ForRead)
        Dim mDwg As AcadDrawing = New AcadDrawing(data, tran)
        Dim doc As Document = mDwg.Document
        If doc Is Nothing Then _
            Throw New System.Exception(My.Resources.Strings.AcDrawingNotTopTransac)
        ' The document is made active before it is locked and its layout is changed.
        If doc IsNot Application.DocumentManager.MdiActiveDocument Then
            Application.DocumentManager.MdiActiveDocument = doc
        End If
        ' LayoutManager.Current acts on the working database, so this must come before the layout
        ' switch below.
        HostApplicationServices.WorkingDatabase = doc.Database

        Dim btr As BlockTableRecord
        btr = tran.GetObject(acEnt.BlockId, OpenMode.ForRead, False)
        Using doc.LockDocument
            If btr.IsLayout Then
                Dim layoutOwn As Layout = tran.GetObject(btr.LayoutId, OpenMode.ForRead)

                LayoutManager.Current.CurrentLayout = layoutOwn.LayoutName
                ' Any CVPORT above 1 (inside a floating viewport) is set back to 1 (paper space), so
                ' the zoom below targets the sheet.
                If Application.GetSystemVariable(My.Resources.Strings.CVPORT) > 1 Then
                    Application.SetSystemVariable(My.Resources.Strings.CVPORT, 1)
                End If
            Else
                Throw New System.Exception(My.Resources.Strings.NotAvailInMS)
            End If
            ' ext widens to a Nullable that always has a value, so drawing extents are not used
            ' here.
            ZoomWindow(ext, Scale, data)
        End Using
    End Sub

    ''' <summary>
    ''' Zooms in the default database activated drawing window (not aware of viewports)
    ''' </summary>
    ''' <param name="ext">If null then uses drawing extents instead</param>
    ''' <param name="Scale">Zoom Extent + scale (*x)</param>
    Public Shared Sub ZoomWindow(ByVal ext As Extents3d?, Optional ByVal Scale As Double = 1, Optional ByVal data As Database = Nothing)
        Dim AcDoc As Document
        Dim mDwg As AcadDrawing
        If Not s Then Return
        Try
            ' With no database given, the active document's is used. Failures when no document is
            ' open are swallowed.
            If data Is Nothing Then _
                data = Application.DocumentManager.MdiActiveDocument.Database
        Catch
        End Try
        If data Is Nothing Then Return
        mDwg = New AcadDrawing(data, _
        data.TransactionManager.TopTransaction)
        AcDoc = mDwg.Document
        If AcDoc Is Nothing Then Return
        Dim view As ViewTableRecord
        Dim MinP, MaxP As Point3d
        view = AcDoc.Editor.GetCurrentView
        ' With no extents given, the header Extmin/Extmax are used.
        If Not ext.HasValue Then
            MaxP = data.Extmax
            MinP = data.Extmin
        Else
            MaxP = ext.Value.MaxPoint
            MinP = ext.Value.MinPoint
        End If

        ' view is changed in place, then handed back to the editor.
        ZoomWindow(view, MinP, MaxP, Scale)
        AcDoc.Editor.SetCurrentView(view)

    End Sub


    ''' <summary>Zoom to desired extentsremoves scale restriction (Vportscale=0) + Lock viewport</summary>
    ''' <param name="vp">Active viewport so that Vp is updated immediateley </param>
    ''' <param name="arExtents">List of Entities geometric entents</param>
    ''' <param name="resizetofit">True: Changes dim. or False: ignores (default)</param>
    ''' <remarks>Ideally, extents should not be rotated say Matrix.Identity</remarks>
    Public Shared Sub ZoomWindow(ByVal vp As Viewport, ByVal arExtents As List(Of Extents3d), _
            Optional ByVal BlockRefTransform As Matrix3d? = Nothing, Optional ByVal resizetofit As Boolean = False)
        Dim MinX, MinY, MinZ, MaxX, MaxY, MaxZ As Double
        Dim MaxP, MinP As Point3d
        Dim initvar As Integer = 0
        Dim Viewportmatrix As Matrix3d = WCS2DCSMatrix(vp.ViewDirection, vp.ViewTarget, vp.TwistAngle)
        If BlockRefTransform IsNot Nothing Then
            ' PostMultiplyBy applies BlockRefTransform to the points first, then the WCS-to-DCS
            ' step.
            Viewportmatrix = Viewportmatrix.PostMultiplyBy(BlockRefTransform.Value)
        End If
        ' Extents3d is a structure, so ext is a copy and TransformBy leaves the list entries
        ' unchanged.
        For Each ext As Extents3d In arExtents
            If Viewportmatrix <> Nothing Then
                ext.TransformBy(Viewportmatrix)
            End If
            MinP = ext.MinPoint
            MaxP = ext.MaxPoint
            If initvar = 0 Then
                MinX = MinP.X
                MinY = MinP.Y
                MinZ = MinP.Z
                MaxX = MaxP.X
                MaxY = MaxP.Y
                MaxZ = MaxP.Z
            Else
                MinX = Math.Min(MinX, MinP.X)
                MinY = Math.Min(MinY, MinP.Y)
                MinZ = Math.Min(MinZ, MinP.Z)
                MaxX = Math.Max(MaxX, MaxP.X)
                MaxY = Math.Max(MaxY, MaxP.Y)
                MaxZ = Math.Max(MaxZ, MaxP.Z)
            End If
            initvar += 1
        Next
        MinP = New Point3d(MinX, MinY, MinZ)
        MaxP = New Point3d(MaxX, MaxY, MaxZ)
        ' These points are already in DCS, so UCS2DCS is not called and degenerate extents are not
        ' padded.
        ApplyViewportZoom(vp, MinP, MaxP, resizetofit)
    End Sub

    ''' <summary>
    ''' Zoom to desired extents (removes scale restriction) + updates viewport
    ''' </summary>
    ''' <param name="vp">Active viewport so that Vp is updated immediateley</param>
    ''' <param name="minP">Extent Min Point</param>
    ''' <param name="maxP">Extent Max Point</param>
    ''' <param name="ucs_alreadyConverted">True if already converted/ False otherwise</param>
    ''' <remarks>Ideally should not be rotated, so best to use </remarks>
    Public Shared Sub ZoomWindow(ByVal vp As Viewport, ByVal minP As Point3d, ByVal maxP As Point3d, _
    Optional ByVal resizetofit As Boolean = False, Optional ByVal ucs_alreadyConverted As Boolean = False)
        ' Pass True only when minP and maxP are already in DCS.
        If Not ucs_alreadyConverted Then
            UCS2DCS(minP, maxP, vp.ViewDirection, vp.ViewTarget, vp.TwistAngle)
        End If
        'Source: http://adndevblog.typepad.com/autocad/2013/02/cvision-use-the-viewports-current-ucs-or-ucs-of-the-layout.html
        ApplyViewportZoom(vp, minP, maxP, resizetofit)
    End Sub


    ''' <summary>
    ''' Fits the extents into the viewport's paper size. Example: a 100x50 viewport and 400x100
    ''' extents give ScaleWH 50/100 = 0.5 and width 200, which is under 400, so width governs:
    ''' ScaleWH = 100/400 = 0.25, and resizetofit sets the height to 100*0.25 = 25.
    ''' </summary>
    Private Shared Sub ApplyViewportZoom(ByVal vp As Viewport, ByVal minP As Point3d, ByVal maxP As Point3d, _
        Optional ByVal resizetofit As Boolean = False)
        vp.UpgradeOpen()
        Dim maxHeight As Double = (maxP.Y - minP.Y)
        Dim maxWidth As Double
        Dim ScaleWH As Double = vp.Height / maxHeight
        maxWidth = ((maxHeight / vp.Height) * vp.Width)
        If maxWidth < (maxP.X - minP.X) Then
            maxWidth = (maxP.X - minP.X)
            ScaleWH = vp.Width / maxWidth
            If resizetofit Then vp.Height = maxHeight * ScaleWH
        Else
            maxWidth = (maxP.X - minP.X)
            If resizetofit Then vp.Width = maxWidth * ScaleWH
        End If
        Dim locked As Boolean = vp.Locked

        ' The viewport is unlocked for the zoom and locked again as it was.
        vp.Locked = False
        vp.CustomScale = ScaleWH
        ' The midpoint of the DCS extents becomes the view center.
        vp.ViewCenter = New Point2d((minP.X * 0.5) + (maxP.X * 0.5), (minP.Y * 0.5) + (maxP.Y * 0.5))
        vp.Locked = locked
    End Sub

    ''' <summary>
    ''' This builds DCS-to-WCS (view plane, move to target, twist by -ViewTwist about ViewDir
    ''' through Target) and then inverts it.
    ''' </summary>
    Public Shared Function WCS2DCSMatrix(ByVal ViewDir As Vector3d, ByVal Target As Point3d, ByVal ViewTwist As Double) As Matrix3d
        'define the plane and twist angle
        Dim matrix As Matrix3d = Matrix3d.PlaneToWorld(ViewDir)
        'translate the origin to the target
        matrix = Matrix3d.Displacement(Target - Point3d.Origin) * matrix
        'twist the angle
        matrix = Matrix3d.Rotation(-ViewTwist, ViewDir, Target) * matrix
        'Invert the matrix
        matrix = matrix.Inverse()
        Return matrix
    End Function

    Private Shared Sub UCS2DCS(ByRef minP As Point3d, ByRef maxP As Point3d, ByVal ViewDir As Vector3d, ByVal Target As Point3d, ByVal ViewTwist As Double, _
        Optional ByVal Matrix As Matrix3d? = Nothing)
        Dim tran As Matrix3d
        If Matrix Is Nothing Then
            tran = WCS2DCSMatrix(ViewDir, Target, ViewTwist)
        Else
            tran = Matrix.Value
        End If
        ' These six points plus minP and maxP are the eight box corners. All eight are transformed
        ' because a rotated view can put any corner at the DCS extreme.
        Dim ptUL As Point3d = New Point3d(minP.X, maxP.Y, minP.Z)
        Dim ptUR As Point3d = New Point3d(maxP.X, minP.Y, minP.Z)
        Dim ptRH As Point3d = New Point3d(maxP.X, maxP.Y, minP.Z)
        Dim ptLH As Point3d = New Point3d(minP.X, maxP.Y, maxP.Z)
        Dim ptLL As Point3d = New Point3d(maxP.X, minP.Y, maxP.Z)
        Dim ptUH As Point3d = New Point3d(minP.X, minP.Y, maxP.Z)
        maxP = maxP.TransformBy(tran)
        minP = minP.TransformBy(tran)
        ptUL = ptUL.TransformBy(tran)
        ptUR = ptUR.TransformBy(tran)
        ptRH = ptRH.TransformBy(tran)
        ptLH = ptLH.TransformBy(tran)
        ptLL = ptLL.TransformBy(tran)
        ptUH = ptUH.TransformBy(tran)
        maxP = New Point3d((New Double() {maxP.X, minP.X, ptUL.X, ptUR.X, ptRH.X, ptLH.X, ptLL.X, ptUH.X}).Max(), _
            (New Double() {maxP.Y, minP.Y, ptUL.Y, ptUR.Y, ptRH.Y, ptLH.Y, ptLL.Y, ptUH.Y}).Max(), _
                (New Double() {maxP.Z, minP.Z, ptUL.Z, ptUR.Z, ptRH.Z, ptLH.Z, ptLL.Z, ptUH.Z}).Max())
        ' Reusing the new maxP here does no harm: each of its coordinates is already a maximum, so
        ' it never lowers a minimum.
        minP = New Point3d((New Double() {maxP.X, minP.X, ptUL.X, ptUR.X, ptRH.X, ptLH.X, ptLL.X, ptUH.X}).Min(), _
            (New Double() {maxP.Y, minP.Y, ptUL.Y, ptUR.Y, ptRH.Y, ptLH.Y, ptLL.Y, ptUH.Y}).Min(), _
                (New Double() {maxP.Z, minP.Z, ptUL.Z, ptUR.Z, ptRH.Z, ptLH.Z, ptLL.Z, ptUH.Z}).Min())
        ''Fix the issues
        If maxP.X - minP.X < 0.00001 Then
            ' A span under 0.00001 is widened by 1 on each side, so 5..5 becomes 4..6 and later
            ' heights and widths are never zero.
            maxP = maxP.Add(New Vector3d(1, 0, 0))
            minP = minP.Add(New Vector3d(-1, 0, 0))
        End If
        If maxP.Y - minP.Y < 0.00001 Then
            maxP = maxP.Add(New Vector3d(0, 1, 0))
            minP = minP.Add(New Vector3d(0, -1, 0))
        End If
        If maxP.Z - minP.Z < 0.00001 Then
            maxP = maxP.Add(New Vector3d(0, 0, 1))
            minP = minP.Add(New Vector3d(0, 0, -1))
        End If
    End Sub

    ''' <summary>
    ''' Height and width are set to the DCS extents directly, with no scale or padding.
    ''' </summary>
    Public Shared Sub ZoomWindow(ByVal vp As ViewportTableRecord, ByVal minP As Point3d, ByVal maxP As Point3d)
        UCS2DCS(minP, maxP, vp.ViewDirection, vp.Target, vp.ViewTwist)
        vp.UpgradeOpen()
        Dim Height As Double = (maxP.Y - minP.Y)
        Dim Width As Double = (maxP.X - minP.X)
        vp.Height = Height
        vp.Width = Width
        vp.CenterPoint = New Point2d((minP.X * 0.5) + (maxP.X * 0.5), (minP.Y * 0.5) + (maxP.Y * 0.5))
    End Sub

    ''' <summary>
    ''' Dividing by scale zooms in. For example, extents 200x100 with scale 2 give a view 100x50.
    ''' </summary>
    Public Shared Sub ZoomWindow(ByVal vp As ViewTableRecord, ByVal minP As Point3d, _
            ByVal maxP As Point3d, Optional ByVal scale As Double = 1)
        UCS2DCS(minP, maxP, vp.ViewDirection, vp.Target, vp.ViewTwist)
        Try
            ' If the upgrade to write fails, it is ignored and the properties are still assigned.
            vp.UpgradeOpen()
        Catch ex As Exception
            'Limitations with Layers (rule out caused issues)
        End Try

        Dim Height As Double = (maxP.Y - minP.Y) / scale
        Dim Width As Double = (maxP.X - minP.X) / scale

        vp.CenterPoint = New Point2d((minP.X * 0.5) + (maxP.X * 0.5), (minP.Y * 0.5) + (maxP.Y * 0.5))
        vp.Height = Height
        vp.Width = Width
    End Sub


    ''' <summary>
    ''' Unlike the other members, this is an instance method. With no object, drawing extents are
    ''' used.
    ''' </summary>
    Public Sub ZoomExtentOnViewport(ByVal vp As ViewportTableRecord, ByVal tran As Transaction, Optional ByVal ZoomToObj As Entity = Nothing)
        Dim data As Database = vp.Database
        Dim Extmin, Extmax As Point3d
        If ZoomToObj IsNot Nothing Then
            Dim ext As Extents3d = ZoomToObj.GeometricExtents
            Extmin = ext.MinPoint
            Extmax = ext.MaxPoint
        Else
            Extmax = data.Extmax
            Extmin = data.Extmin
        End If
        ZoomWindow(vp, Extmin, Extmax)
    End Sub

    Public Shared Sub ZoomExtentOnViewport(ByVal vp As Viewport, ByVal tran As Transaction, Optional ByVal ZoomToObj As Entity = Nothing, Optional ByVal resizetofit As Boolean = False)
        Dim data As Database = vp.Database
        Dim layout As AcDbMgd.Layout = Nothing
        Dim mDwg As AcadDrawing = New AcadDrawing(data, tran)
        If ZoomToObj Is Nothing Then
            For Each kv As DictionaryEntry In mDwg.Layouts(OpenMode.ForRead)
                layout = tran.GetObject(CType(kv.Value, ObjectId), OpenMode.ForRead)
                If layout.BlockTableRecordId = vp.BlockId Then Exit For
            Next
        End If
        Dim vpNumber As Integer = vp.Number
        Dim Extmin, Extmax As Point3d
        If ZoomToObj IsNot Nothing Then
            Dim ext As Extents3d = ZoomToObj.GeometricExtents
            Extmin = ext.MinPoint
            Extmax = ext.MaxPoint
        ElseIf vpNumber = 1 Then
            Dim ext As Extents3d = layout.Extents
            Extmin = ext.MinPoint
            Extmax = ext.MaxPoint
        Else
            Extmax = data.Extmax
            Extmin = data.Extmin
        End If

        ZoomWindow(vp, Extmin, Extmax, resizetofit)
    End Sub

    Public Shared Function GetLayoutAllViewports(ByVal layout As AcDbMgd.Layout, ByVal data As Database, ByVal tran As Transaction) As List(Of Viewport)
        Dim firstSkipped As Boolean = False
        Dim vps As New List(Of Viewport)
        Dim vp As Viewport
        Try
            For Each objId As ObjectId In data.GetViewports(True)
                vp = tran.GetObject(objId, OpenMode.ForRead)
                ' The first viewport found on the layout is skipped and the rest are returned. An
                ' error returns whatever was gathered so far.
                If vp.BlockId = layout.BlockTableRecordId Then
                    'this piece of code is to not count an identical vport twice.
                    If firstSkipped Then
                        vps.Add(vp)
                    Else
                        firstSkipped = True
                    End If
                End If
                vp = Nothing
            Next
        Catch ex As Exception

        End Try
        Return vps
    End Function

    ''' <summary>
    ''' This method is very powerful as it allows either manual CVPORT control or future auto-cvport entry.
    ''' With Auto-Vport Position (of TextBox.Text valid) can be used to create a method that looks atLayoutName+Vport Nbr
    ''' This will automatically get the correct viewport. Otherwise Manual User Control over CVPORT. Faster when many viewports this way
    ''' </summary>
    ''' <param name="CVPORT">System Variable; Usually </param>
    Public Shared Function GetLayoutViewport(ByVal layoutname As String, ByVal CVPORT As Integer, ByVal data As Database, ByVal tran As Transaction) As Viewport
        Dim layoutDict As DBDictionary
        layoutDict = tran.GetObject(data.LayoutDictionaryId, OpenMode.ForRead)
        Dim layout As AcDbMgd.Layout
        Dim countnbr As Integer
        Dim vp As Viewport
        Try
            layout = tran.GetObject(layoutDict.GetAt(layoutname), OpenMode.ForRead)
            For Each objId As ObjectId In data.GetViewports(True)
                vp = tran.GetObject(objId, OpenMode.ForRead)
                If vp.BlockId = layout.BlockTableRecordId Then
                    countnbr += 1
                    ' CVPORT counts this layout's viewports from 1 in GetViewports order. A
                    ' missing layout or no match gives Nothing.
                    If countnbr = CVPORT Then
                        Return vp
                    End If
                End If
            Next
        Catch ex As Exception

        End Try
        Return Nothing
    End Function


    Public Shared Sub IsolateLayersInViewport(ByVal viewport As Viewport, ByVal mDwg As AcadDrawing, ByVal ParamArray layers As String())
        Dim layerPath As New ObjectIdCollection
        Dim layerToFreeze As New ObjectIdCollection
        Dim lId As ObjectId
        For Each layer As String In layers
            Try
                ' Names not found in the layer table are skipped.
                lId = mDwg.Layers(OpenMode.ForRead).Item(layer)
                layerPath.Add(lId)
            Catch

            End Try
        Next
        viewport.ThawLayersInViewport(layerPath.GetEnumerator)
        For Each lId In mDwg.Layers(OpenMode.ForRead)
            If Not layerPath.Contains(lId) Then layerToFreeze.Add(lId)
        Next
        ' Every layer not listed is frozen. An empty list thaws nothing and freezes all layers.
        viewport.FreezeLayersInViewport(layerToFreeze.GetEnumerator)
    End Sub
End Class
