' Bridges a WinForms front end to Teigha drawing databases. It opens and saves DWG files, attaches
' a GDI display to a panel and fits the view, inserts and scales blocks, recovers the real names
' of anonymous and dynamic blocks, finds blocks by handle, and exports the current view as a JPEG.
' The caller owns the Database, LayoutHelperDevice, LayoutManager and Services and passes them in
' by reference; the class itself keeps only its disposal state. Open_DWG must run before the
' display methods, because it builds hDevice and makes the database the working one, which
' LayoutManager.Current relies on. Arret_Teigha later releases the device, then the database, then
' the services. Option Compare Text makes every = string comparison and InStr in the class
' case-insensitive.
Option Compare Text
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports Teigha.GraphicsInterface
Imports Teigha.Runtime
Imports Teigha.LayerFilters
Imports Teigha.Geometry
Imports Teigha.DatabaseServices
Imports Teigha.Colors
Imports Teigha.GraphicsSystem
Imports Teigha.Points
Imports Teigha.LayerStateManager
Imports System.Collections.Generic
Imports System.ComponentModel.Design
Imports System.Runtime.InteropServices

''' <summary>
''' The class implements IDisposable mainly so Str_True_Name_Bloc_Dynamique can create a throwaway
''' instance inside a Using block.
''' </summary>
Public Class Class_DRANERO_Teigha
    Implements IDisposable
    ''' <summary>
    ''' Set once Dispose(Boolean) has run, so later calls return at once instead of disposing the
    ''' handle again.
    ''' </summary>
    Dim disposed As Boolean = False
    ''' <summary>
    ''' Wraps IntPtr.Zero, which SafeFileHandle treats as invalid, so releasing it frees no OS
    ''' handle; it is the only object Dispose(True) releases.
    ''' </summary>
    Dim handle As SafeHandle = New Microsoft.Win32.SafeHandles.SafeFileHandle(IntPtr.Zero, True)

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        ' No finalizer is declared, so this call only tells the GC to skip finalization for this
        ' instance.
        GC.SuppressFinalize(Me)
    End Sub

    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' Makes Dispose idempotent: the second and later calls do nothing.
        If disposed Then Return
        If disposing Then
            handle.Dispose()
        End If
        disposed = True
    End Sub

    Public Sub Insertion_Bloc_Model_Space(ByRef db As Database, ByVal Str_nom_bloc As String, ByVal ptIns_X As Integer, ByVal ptIns_Y As Integer, Optional ByVal Zone_Point1 As Point3d = Nothing, Optional ByVal Zone_Point2 As Point3d = Nothing)
        ' Any exception in the insertion, such as an unknown block name, is caught by the empty
        ' outer Catch; Commit is then never reached, so the new reference is discarded and the
        ' caller gets no signal.
        Try
            Using myTrans As Transaction = db.TransactionManager.StartTransaction()
                Dim bt As BlockTable = db.BlockTableId.GetObject(OpenMode.ForRead)
                Try
                    Using acBlkTbl As BlockTable = db.BlockTableId.GetObject(OpenMode.ForRead)
                        Dim blkRecId As ObjectId = Nothing
                        Dim insertionpt As New Point3d(ptIns_X, ptIns_Y, 0)
                        ' The block table indexer raises an exception when Str_nom_bloc is not
                        ' defined, which ends the method through the outer Catch.
                        blkRecId = acBlkTbl(Str_nom_bloc)
                        Using pBlkdb As Database = acBlkTbl.Database
                            ' Model space is opened for write, with forceOpenOnLockedLayer True,
                            ' so the new entity can be appended.
                            Using spaceblock As BlockTableRecord = DirectCast(myTrans.GetObject(bt(BlockTableRecord.ModelSpace), OpenMode.ForWrite, False, True), BlockTableRecord)
                                Using myBref As New BlockReference(insertionpt, blkRecId)
                                    ' The id returned by AppendEntity is kept so the reference can
                                    ' be reopened for write to read its geometric extents.
                                    Dim retId As Object = spaceblock.AppendEntity(myBref)
                                    ' Point3d is a structure, so a missing optional argument is
                                    ' (0,0,0); a zone corner that really lies at the origin is
                                    ' treated as absent, and fitting runs only when both corners
                                    ' are non-zero.
                                    If Zone_Point1 <> Nothing And Zone_Point2 <> Nothing Then
                                        Using bref As BlockReference = retId.GetObject(OpenMode.ForWrite, False, True)
                                            ' The extents are read right after the append, at
                                            ' scale 1, so they give the block's natural width and
                                            ' height.
                                            Dim Length_x_bloc_x As Double = bref.GeometricExtents.MaxPoint.X - bref.GeometricExtents.MinPoint.X
                                            Dim Length_y_bloc_y As Double = bref.GeometricExtents.MaxPoint.Y - bref.GeometricExtents.MinPoint.Y
                                            ' Only the zone's width and height are used, taken as
                                            ' absolute differences so either corner order works;
                                            ' the zone's position plays no part.
                                            Dim Length_y_zone As Double = If(Zone_Point1.Y < Zone_Point2.Y, Zone_Point2.Y - Zone_Point1.Y, Zone_Point1.Y - Zone_Point2.Y)
                                            Dim Length_x_zone As Double = If(Zone_Point1.X < Zone_Point2.X, Zone_Point2.X - Zone_Point1.X, Zone_Point1.X - Zone_Point2.X)
                                            ' Scale is chosen to fill the zone's height, then
                                            ' reduced if the width would overflow. For a 10x5
                                            ' block and a 40x40 zone, 40/5 = 8 gives a width of 80
                                            ' > 40, so the scale becomes 40/10 = 4, a 40x20 block.
                                            Dim Calcul_Scale_y_bloc As Double = Length_y_zone / Length_y_bloc_y
                                            If Calcul_Scale_y_bloc * Length_x_bloc_x > Length_x_zone Then
                                                Calcul_Scale_y_bloc = Length_x_zone / Length_x_bloc_x
                                            End If
                                            Try
                                                ' The same factor goes on all three axes so the
                                                ' block keeps its proportions; if Teigha rejects it,
                                                ' the message is shown and the block stays at scale
                                                ' 1.
                                                bref.ScaleFactors = New Scale3d(Calcul_Scale_y_bloc, Calcul_Scale_y_bloc, Calcul_Scale_y_bloc)
                                            Catch ex As Teigha.Runtime.Exception
                                                MsgBox(ex.Message)
                                            End Try
                                            ' Centre of the rescaled extents, recomputed because
                                            ' the scale changed them.
                                            Dim Actual_Center() As Double = {(bref.GeometricExtents.MaxPoint.X - bref.GeometricExtents.MinPoint.X) / 2 + bref.GeometricExtents.MinPoint.X, (bref.GeometricExtents.MaxPoint.Y - bref.GeometricExtents.MinPoint.Y) / 2 + bref.GeometricExtents.MinPoint.Y, 0}
                                            ' The new position is 2 × position − centre, the
                                            ' insertion point moved by the reverse of its offset
                                            ' to the centre. With the position at (100,50) and the
                                            ' centre at (120,60), it moves to (80,40).
                                            Dim Output_array() As Double = {bref.Position.X - (Actual_Center(0) - bref.Position.X), bref.Position.Y - (Actual_Center(1) - bref.Position.Y), 0}
                                            Dim Return_Point As Point3d = New Point3d(Output_array(0), Output_array(1), 0)
                                            bref.Position = Return_Point
                                        End Using
                                    End If
                                End Using
                            End Using
                        End Using
                    End Using
                Finally
                    If bt IsNot Nothing Then
                        bt.Dispose()
                    End If
                End Try
                ' Commit sits after the Finally, so it runs only when every step above completed
                ' without an exception.
                myTrans.Commit()
            End Using
        Catch ex As System.Exception
        End Try
    End Sub

    ''' <summary>
    ''' Asks for a target path and saves in FileVersion. bool_save is only ever set to False, on a
    ''' cancelled dialog or a busy file, so the caller must preset it to True.
    ''' </summary>
    Public Sub Save_AS_DB(ByRef db As Database, ByRef bool_save As Boolean, ByRef OpenFileDialog_DWG As OpenFileDialog, ByVal FileVersion As DwgVersion)
        Dim dlg As New SaveFileDialog
        dlg.Filter = "Fichiers DWG(*.dwg)|*.dwg"
        If dlg.ShowDialog() = DialogResult.OK Then
            Dim My_class As Class_Outils = New Class_Outils
            ' Class_Outils.FileInUse decides here; when it returns True, a message is shown and
            ' nothing is written.
            If (Not My_class.FileInUse(dlg.FileName)) Then
                db.SaveAs(dlg.FileName, FileVersion)
                If Not OpenFileDialog_DWG Is Nothing Then
                    ' Keeps the caller's open dialog pointing at the new file so later saves and
                    ' titles use it.
                    OpenFileDialog_DWG.FileName = dlg.FileName
                End If
            Else
                MsgBox("Fichier en cours d'utilisation", vbExclamation, "DRANERO-BrasaNix")
                bool_save = False
            End If
        Else
            bool_save = False
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds attributes on a block reference: for each AttributeDefinition in its block record,
    ''' a new AttributeReference is placed using the reference's transform. References already
    ''' present are not checked, so each call appends another set.
    ''' </summary>
    Public Sub Actualisation_attribut(ByVal brefId As ObjectId)
        Using bref As BlockReference = DirectCast(brefId.GetObject(OpenMode.ForWrite, False, True), BlockReference)
            ' The block record is opened for write and released in the Finally, even if building
            ' an attribute fails.
            Dim myRec As BlockTableRecord = DirectCast(bref.BlockTableRecord.GetObject(OpenMode.ForWrite, False, True), BlockTableRecord)
            Try
                If myRec.HasAttributeDefinitions Then
                    ' Enumerating a BlockTableRecord yields the ObjectIds of every entity in the
                    ' definition; only AttributeDefinitions are used.
                    For Each atrId As ObjectId In myRec
                        Using obj As DBObject = atrId.GetObject(OpenMode.ForRead)
                            If TypeOf obj Is AttributeDefinition Then
                                Using attDef As AttributeDefinition = DirectCast(obj, AttributeDefinition)
                                    Using attRef As New AttributeReference()
                                        ' BlockTransform carries the reference's position, scale
                                        ' and rotation, so each attribute lands where the
                                        ' definition sits relative to this insertion.
                                        attRef.SetAttributeFromBlock(attDef, bref.BlockTransform)
                                        bref.AttributeCollection.AppendAttribute(attRef)
                                    End Using
                                End Using
                            End If
                        End Using
                    Next
                End If
            Finally
                If myRec IsNot Nothing Then
                    myRec.Dispose()
                End If
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Copies the drawing beside itself as a .plsbak backup, overwriting any earlier backup. Every
    ''' error is ignored.
    ''' </summary>
    Public Sub Creation_Bac_DRANERO_File_DWG(ByVal Str_File_path As String)
        Try
            ' The last four characters are dropped and replaced, so "plan.dwg" gives
            ' "plan.plsbak". A path shorter than four characters makes Mid throw, which the empty
            ' Catch absorbs.
            Dim Str_adresse_bak As String = Mid(Str_File_path, 1, Str_File_path.Length - 4) & ".plsbak"
            My.Computer.FileSystem.CopyFile(Str_File_path, Str_adresse_bak, True)
        Catch ex As System.Exception

        End Try
    End Sub

    ''' <summary>
    ''' A forced collection and a wait for pending finalizers run first, so unreferenced Teigha
    ''' wrappers finalize before the device, the database and then the services are disposed. Each
    ''' Dispose failure is ignored. The ByRef variables are not set to Nothing, so the caller still
    ''' holds the disposed objects.
    ''' </summary>
    Public Sub Arret_Teigha(ByRef hDevice As LayoutHelperDevice, ByRef db As Database, ByRef svcs As Services)
        'Pour liberer le DWG
        System.GC.Collect()
        System.GC.WaitForPendingFinalizers()
        ' The device is disposed before the database whose views it draws.
        If Not hDevice Is Nothing Then
            Try
                hDevice.Dispose()

            Catch : End Try
        End If

        If Not db Is Nothing Then
            Try
                db.Dispose()

            Catch
            End Try
        End If

        ' Services are disposed last, after every object created under them.
        If (Not svcs Is Nothing) Then
            Try
                svcs.Dispose()

            Catch
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Fills the combo with layout names sorted by tab order. A DataGridView that is never shown
    ''' serves as a two-column sortable table.
    ''' </summary>
    Public Sub Liste_Layout_dans_ToolStripcombobox(ByRef MyCombobox As ToolStripComboBox, ByRef db As Database)
        MyCombobox.Items.Clear()
        'TRI
        Dim dt As New DataGridView
        ' The TabOrder column holds integers, so the sort below is numeric. With Model at 0,
        ' Layout1 at 1 and Layout2 at 2, the combo lists them in that order.
        dt.Columns.Add("Column_Name", "Column_Name") 'Nom du layout
        dt.Columns.Add("Column_TabOrder", "Column_TabOrder") 'Position du layout
        Using myTrans As Transaction = db.TransactionManager.StartTransaction()
            Dim myDict As DBDictionary = db.LayoutDictionaryId.GetObject(OpenMode.ForRead)
            Try
                ' Each layout dictionary entry maps the layout name (Key) to the ObjectId of its
                ' Layout object (Value).
                For Each myDictEntry As DBDictionaryEntry In myDict
                    Dim i As Integer = dt.Rows.Add()
                    Dim pt As ObjectId = myDictEntry.Value
                    Using db.TransactionManager
                        Using obj As DBObject = myTrans.GetObject(pt, OpenMode.ForRead, False, True)
                            Dim myLay As Layout = obj
                            dt.Item("Column_TabOrder", i).Value = myLay.TabOrder
                            dt.Item("Column_Name", i).Value = myDictEntry.Key
                        End Using
                    End Using
                Next
            Finally
                If myDict IsNot Nothing Then
                    myDict.Dispose()
                End If
            End Try
        End Using
        ' Sorting follows the tab order instead of the dictionary's own key order.
        dt.Sort(dt.Columns("Column_TabOrder"), System.ComponentModel.ListSortDirection.Ascending)
        For intX As Integer = 0 To dt.RowCount - 1
            ' Reads as (value = "") = False. Under VB comparison, Nothing equals "", so rows whose
            ' name cell was never filled are also skipped.
            If dt.Item("Column_Name", intX).Value = "" = False Then
                MyCombobox.Items.Add(dt.Item("Column_Name", intX).Value)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Opens a DWG without any graphics device, for reading data only. On a Teigha error the
    ''' message is shown and db stays the new, empty Database.
    ''' </summary>
    Public Sub Open_Lite_DWG_Database(ByRef db As Database, ByVal Str_adresse_fichier_dwg As String)
        Try
            ' The False, False arguments create an empty database without default objects, which
            ' ReadDwgFile then fills.
            db = New Database(False, False)
            ' OpenForReadAndAllShare lets other processes keep the file open; no password is
            ' supplied.
            db.ReadDwgFile(Str_adresse_fichier_dwg, FileOpenMode.OpenForReadAndAllShare, False, Nothing)
        Catch ex As Teigha.Runtime.Exception
            MsgBox(ex.Message)

        End Try
    End Sub

    ''' <summary>
    ''' Opens a DWG and displays it in Panel1. Order matters: read the file, build hDevice, make db
    ''' the working database, then query LayoutManager.Current, which reads the working database.
    ''' Only Teigha.Runtime.Exception is caught; it sets Bool_Erreur to True, and any other
    ''' exception reaches the caller.
    ''' </summary>
    Public Sub Open_DWG(ByRef db As Database, ByRef hDevice As LayoutHelperDevice, ByRef lm As LayoutManager, ByRef MyCombobox As ToolStripComboBox, ByRef Panel1 As Panel, ByVal Str_adresse_fichier_dwg As String, Optional ByVal MYToolStripcombobox As ToolStripComboBox = Nothing, Optional ByVal Bool_Active_Espace_modele As Boolean = False, Optional ByRef Bool_Erreur As Boolean = False)
        Try
            db = New Database(False, False)
            ' Same share mode as Open_Lite_DWG_Database, with an empty password and the last flag
            ' False.
            db.ReadDwgFile(Str_adresse_fichier_dwg, FileOpenMode.OpenForReadAndAllShare, False, "", False)
            ' Fills hDevice through its ByRef parameter; the device draws into Panel1's window
            ' handle.
            initializeGraphics(Panel1, db, hDevice)
            ' When the shared flag Bool_ne_plus_afficher_image on Form_Schema_Elec is True, the
            ' first redraw is skipped.
            If Form_Schema_Elec.Bool_ne_plus_afficher_image = False Then
                hDevice.Update()
            End If
            ' Must come before LayoutManager.Current, which works on the working database.
            HostApplicationServices.WorkingDatabase = db
            lm = LayoutManager.Current
            ' MYToolStripcombobox acts only as a switch: the list and the current layout name go
            ' into MyCombobox.
            If Not MYToolStripcombobox Is Nothing Then
                Liste_Layout_dans_ToolStripcombobox(MyCombobox, db)
                Dim lm1 As LayoutManager = LayoutManager.Current
                MyCombobox.Text = lm1.CurrentLayout
            End If
            If Bool_Active_Espace_modele = True Then
                ' With Option Compare Text, "model" or "MODEL" already counts as Model, so Text is
                ' rewritten only for other names.
                If MyCombobox.Text = "Model" = False Then
                    MyCombobox.Text = "Model"
                End If
            End If

        Catch ex As Teigha.Runtime.Exception
            MsgBox(ex.Message)
            Bool_Erreur = True
        End Try
    End Sub

    ''' <summary>
    ''' Loads the WinGDI module, points a new device at the panel's window handle, and wraps it in a
    ''' LayoutHelperDevice over db's active layout. The result goes out through hDevice. Any failure
    ''' is swallowed, leaving hDevice at its previous value.
    ''' </summary>
    Public Sub initializeGraphics(ByRef panel1 As Panel, ByRef db As Database, ByRef hDevice As LayoutHelperDevice)
        Try
            ' The third argument asks DynamicLinker to raise an error if the module cannot be
            ' loaded, and the empty Catch then absorbs it.
            Using gsModule As GsModule = SystemObjects.DynamicLinker.LoadModule("WinGDI.txv", False, True)
                Using device As Teigha.GraphicsSystem.Device = gsModule.CreateDevice()

                    Using properties As Teigha.Runtime.Dictionary = device.Properties
                        ' Each property is set only when the device exposes it, so drivers without
                        ' that option are left unchanged.
                        If properties.Contains("WindowHWND") Then properties.AtPut("WindowHWND", New RxVariant(panel1.Handle.ToInt32()))
                        If properties.Contains("DoubleBufferEnabled") Then properties.AtPut("DoubleBufferEnabled", New RxVariant(True))
                        If properties.Contains("EnableSoftwareHLR") Then properties.AtPut("EnableSoftwareHLR", New RxVariant(True))
                        If properties.Contains("DiscardBackFaces") Then properties.AtPut("DiscardBackFaces", New RxVariant(True))
                    End Using

                    ' Create GsConfig
                    Dim ctx As ContextForDbDatabase = New ContextForDbDatabase(db) With {.UseGsModel = True}
                    ' Create LayoutHelper
                    hDevice = LayoutHelperDevice.SetupActiveLayoutViews(device, ctx)
                    ' The dark palette matches a dark drawing background.
                    hDevice.SetLogicalPalette(Teigha.GraphicsSystem.Device.DarkPalette)
                End Using
            End Using
            Dim rect As Rectangle = panel1.Bounds
            ' Gives the views the panel's size so the drawing's aspect ratio follows the control.
            hDevice.OnSize(rect)
            hDevice.ActiveView.Zoom(1)
            ' Zoom(1) leaves the scale as it is; Dolly then shifts the view 10 units along the eye
            ' X axis.
            hDevice.ActiveView.Dolly(10, 0, 0)
        Catch

        End Try
    End Sub

    ''' <summary>
    ''' Zooms the active view so the world-space box from pt1 to pt2 fills the screen, centred on
    ''' the box.
    ''' </summary>
    Public Sub ZoomWindow(ByRef hDevice As LayoutHelperDevice, pt1 As Point3d, pt2 As Point3d)
        Using active_view As View = hDevice.ActiveView
            Using pe As AbstractViewPE = New AbstractViewPE(active_view)
                ' Both corners go into eye coordinates, where X and Y are screen directions, so
                ' the box's on-screen width and height can be measured.
                pt1 = pt1.TransformBy(pe.WorldToEye)
                pt2 = pt2.TransformBy(pe.WorldToEye)
                Dim v As Vector3d = pt2 - pt1
                ' A box flatter than 1e-10 on either axis is ignored; dividing by its width or
                ' height below would give an infinite zoom.
                If v.X < -1.0E-10 OrElse v.X > 1.0E-10 Then
                    If v.Y < -1.0E-10 OrElse v.Y > 1.0E-10 Then
                        Dim ptc As Point3d = pt1 + (v / 2)
                        ' The eye system has the view target at its origin, so the box centre as a
                        ' vector is exactly the pan offset.
                        active_view.Dolly(ptc.GetAsVector())
                        Dim dWidth As Double = active_view.FieldWidth / Math.Abs(v.X)
                        Dim dHeight As Double = active_view.FieldHeight / Math.Abs(v.Y)
                        ' The smaller ratio keeps both sides in view. With a 100x50 field and a
                        ' 20x20 box, the ratios are 5 and 2.5; zooming by 2.5 gives a 40x20 field
                        ' that holds the box.
                        active_view.Zoom(If(dWidth < dHeight, dWidth, dHeight))
                    End If
                End If
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Returns the name a block reference was defined with. Plain names pass through. Anonymous
    ''' names containing "*" are resolved through Str_True_Name_Bloc_ANONYME, and dynamic blocks
    ''' through their dynamic block record.
    ''' </summary>
    Public Function Str_True_Name_Bloc_Dynamique(ByRef Database As Database, ByRef ta As Transaction, ByRef Bloc_en_cours As BlockReference) As String
        Dim Name_Bloc As String
        Name_Bloc = Bloc_en_cours.Name
        ' Parsed as (IsDynamicBlock = True) = False, so this branch handles non-dynamic
        ' references.
        If Bloc_en_cours.IsDynamicBlock = True = False Then
            If Bloc_en_cours.Name.Contains("*") = True Then
                ' A separate instance is created only to call the resolver and is disposed at End
                ' Using.
                Using dranero_class_teigha As New Class_DRANERO_Teigha
                    Name_Bloc = dranero_class_teigha.Str_True_Name_Bloc_ANONYME(Database, ta, Bloc_en_cours)
                End Using
            Else
                Name_Bloc = Bloc_en_cours.Name
            End If
        Else
            ' A dynamic reference usually points at an anonymous copy of its block;
            ' DynamicBlockTableRecord is the definition that copy came from.
            Dim dynBlockRecId As ObjectId = Bloc_en_cours.DynamicBlockTableRecord
            Using dynBlockTableRecord As BlockTableRecord = DirectCast(ta.GetObject(dynBlockRecId, OpenMode.ForRead), BlockTableRecord)
                Name_Bloc = dynBlockTableRecord.Name
                ' Only a record that is itself anonymous needs the XData lookup.
                If InStr(Name_Bloc, "*") <> 0 Then
                    Dim rbkc As ResultBuffer = dynBlockTableRecord.XData
                    If Not rbkc Is Nothing Then
                        Dim rbe As ResultBufferEnumerator = rbkc.GetEnumerator()
                        While rbe.MoveNext
                            ' The true name is stored in XData as the item right after the
                            ' "AcDbDynamicBlockTrueName" application name, so the enumerator is
                            ' advanced once more and that value is read.
                            If rbe.Current.Value.ToString = "AcDbDynamicBlockTrueName" = True Then
                                Try
                                    ' If the marker is the last item, reading Current can throw;
                                    ' the empty Catch absorbs it, the loop's next MoveNext returns
                                    ' False, and the record name is kept.
                                    rbe.MoveNext()
                                    Name_Bloc = rbe.Current.Value.ToString
                                    Exit While
                                Catch : End Try
                            End If
                        End While
                    End If
                End If
            End Using
        End If


        Return Name_Bloc
    End Function

    ''' <summary>
    ''' Resolves an anonymous block name. It finds the block record with that name, takes a handle
    ''' stored in its XData, finds the record with that handle, and reads its true name. If no
    ''' handle is found, the reference's own name is returned.
    ''' </summary>
    Public Function Str_True_Name_Bloc_ANONYME(ByRef Database As Database, ByRef ta As Transaction, ByRef Bloc_en_cours As BlockReference) As String
        Dim Name_Bloc As String
        Dim Handle_block_def As String = ""
        Name_Bloc = Bloc_en_cours.Name
        Using myBlkTbl As BlockTable = DirectCast(ta.GetObject(Database.BlockTableId, OpenMode.ForRead), BlockTable)
            ' The first pass visits every record and does not stop at a match.
            For Each Obj_id_Enumerate As ObjectId In myBlkTbl
                Using entBlkTblRecord As BlockTableRecord = DirectCast(ta.GetObject(Obj_id_Enumerate, OpenMode.ForRead), BlockTableRecord)
                    If entBlkTblRecord.Name = Name_Bloc = True Then
                        If entBlkTblRecord.XData IsNot Nothing Then
                            For Each resBuffer As TypedValue In entBlkTblRecord.XData
                                ' DXF group code 1005 marks a database handle in XData. If several
                                ' are present, the last one wins.
                                If resBuffer.TypeCode.ToString = "1005" Then
                                    Handle_block_def = resBuffer.Value.ToString
                                End If
                            Next
                        End If
                    End If
                End Using
            Next
            ' An empty string means no source handle was found, so the second pass is skipped.
            If Handle_block_def <> "" Then
                For Each Obj_id_Enumerate As ObjectId In myBlkTbl
                    Using entBlkTblRecord As BlockTableRecord = DirectCast(ta.GetObject(Obj_id_Enumerate, OpenMode.ForRead), BlockTableRecord)
                        ' The comparison is case-insensitive under Option Compare Text, so
                        ' hexadecimal handles such as "1A" and "1a" match.
                        If entBlkTblRecord.Handle.ToString = Handle_block_def = True Then
                            Name_Bloc = Str_True_Name_Bloc_Dynamique_BLOC_TABLE_RECORD(ta, entBlkTblRecord)
                            Exit For
                        End If
                    End Using
                Next
            End If

        End Using
        Return Name_Bloc
    End Function

    ''' <summary>
    ''' Reads a block record's true name from its "AcDbDynamicBlockTrueName" XData entry, using the
    ''' same scan as Str_True_Name_Bloc_Dynamique. Names without "*" are returned unchanged.
    ''' </summary>
    Public Function Str_True_Name_Bloc_Dynamique_BLOC_TABLE_RECORD(ByRef ta As Transaction, ByRef Bloc_en_cours As BlockTableRecord) As String
        ' Define the name of the block table record
        Dim Name_Bloc As String = ""
        Name_Bloc = Bloc_en_cours.Name
        ' InStr returns 0 when no "*" is present, which skips the XData scan.
        If InStr(Name_Bloc, "*") <> 0 Then
            Dim rbkc As ResultBuffer = Bloc_en_cours.XData
            If Not rbkc Is Nothing Then
                Dim rbe As ResultBufferEnumerator = rbkc.GetEnumerator()
                While rbe.MoveNext
                    If rbe.Current.Value.ToString = "AcDbDynamicBlockTrueName" = True Then
                        Try
                            rbe.MoveNext()
                            Name_Bloc = rbe.Current.Value.ToString
                            Exit While
                        Catch : End Try
                    End If
                End While
            End If


        End If
        Return Name_Bloc
    End Function


    ' Commande d'exportation d'image
    Public Sub Image_export(ByVal database As Database, ByVal helperDevice As LayoutHelperDevice, ByVal pWidth As Integer, ByVal pHeight As Integer, ByVal Str_Adresse_image As String)
        ' Renders the drawing off screen at pWidth x pHeight and saves it as a JPEG. Each view of
        ' helperDevice is copied by index onto a bitmap device set up over database, so
        ' helperDevice must have at least as many views as that layout produces.
        Using pGsModule As GsModule = SystemObjects.DynamicLinker.LoadModule("WinDirectX.txv", False, True)
            ' A bitmap device draws into memory, not a window; its pixels are read back through
            ' the RasterImage property.
            Using pBitmapDevice As Device = pGsModule.CreateBitmapDevice

                Using pConfig As ContextForDbDatabase = New ContextForDbDatabase(database)

                    ' L'AutoCAD comme le HostApplicationServices attribue le logocal palette à helperDevice 
                    ' mais dans ce cas helperDevice est un device Autocad et c'est Teigha qui crée pBitmapDevice.
                    ' Donc il est impossible d'utiliser  : pBitmapDevice.LogicalPalette = HelperDevice.LogicalPalette
                    Using helperDevice2 As LayoutHelperDevice = LayoutHelperDevice.SetupActiveLayoutViews(pBitmapDevice, pConfig)
                        ' Mise à jour d'objet bitmapDevice avec la palette logique de device HelperDevice overture
                        helperDevice2.SetLogicalPalette(Device.LightPalette)
                        ' The light palette and white background give a printable image, unlike
                        ' the dark on-screen palette.
                        helperDevice2.BackgroundColor = System.Drawing.Color.White

                        ' The rectangle sets the output resolution, which need not match the panel
                        ' size.
                        Dim rect As Rectangle = New Rectangle(0, 0, pWidth, pHeight)
                        helperDevice2.OnSize(rect)
                        ' Dans certain cas d'image trop grand lors de la mise à jour de rectMaxSize dans le View  PE AbstractView 
                        ' ( par exemple avec le create layout devicve )-> bug lors de l'affichage
                        ' Donc dans la mise à jour de Bitmapdevice
                        ' Teigha 4 je récupère les rectangles des views Overture avec DgnViewPort et ma taille défini par l'utilisateur
                        For viewportId As Integer = 0 To helperDevice2.NumViews - 1
                            Using pViewPE As AbstractViewPE = New AbstractViewPE(helperDevice2.ViewAt(viewportId))
                                ' Copies the camera of the screen view with the same index onto
                                ' the bitmap view, so the image shows what the panel shows.
                                pViewPE.SetView(helperDevice.ViewAt(viewportId))
                            End Using
                        Next
                        ' Draws the scene into the device's raster buffer; RasterImage is read
                        ' only after this.
                        helperDevice2.Update()
                        Using properties As Teigha.Runtime.Dictionary = pBitmapDevice.Properties
                            ' Récupération de l'objet Instance de Device, à partir des Propriétés de Device
                            Dim disposableWrapper As Teigha.Runtime.DisposableWrapper = properties.At("RasterImage")
                            ' When the property holds no GIRasterImage, no file is written and no
                            ' error is raised.
                            If TypeOf disposableWrapper Is GIRasterImage Then
                                Dim rasterImage As Teigha.GraphicsInterface.GIRasterImage = TryCast(disposableWrapper, GIRasterImage)
                                ' BitmapDevice
                                ' copie de l'image générée par le pBitmapDevice ( résolution à 24bppRgb ) dans notre bitmap 
                                Dim imgExports As Bitmap = New Bitmap(pWidth, pHeight, Imaging.PixelFormat.Format24bppRgb)
                                Dim data() As Byte = rasterImage.ScanLines
                                Dim bmpData As Imaging.BitmapData = imgExports.LockBits(New Rectangle(0, 0, pWidth, pHeight), Imaging.ImageLockMode.ReadWrite, imgExports.PixelFormat)
                                ' data.Length bytes are written from Scan0, so ScanLines must fit
                                ' Stride × pHeight. A 24bpp row of 101 pixels is 303 bytes, padded
                                ' to a 304-byte GDI+ stride.
                                Marshal.Copy(data, 0, bmpData.Scan0, data.Length)
                                imgExports.UnlockBits(bmpData)
                                ' The vertical flip reverses the row order of the copied scan
                                ' lines before saving.
                                imgExports.RotateFlip(RotateFlipType.RotateNoneFlipY)
                                ' An existing file at Str_Adresse_image is overwritten by
                                ' Bitmap.Save.
                                imgExports.Save(Str_Adresse_image, System.Drawing.Imaging.ImageFormat.Jpeg)
                            End If
                            disposableWrapper.Dispose()
                        End Using
                    End Using
                End Using
            End Using
        End Using
    End Sub


    ''' <summary>
    ''' Returns {minX, minY, maxX, maxY} of the model-space block reference whose handle equals
    ''' str_handle_Bloc. All four stay 0 when no entity matches.
    ''' </summary>
    Public Function Boundig_bloc_Handle(ByRef db As Database, ByVal str_handle_Bloc As String) As Double()
        'Recherche sur handle du bloc
        Dim Tab_output(3) As Double
        ' The zeros double as the "not found" result returned at the end.
        Tab_output(0) = 0
        Tab_output(1) = 0
        Tab_output(2) = 0
        Tab_output(3) = 0
        Using Trans As Transaction = db.TransactionManager.StartTransaction()
            Dim myBlkTbl As BlockTable = db.BlockTableId.GetObject(OpenMode.ForRead)
            Try
                ' Only model space is searched, whatever space is current.
                Using myBlkRec As BlockTableRecord = Trans.GetObject(myBlkTbl(BlockTableRecord.ModelSpace), OpenMode.ForRead)
                    Using rec = myBlkRec.GetEnumerator
                        Try
                            Do While rec.MoveNext
                                Try
                                    Dim id = rec.Current
                                    ' Every failure inside one entity, including a matching entity
                                    ' that is not a BlockReference, hits the empty Catch below and
                                    ' the scan moves on.
                                    Using myEnt As DBObject = Trans.GetObject(id, OpenMode.ForRead, False, True)
                                        Dim Class_name As String = ""
                                        Try
                                            Class_name = myEnt.GetType.Name
                                        Catch
                                        End Try
                                        Dim Handle_str As String = myEnt.Handle.ToString
                                        ' Handle strings are hexadecimal, and the test is
                                        ' case-insensitive under Option Compare Text.
                                        If Handle_str = str_handle_Bloc = True Then
                                            Using myEnt_as_bref As BlockReference = DirectCast(myEnt, BlockReference)
                                                Tab_output(0) = myEnt_as_bref.GeometricExtents.MinPoint.X
                                                Tab_output(1) = myEnt_as_bref.GeometricExtents.MinPoint.Y
                                                Tab_output(2) = myEnt_as_bref.GeometricExtents.MaxPoint.X
                                                Tab_output(3) = myEnt_as_bref.GeometricExtents.MaxPoint.Y
                                                ' Returning from inside the Using blocks still runs
                                                ' the Finally, which disposes the block table.
                                                Return Tab_output
                                            End Using
                                        End If
                                    End Using
                                Catch
                                End Try
                            Loop
                        Catch
                        End Try
                    End Using
                End Using
            Finally
                If myBlkTbl IsNot Nothing Then
                    myBlkTbl.Dispose()
                End If
            End Try
        End Using
        Return Tab_output
    End Function

    ''' <summary>
    ''' Finds the block reference with the given handle in the current space and zooms the panel's
    ''' view onto its extents. If nothing matches, the view is left unchanged.
    ''' </summary>
    Public Sub Afficher_bloc_Handle(ByRef hDevice As LayoutHelperDevice, ByRef db As Database, ByRef Panel1 As Panel, ByVal str_handle_Bloc As String)
        'Recherche sur handle du bloc
        Using Trans As Transaction = db.TransactionManager.StartTransaction()
            Dim myBlkTbl As BlockTable = db.BlockTableId.GetObject(OpenMode.ForRead)
            Try
                ' The current space is searched, so in a paper-space layout, model-space blocks
                ' are not found.
                Using myBlkRec As BlockTableRecord = db.CurrentSpaceId.GetObject(OpenMode.ForWrite, False, True)
                    Using rec = myBlkRec.GetEnumerator
                        Try
                            Do While rec.MoveNext
                                Try
                                    Dim id = rec.Current
                                    Using myEnt As DBObject = Trans.GetObject(id, OpenMode.ForRead, False, True)
                                        Dim Class_name As String = ""
                                        Try
                                            Class_name = myEnt.GetType.Name
                                        Catch
                                        End Try
                                        Dim Handle_str As String = myEnt.Handle.ToString
                                        If Handle_str = str_handle_Bloc = True Then
                                            Using myEnt_as_bref As BlockReference = DirectCast(myEnt, BlockReference)
                                                Dim rect As Rectangle = Panel1.Bounds
                                                ' The device is resized to the panel before zooming,
                                                ' so ZoomWindow works on the current field size.
                                                hDevice.OnSize(rect)
                                                Try
                                                    ' Extents are in world coordinates; ZoomWindow
                                                    ' converts them to eye space. A failed zoom still
                                                    ' lets the redraw below happen.
                                                    ZoomWindow(hDevice, myEnt_as_bref.GeometricExtents.MinPoint, myEnt_as_bref.GeometricExtents.MaxPoint)
                                                Catch

                                                End Try

                                                If Form_Schema_Elec.Bool_ne_plus_afficher_image = False Then
                                                    hDevice.Update()
                                                End If
                                                ' Stops at the first match.
                                                Return
                                            End Using
                                        End If
                                    End Using
                                Catch
                                End Try
                            Loop
                        Catch
                        End Try
                    End Using
                End Using
            Finally
                If myBlkTbl IsNot Nothing Then
                    myBlkTbl.Dispose()
                End If
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Saves to the file db was read from. On a sharing violation the user may save elsewhere, in
    ''' the original DWG version. Other Teigha errors show a message; exceptions of other kinds
    ''' reach the caller. As in Save_AS_DB, bool_save is only ever cleared.
    ''' </summary>
    Public Sub Save_DB(ByRef db As Database, ByRef bool_save As Boolean, ByRef OpenFileDialog_DWG As OpenFileDialog)
        Try
            db.Save()
        Catch ex As Teigha.Runtime.Exception
            ' FileSharingViolation means another process holds the file; only this case offers a
            ' Save As.
            If ex.ErrorStatus = Teigha.Runtime.ErrorStatus.FileSharingViolation Then
                Dim Reponse_MsgBox As MsgBoxResult = MsgBox(My.Resources.Impossible_d_enregistrer_le_fi, vbYesNo, "DRANERO-BrasaNix - Lecture seul")
                If Reponse_MsgBox = MsgBoxResult.Yes Then
                    Dim dlg As New SaveFileDialog
                    dlg.Filter = "Fichiers DWG(*.dwg)|*.dwg"
                    If dlg.ShowDialog() = DialogResult.OK Then
                        ' OriginalFileVersion keeps the format the drawing was read in.
                        db.SaveAs(dlg.FileName, db.OriginalFileVersion)
                        If Not OpenFileDialog_DWG Is Nothing Then
                            OpenFileDialog_DWG.FileName = dlg.FileName
                            ' The window title is updated only when a dialog was passed in.
                            Form_Schema_Elec.Text = "DRANERO-BrasaNix - " & OpenFileDialog_DWG.FileName
                        End If
                    Else
                        bool_save = False
                        Exit Sub
                    End If
                Else
                    bool_save = False
                    Exit Sub
                End If
            Else
                ' Any other Teigha error, such as a failed write, ends here with bool_save False.
                MsgBox("Erreur sauvegarde, vérifier que votre fichier n'est pas ouvert", vbExclamation, "DRANERO-BrasaNix")
                bool_save = False
                Exit Sub
            End If
        End Try
    End Sub

    Public Sub Effacer_All_presentation(ByRef db As Database)
        'Créer un protection pour ne pas avoir à supprimer le dernier layout
        Dim lm As LayoutManager = LayoutManager.Current
        ' LayoutManager.Current acts on the working database, so db should be the database
        ' made working in Open_DWG. The placeholder layout is never deleted by the loop below,
        ' so a second call finds it already there.
        Try
            ' Fails when the layout already exists, for example on a second call; the empty Catch
            ' lets the method continue.
            lm.CreateLayout("DRANERO BRASANIX")
        Catch
        End Try
        Using myTrans As Transaction = db.TransactionManager.StartTransaction()
            Dim myDict As DBDictionary = db.LayoutDictionaryId.GetObject(OpenMode.ForRead)
            Try
                ' Every layout except Model and the placeholder is deleted by name through the
                ' LayoutManager.
                For Each myDictEntry As DBDictionaryEntry In myDict
                    ' Keys are upper-cased before comparing, so any casing of "Model" is kept.
                    If myDictEntry.Key.ToUpper = "MODEL" = False Then
                        If myDictEntry.Key.ToUpper = "DRANERO BRASANIX" = False Then
                            Try
                                ' A layout that cannot be deleted is skipped without stopping the
                                ' loop.
                                lm.DeleteLayout(myDictEntry.Key)
                            Catch
                            End Try

                        End If
                    End If

                Next
            Finally
                If myDict IsNot Nothing Then
                    myDict.Dispose()
                End If
            End Try
            ' The transaction only reads the layout dictionary; the deletions themselves go
            ' through the LayoutManager.
            myTrans.Commit()
        End Using

    End Sub

    ''' <summary>
    ''' Erases every entity in model space and commits. Block definitions and paper-space content
    ''' stay in the database.
    ''' </summary>
    Public Sub Effacer_all_espace_object_DB(ByRef db As Database)
        Using myTrans As Transaction = db.TransactionManager.StartTransaction()
            Dim bt As BlockTable = DirectCast(db.BlockTableId.GetObject(OpenMode.ForWrite, False, True), BlockTable)
            Try
                Using myMsDef As BlockTableRecord = DirectCast(myTrans.GetObject(bt(BlockTableRecord.ModelSpace), OpenMode.ForWrite, False, True), BlockTableRecord)
                    ' Each entity is opened for write with forceOpenOnLockedLayer True, so
                    ' entities on locked layers are erased too.
                    For Each myId_Ent As ObjectId In myMsDef
                        ' An entity that cannot be opened or erased is skipped, and the rest are
                        ' still erased.
                        Try
                            Using myEnt As DBObject = myTrans.GetObject(myId_Ent, OpenMode.ForWrite, False, True)
                                myEnt.Erase()
                            End Using
                        Catch
                        End Try
                    Next
                End Using
            Finally
                If bt IsNot Nothing Then
                    bt.Dispose()
                End If
            End Try
            myTrans.Commit()
        End Using
    End Sub

    Private Sub zoom_extents(ByRef db As Database, ByRef pView As View, ByRef pVpObj As DBObject)
        '// Based on the Autodesk DevTV Video: Including Get View Extents of Layouts: http://tv.autodesk.com/video/2d210378-8d47-464d-8fe3-6c4b4bc8184f

        On Error Resume Next

        ' On Error Resume Next above means any failing step, such as the extents query, is skipped
        ' and execution goes on to ZoomExtents.
        Using pAbsV As AbstractViewPE = New AbstractViewPE(pView)
            Using eName As BoundBlock3d = New BoundBlock3d
                ' bOk reports whether the view could compute extents into eName.
                Dim bOk As Boolean = pAbsV.GetViewExtents(eName)

                '// Special case when paper view is selected from Ribbon.
                '// We use model view extents. Proceed only if we are in paper view
                '// and extents query is Ok
                If TypeOf pVpObj Is Teigha.DatabaseServices.Viewport AndAlso CType(pVpObj, Teigha.DatabaseServices.Viewport).Number = 1 Then
                    '// Some layouts have weird viewport with sizes like 10^19.
                    '// It looks like if no extents defined for viewport. Use layout extents for such ones.

                    If Not bOk OrElse eName.GetMinimumPoint.X >= eName.GetMaximumPoint.X OrElse eName.GetMinimumPoint.Y >= eName.GetMaximumPoint.Y Then
                        ' get_layout_extents overwrites eName with paper-space layout extents and
                        ' reports whether they are non-degenerate.
                        bOk = get_layout_extents(db, pView, eName)
                    End If
                Else
                    If Not bOk Then
                        ' Outside the special paper viewport, the layout fallback is used only
                        ' when the extents query fails.
                        bOk = get_layout_extents(db, pView, eName)
                    End If
                End If

                ' Runs even when bOk is False, using whatever box eName holds.
                pAbsV.ZoomExtents(eName)
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Fills bbox from the paper-space layout and returns True unless its min and max points
    ''' coincide. The block table is disposed in the Finally on every path.
    ''' </summary>
    Private Function get_layout_extents(ByVal db As Database, ByVal pView As View, ByRef bbox As Teigha.Geometry.BoundBlock3d) As Boolean
        Dim pBlkTbl As BlockTable = db.BlockTableId.GetObject(OpenMode.ForRead)
        Try
            ' Always reads the PaperSpace record's layout, whichever layout pView belongs to.
            Using pBlkRec As BlockTableRecord = pBlkTbl.Item(BlockTableRecord.PaperSpace).GetObject(OpenMode.ForRead)
                Using pLayout As Layout = pBlkRec.LayoutId.GetObject(OpenMode.ForRead)
                    Dim eName As Extents3d = New Extents3d
                    If pLayout.GetViewports.Count > 0 Then
                        Dim bFirst As Boolean = True
                        For Each vpid As ObjectId In pLayout.GetViewports
                            If bFirst Then
                                bFirst = False
                            Else
                                Using pVP As Teigha.DatabaseServices.Viewport = vpid.GetObject(OpenMode.ForRead)
                                End Using
                            End If
                        Next

                        eName.TransformBy(pView.ViewingMatrix)
                        bbox.Set(eName.MinPoint, eName.MaxPoint)
                    Else
                        ' A layout with no viewports uses its own stored Extents.
                        eName = pLayout.Extents
                    End If
                    bbox.Set(eName.MinPoint, eName.MaxPoint)
                    ' A zero-size box, with min equal to max, is reported as False.
                    Return eName.MinPoint <> eName.MaxPoint
                End Using
            End Using
        Finally
            If pBlkTbl IsNot Nothing Then
                pBlkTbl.Dispose()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Gets the active ViewportTableRecord ObjectId.
    ''' </summary>
    ''' <param name="database">The Database object.</param>
    Private Shared Function active_viewport_id(ByVal database As Database) As ObjectId
        ' TileMode True means model space is active; the id is then the current
        ' ViewportTableRecord.
        If database.TileMode Then
            Return database.CurrentViewportTableRecordId
        Else
            ' In paper space, the id is the layout's current Viewport entity, reached through the
            ' current space's block record.
            Using pTrans As Transaction = database.TransactionManager.StartTransaction
                Using pView As BlockTableRecord = database.CurrentSpaceId.GetObject(OpenMode.ForRead)
                    Using layout As Layout = pView.LayoutId.GetObject(OpenMode.ForRead)
                        ' The id is returned as the Using blocks close; the ObjectId is a value
                        ' and stays valid after the objects are disposed.
                        Return layout.CurrentViewportId
                    End Using
                End Using
            End Using
        End If
    End Function


    ''' <summary>
    ''' Zooms the active view to the drawing's extents and writes that view into the active viewport
    ''' object, so a later save keeps it.
    ''' </summary>
    Public Sub Modification_View_Extents_et_save_localisation_view(ByRef db As Database, ByRef hDevice As LayoutHelperDevice)
        '--------------------------------------------------------------------
        'FUNCTION PERMET DE CHANGER LA VIEW ET D'EN SAUVEGARDER LE RESULTAT
        '--------------------------------------------------------------------
        Using pTrans As Transaction = db.TransactionManager.StartTransaction
            ' Opening the viewport object for write is needed for SetView below to change it.
            Using vpObject As DBObject = active_viewport_id(db).GetObject(OpenMode.ForWrite, False, True)
                ' AbstractViewportData handles both kinds of id from active_viewport_id, a
                ' ViewportTableRecord or a Viewport entity.
                Using pVpData As AbstractViewportData = New AbstractViewportData(vpObject)
                    Using pNewView As View = hDevice.ActiveView
                        ' Changes only the on-screen view; nothing reaches the database until
                        ' SetView.
                        zoom_extents(db, pNewView, vpObject)
                        ' Copies the zoomed camera into the viewport object, to be stored at
                        ' Commit.
                        pVpData.SetView(pNewView)
                        pVpData.Dispose()
                        vpObject.Dispose()
                        hDevice.Update()
                        If Form_Schema_Elec.Bool_ne_plus_afficher_image = False Then
                            hDevice.Update()
                        End If
                    End Using
                End Using
            End Using
            pTrans.Commit()
        End Using
    End Sub

    ''' <summary>
    ''' Stores the current on-screen pan and zoom of the active view into the active viewport
    ''' object, so saving the drawing keeps that view.
    ''' </summary>
    Public Sub Save_localisation_view(ByRef db As Database, ByRef hDevice As LayoutHelperDevice)
        Using myTrans As Transaction = db.TransactionManager.StartTransaction
            Using vpObject As DBObject = active_viewport_id(db).GetObject(OpenMode.ForWrite, False, True)
                ' Same wrapping as in Modification_View_Extents_et_save_localisation_view, without
                ' the zoom to extents.
                Dim pVpData As AbstractViewportData = New AbstractViewportData(vpObject)
                Dim pNewView As View = hDevice.ActiveView
                pVpData.SetView(pNewView)
                pVpData.Dispose()
                vpObject.Dispose()
            End Using
            ' Committing writes the new viewport view into the database; without it, the change
            ' would be discarded.
            myTrans.Commit()
        End Using
    End Sub


End Class
