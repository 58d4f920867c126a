Imports System.Reflection
Imports Teigha.DatabaseServices

' The program behind its licence gate: the main window with what LOAD_LOGICIEL does after a
' granted login, and a copy of a shipped model opened as the user's schematic.
Public Module Programme

    Private Prepare As Boolean

    Public ReadOnly Property Fenetre As Form_Schema_Elec
        Get
            Return DordeZa.My.MyProject.Forms.Form_Schema_Elec
        End Get
    End Property

    ''' <summary>The program's Resources\MyDRANEROBrasaNix folder beside its exe.</summary>
    Public ReadOnly Property Ressources As String
        Get
            Return Path.Combine(Path.GetDirectoryName(GetType(Form_Schema_Elec).Assembly.Location), "Resources", "MyDRANEROBrasaNix")
        End Get
    End Property

    Public Function Nouveau_dossier() As String
        Dim d = Path.Combine(Path.GetTempPath(), "dordeza-tests", Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(d)
        Return d
    End Function

    ''' <summary>Calls a member that the program keeps Private.</summary>
    Public Function Appeler(cible As Object, nom As String, ParamArray args As Object()) As Object
        Dim m = cible.GetType().GetMethod(nom, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance)
        Try
            Return m.Invoke(cible, args)
        Catch ex As TargetInvocationException
            Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(ex.InnerException).Throw()
            Return Nothing
        End Try
    End Function

    Public Function Champ(cible As Object, nom As String) As Object
        Return cible.GetType().GetField(nom, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).GetValue(cible)
    End Function

    ''' <summary>A click on a button of a window (never shown here, so Button.PerformClick would not fire).</summary>
    Public Sub Cliquer(bouton As Button)
        Appeler(bouton, "OnClick", EventArgs.Empty)
    End Sub

    Public Sub Touche(g As DataGridView, caractere As Char)
        Appeler(g, "OnKeyPress", New KeyPressEventArgs(caractere))
    End Sub

    ''' <summary>The texts of a column, new row left out.</summary>
    Public Function Valeurs(g As DataGridView, colonne As String) As String()
        Return g.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).Select(Function(r) Convert.ToString(r.Cells(colonne).Value)).ToArray()
    End Function

    ''' <summary>One block reference of a drawing's model space, as read back from its file.</summary>
    Public Class Bloc
        Public Nom As String
        Public Handle As String
        Public Position As Teigha.Geometry.Point3d
        ''' <summary>The dynamic property of type code 1 (visibility state).</summary>
        Public Visibilite As String
        Public ReadOnly Proprietes As New Dictionary(Of String, Object)
        Public ReadOnly Attributs As New Dictionary(Of String, String)
        Public Function Attribut(tag As String) As String
            Dim v As String = Nothing
            Return If(Attributs.TryGetValue(tag, v), v, Nothing)
        End Function
    End Class

    Public Function Blocs(chemin As String) As List(Of Bloc)
        Dim liste As New List(Of Bloc)
        Using db As New Database(False, False)
            db.ReadDwgFile(chemin, FileOpenMode.OpenForReadAndAllShare, False, "")
            Using tr = db.TransactionManager.StartTransaction()
                Dim bt = CType(tr.GetObject(db.BlockTableId, OpenMode.ForRead), BlockTable)
                Dim ms = CType(tr.GetObject(bt(BlockTableRecord.ModelSpace), OpenMode.ForRead), BlockTableRecord)
                For Each id As ObjectId In ms
                    Dim br = TryCast(tr.GetObject(id, OpenMode.ForRead), BlockReference)
                    If br Is Nothing Then Continue For
                    Dim b As New Bloc With {.Nom = br.Name, .Handle = br.Handle.ToString(), .Position = br.Position}
                    For Each p As DynamicBlockReferenceProperty In br.DynamicBlockReferencePropertyCollection
                        b.Proprietes(p.PropertyName) = p.Value
                        If p.PropertyTypeCode = 1 Then b.Visibilite = CStr(p.Value)
                    Next
                    For Each aid As ObjectId In br.AttributeCollection
                        Dim a = CType(tr.GetObject(aid, OpenMode.ForRead), AttributeReference)
                        b.Attributs(a.Tag) = a.TextString
                    Next
                    liste.Add(b)
                Next
                tr.Commit()
            End Using
        End Using
        Return liste
    End Function

    ''' <summary>Marks the main window's drawing as changed or not (the question "save?" depends on it).</summary>
    Public Sub Modifie(f As Form_Schema_Elec, valeur As Boolean)
        GetType(Form_Schema_Elec).GetField("Bool_modification_du_dwg", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(f, valeur)
    End Sub

    ''' <summary>
    ''' Opens a copy of a shipped model ("Schema Elec.dwg", "Unifilaire.dwg") named nom in the main window, or in the
    ''' window f, and returns its path.
    ''' </summary>
    Public Function Ouvrir_modele(Optional modele As String = "Schema Elec.dwg", Optional f As Form_Schema_Elec = Nothing, Optional nom As String = "Schema.dwg") As String
        If f Is Nothing Then
            f = Fenetre
            If Not Prepare Then
                Appeler(f, "MAJ_Indice_Revision")
                Appeler(f, "Intialiser_logiciel")
                Prepare = True
            End If
        End If
        Dim chemin = Path.Combine(Nouveau_dossier(), nom)
        File.Copy(Path.Combine(Ressources, "Save DRANERO", modele), chemin)
        Dim ok As Boolean
        f.Lancement_application(ok, chemin, chemin)
        Assert.True(ok)
        f.bool_open_dwg = True
        Return chemin
    End Function

End Module
