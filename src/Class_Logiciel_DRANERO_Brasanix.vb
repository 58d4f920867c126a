' Builds the file and folder paths the program uses, from two roots. One root is a per-user
' "DRANERO BRASANIX\MyDRANEROBrasaNix" folder under LocalApplicationData. The other is a
' "Resources\MyDRANEROBrasaNix" tree next to the running assembly, which holds the shipped
' defaults. Some user-side getters first create the folders with
' Verification_et_creation_path_dossier_user. Path_myplsbrasanix_ini copies the shipped
' DRANERO.ini into the user folder when it is missing. The installation-side getters only compute
' paths and never touch the disk.
Imports System.IO

Public Class Class_Logiciel_DRANERO_Brasanix

    ''' <summary>
    ''' Creates the base folder and then its MyDRANEROBrasaNix subfolder, in that order, and returns
    ''' the TABLEAU.ini path inside them, whether or not the file exists.
    ''' </summary>
    Public Function Path_SAVE_INI_TABLEAU_CONSTANCE() As String


        ''CREATION DOSSIER MyDRANEROBrasaNix

        Dim Str_path_fichier As String = ""

        ' An empty suffix makes the base "DRANERO BRASANIX" folder first, and the next call adds
        ' the subfolder under it.
        Verification_et_creation_path_dossier_user(Str_path_fichier)

        ' Replace is applied to the literal only, before concatenation, so the separator swap
        ' never alters the folder value added later.
        Str_path_fichier = "\MyDRANEROBrasaNix".Replace("\", IO.Path.DirectorySeparatorChar)

        ' Creates "...\DRANERO BRASANIX\MyDRANEROBrasaNix".
        Verification_et_creation_path_dossier_user(Str_path_fichier)

        ' The separator replacement covers only the literal suffix, not the LocalApplicationData
        ' part returned by GetFolderPath.
        Return Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\DRANERO BRASANIX\MyDRANEROBrasaNix\TABLEAU.ini".Replace("\", IO.Path.DirectorySeparatorChar)

    End Function
    ''' <summary>
    ''' Returns a fixed file name in the system temp folder; nothing is created or checked here.
    ''' </summary>
    Public Function Path_Temp_Licence_XML() As String

        Dim Path_Temp As String = IO.Path.GetTempPath

        ' GetTempPath returns a path ending in a separator, so plain concatenation gives a valid
        ' file path.
        Return Path_Temp & "LICENCE_TEMP.DRANERO"

    End Function

    ''' <summary>
    ''' Builds the folder path as the LocalApplicationData folder, then "\DRANERO BRASANIX", then
    ''' Str_fichier, and creates it. Str_fichier is passed ByRef but is only read, never reassigned.
    ''' </summary>
    Private Sub Verification_et_creation_path_dossier_user(ByRef Str_fichier As String)
        ''Creation_PathUser

        Dim Path_User As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\DRANERO BRASANIX".Replace("\", IO.Path.DirectorySeparatorChar) & Str_fichier

        ' The path is a folder, and File.Exists tests only for files, so this branch is taken each
        ' time the folder is not a file.
        If File.Exists(Path_User) = False Then

            ' Directory.CreateDirectory also creates any missing parent folders and leaves an
            ' existing folder unchanged, so repeated calls do no harm to existing content.
            Directory.CreateDirectory(Path_User)

        End If

    End Sub
    ''' <summary>
    ''' Unlike the licence and TABLEAU getters, this creates no folders, so the "Schéma Elec"
    ''' subfolder may not exist when the path is used.
    ''' </summary>
    Public Function Path_Schema_Elec_Modele_Dwg() As String

        Return Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\DRANERO BRASANIX\MyDRANEROBrasaNix\Schéma Elec\Schema Elec.dwg".Replace("\", IO.Path.DirectorySeparatorChar)

    End Function
    ''' <summary>
    ''' Follows the same two-step folder creation as Path_SAVE_INI_TABLEAU_CONSTANCE, then returns
    ''' the Licence.ini path without creating the file.
    ''' </summary>
    Public Function Path_myplsbrasanix_LICENCE() As String

        ''CREATION DOSSIER MyDRANEROBrasaNix

        Dim Str_path_fichier As String = ""

        ' With an empty suffix this creates only the base "DRANERO BRASANIX" folder.
        Verification_et_creation_path_dossier_user(Str_path_fichier)

        ' The subfolder name starts with a separator so that appending it to the base path gives
        ' "...\DRANERO BRASANIX\MyDRANEROBrasaNix".
        Str_path_fichier = "\MyDRANEROBrasaNix".Replace("\", IO.Path.DirectorySeparatorChar)

        Verification_et_creation_path_dossier_user(Str_path_fichier)

        Return Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\DRANERO BRASANIX\MyDRANEROBrasaNix\Licence.ini".Replace("\", IO.Path.DirectorySeparatorChar)

    End Function
    ''' <summary>
    ''' Copies Str_adresse_Save to Str_path_fichier_user only when the target file is absent, so a
    ''' user file that already exists is never replaced.
    ''' </summary>
    Private Sub Verification_et_creation_fichier_dossier_user(ByRef Str_path_fichier_user As String, Str_adresse_Save As String)

        ' The overwrite flag on the copy below only matters if the file appears between this check
        ' and the copy.
        If File.Exists(Str_path_fichier_user) = False Then

            'SI fichier n existe pas le créer 

            My.Computer.FileSystem.CopyFile(Str_adresse_Save, Str_path_fichier_user, True)

        End If

    End Sub

    ''' <summary>
    ''' Creates no folders itself, so the seeding copy depends on the destination folder being
    ''' writable at that moment.
    ''' </summary>
    Public Function Path_myplsbrasanix_ini() As String

        Dim Str_path_fichier As String

        'creation fichier ini automatique DRANERO.ini

        Str_path_fichier = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\DRANERO BRASANIX\MyDRANEROBrasaNix\DRANERO.ini".Replace("\", IO.Path.DirectorySeparatorChar)

        ' On first use the user's DRANERO.ini is seeded from the copy shipped next to the
        ' program.
        Verification_et_creation_fichier_dossier_user(Str_path_fichier, Path_myplsbrasanix_SAVE_ini)

        ' The same path is returned whether the file already existed or was just copied in.
        Return Str_path_fichier


    End Function
    ''' <summary>
    ''' Points to the licence file shipped with the program, as opposed to the user-side
    ''' Licence.ini.
    ''' </summary>
    Public Function Path_Fichier_Licence_XML() As String

        ' Trimming after the last separator keeps the trailing separator. For example
        ' "C:\App\Prog.dll" gives "C:\App\". If there is no separator, LastIndexOf gives -1, the
        ' length becomes 0, and the result is a relative path.
        Dim scriptPath As String = System.Reflection.Assembly.GetExecutingAssembly().Location
        'Retourne le path doù se trouve le fichier de licence xml 

        Dim Str_final_scriptPath As String = scriptPath.Substring(0, scriptPath.LastIndexOf(IO.Path.DirectorySeparatorChar) + 1)

        ' Resource files that are copied or opened as defaults sit in the "Save DRANERO"
        ' subfolder.
        Return Str_final_scriptPath & "Resources\MyDRANEROBrasaNix\Save DRANERO\LICENCE.DRANERO".Replace("\", IO.Path.DirectorySeparatorChar)


    End Function
    ''' <summary>
    ''' Returns the blank drawing, which sits directly in Resources\MyDRANEROBrasaNix and not in
    ''' "Save DRANERO".
    ''' </summary>
    Public Function Path_fichier_vide_dwg() As String

        Dim scriptPath As String = System.Reflection.Assembly.GetExecutingAssembly().Location

        Dim Str_final_scriptPath As String = scriptPath.Substring(0, scriptPath.LastIndexOf(IO.Path.DirectorySeparatorChar) + 1)

        Return Str_final_scriptPath & "Resources\MyDRANEROBrasaNix\DRANERO-BrasaNix.dwg".Replace("\", IO.Path.DirectorySeparatorChar)

    End Function
    ''' <summary>
    ''' Returns the shipped default copy of "Schema Elec.dwg". Path_Schema_Elec_Modele_Dwg names a
    ''' file of the same name in the user folder.
    ''' </summary>
    Public Function Path_Schema_Elec_SAVE_DRANERO_DWG() As String

        Dim scriptPath As String = System.Reflection.Assembly.GetExecutingAssembly().Location

        Dim Str_final_scriptPath As String = scriptPath.Substring(0, scriptPath.LastIndexOf(IO.Path.DirectorySeparatorChar) + 1)

        Return Str_final_scriptPath & "Resources\MyDRANEROBrasaNix\Save DRANERO\Schema Elec.dwg".Replace("\", IO.Path.DirectorySeparatorChar)

    End Function
    ''' <summary>
    ''' Same folder and trimming rule as above; only the file name differs.
    ''' </summary>
    Public Function Path_Schema_Elec_SAVE_DRANERO_DWG_UNIFILAIRE() As String

        Dim scriptPath As String = System.Reflection.Assembly.GetExecutingAssembly().Location

        Dim Str_final_scriptPath As String = scriptPath.Substring(0, scriptPath.LastIndexOf(IO.Path.DirectorySeparatorChar) + 1)

        Return Str_final_scriptPath & "Resources\MyDRANEROBrasaNix\Save DRANERO\Unifilaire.dwg".Replace("\", IO.Path.DirectorySeparatorChar)

    End Function
    ''' <summary>
    ''' Returns the shipped drawing whose name marks it as the Excel-based schema model.
    ''' </summary>
    Public Function Path_Schema_Elec_SAVE_DRANERO_DWG_EXCEL() As String

        Dim scriptPath As String = System.Reflection.Assembly.GetExecutingAssembly().Location

        Dim Str_final_scriptPath As String = scriptPath.Substring(0, scriptPath.LastIndexOf(IO.Path.DirectorySeparatorChar) + 1)

        Return Str_final_scriptPath & "Resources\MyDRANEROBrasaNix\Save DRANERO\MODEL-SCHEMA-EXCEL.dwg".Replace("\", IO.Path.DirectorySeparatorChar)

    End Function

    ''' <summary>
    ''' Like the blank drawing, LIGHT.txt is looked up outside "Save DRANERO". The returned path is
    ''' not checked for existence.
    ''' </summary>
    Public Function Path_Fichier_version_LIGHT() As String


        Dim scriptPath As String = System.Reflection.Assembly.GetExecutingAssembly().Location

        Dim Str_final_scriptPath As String = scriptPath.Substring(0, scriptPath.LastIndexOf(IO.Path.DirectorySeparatorChar) + 1)

        Return Str_final_scriptPath & "Resources\MyDRANEROBrasaNix\LIGHT.txt".Replace("\", IO.Path.DirectorySeparatorChar)


    End Function
    ''' <summary>
    ''' Returns the shipped Excel model workbook; the file is neither opened nor checked here.
    ''' </summary>
    Public Function Path_Schema_Elec_SAVE_DRANERO_FICHIER_MODEL_EXCEL() As String


        Dim scriptPath As String = System.Reflection.Assembly.GetExecutingAssembly().Location

        Dim Str_final_scriptPath As String = scriptPath.Substring(0, scriptPath.LastIndexOf(IO.Path.DirectorySeparatorChar) + 1)

        Return Str_final_scriptPath & "Resources\MyDRANEROBrasaNix\Save DRANERO\MODEL-DRANERO-BRASANIX-EXCEL.xlsx".Replace("\", IO.Path.DirectorySeparatorChar)


    End Function
    ''' <summary>
    ''' The cable-book workbook lives in "Save DRANERO" alongside the other Excel defaults.
    ''' </summary>
    Public Function Path_SCHEMA_ELEC_Carnet_Cables_SAVE_DRANERO_EXCEL() As String


        Dim scriptPath As String = System.Reflection.Assembly.GetExecutingAssembly().Location

        Dim Str_final_scriptPath As String = scriptPath.Substring(0, scriptPath.LastIndexOf(IO.Path.DirectorySeparatorChar) + 1)

        Return Str_final_scriptPath & "Resources\MyDRANEROBrasaNix\Save DRANERO\Schema Elec Carnet Cables.xlsx".Replace("\", IO.Path.DirectorySeparatorChar)


    End Function
    ''' <summary>
    ''' The file name contains spaces and a hyphen, so callers passing it to external tools must
    ''' quote it.
    ''' </summary>
    Public Function Path_EXCEL_FICHIER_VIDE() As String


        Dim scriptPath As String = System.Reflection.Assembly.GetExecutingAssembly().Location

        Dim Str_final_scriptPath As String = scriptPath.Substring(0, scriptPath.LastIndexOf(IO.Path.DirectorySeparatorChar) + 1)

        Return Str_final_scriptPath & "Resources\MyDRANEROBrasaNix\Save DRANERO\DRANERO-BrasaNix - Fichier VIDE.xlsx".Replace("\", IO.Path.DirectorySeparatorChar)


    End Function
    ''' <summary>
    ''' The name mentions the cable book, but it returns "SCHEMA ELEC EXCEL.xlsx", while
    ''' Path_SCHEMA_ELEC_Carnet_Cables_SAVE_DRANERO_EXCEL returns the cable-book file.
    ''' </summary>
    Public Function Path_CARNET_CABLES_EXCEL() As String


        Dim scriptPath As String = System.Reflection.Assembly.GetExecutingAssembly().Location

        Dim Str_final_scriptPath As String = scriptPath.Substring(0, scriptPath.LastIndexOf(IO.Path.DirectorySeparatorChar) + 1)

        Return Str_final_scriptPath & "Resources\MyDRANEROBrasaNix\Save DRANERO\SCHEMA ELEC EXCEL.xlsx".Replace("\", IO.Path.DirectorySeparatorChar)


    End Function
    ''' <summary>
    ''' Returns the same file as Path_Logo_Save_DRANERO.
    ''' </summary>
    Public Function Path_Logo_Modele_DRANERO() As String


        ' The installation folder is resolved on each call; no result is cached between getters.
        Dim scriptPath As String = System.Reflection.Assembly.GetExecutingAssembly().Location

        Dim Str_final_scriptPath As String = scriptPath.Substring(0, scriptPath.LastIndexOf(IO.Path.DirectorySeparatorChar) + 1)

        Return Str_final_scriptPath & "Resources\MyDRANEROBrasaNix\Save DRANERO\Logo.jpg".Replace("\", IO.Path.DirectorySeparatorChar)


    End Function
    Public Function Path_Logo_Save_DRANERO() As String


        ' Same resolution as every installation-side getter: the assembly's folder plus a fixed
        ' relative path.
        Dim scriptPath As String = System.Reflection.Assembly.GetExecutingAssembly().Location

        Dim Str_final_scriptPath As String = scriptPath.Substring(0, scriptPath.LastIndexOf(IO.Path.DirectorySeparatorChar) + 1)

        Return Str_final_scriptPath & "Resources\MyDRANEROBrasaNix\Save DRANERO\Logo.jpg".Replace("\", IO.Path.DirectorySeparatorChar)


    End Function

    ''' <summary>
    ''' Read-only default for the user's DRANERO.ini, which Path_myplsbrasanix_ini copies from.
    ''' </summary>
    Public Function Path_myplsbrasanix_SAVE_ini() As String

        ' The directory is derived from the assembly location, so this file must be deployed under
        ' Resources next to the program for the first-use copy in Path_myplsbrasanix_ini to
        ' succeed.
        Dim scriptPath As String = System.Reflection.Assembly.GetExecutingAssembly().Location

        Dim Str_final_scriptPath As String = scriptPath.Substring(0, scriptPath.LastIndexOf(IO.Path.DirectorySeparatorChar) + 1)

        Return Str_final_scriptPath & "Resources\MyDRANEROBrasaNix\Save DRANERO\DRANERO.ini".Replace("\", IO.Path.DirectorySeparatorChar)


    End Function
End Class
