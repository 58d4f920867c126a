' Stores and reloads application values, list-box items and grid contents as XML, both in the
' settings file at Myclass_logiciel.Path_myplsbrasanix_ini and in separate files whose paths the
' caller passes. Every read loads the whole file into an XmlDocument, finds section elements with
' GetElementsByTagName, which matches at any depth under the root, and walks their children. Every
' save loads or builds a whole document, edits it in memory and writes all of it back, so no
' document is kept between calls. Grids are flattened into one element per cell named
' ROW<row>-<column>, which the Open methods split back into a row number and a column index or
' name. Option Compare Text makes the = and <> string tests in this file case-insensitive, so tag
' and value matches ignore case.
Option Compare Text

Imports System.Xml

''' <summary>
''' Holds no cached XML; the only instance state is the Myclass_logiciel field that supplies the
''' settings file path.
''' </summary>
Public Class Class_Fichier_Ini

    ''' <summary>
    ''' Every INI read and write in this class takes its file path from Path_myplsbrasanix_ini on
    ''' this instance.
    ''' </summary>
    Public Myclass_logiciel As New Class_Logiciel_DRANERO_Brasanix

    ''' <summary>
    ''' Returns the text of the child named Str_Name_Valeur inside the section named Str_NOEUD, or
    ''' "" when the file cannot be loaded or no child matches. For example, with
    ''' &lt;GENERAL&gt;&lt;Langue&gt;FR&lt;/Langue&gt;&lt;/GENERAL&gt;, asking for ("GENERAL",
    ''' "langue") returns "FR" because the name test ignores case.
    ''' </summary>
    Public Function Function_Read_Valeur_Fichier_INI_XML(ByVal Str_NOEUD As String, ByVal Str_Name_Valeur As String) As String
        ' Stays "" unless a matching child is found, so callers cannot tell a missing key from an
        ' empty value.
        Dim Str_retour_value As String = ""
        Dim xmldoc As New XmlDocument

        Try
            ' The file is reloaded from disk on every call, so a value written by
            ' Function_Save_Valeur_Fichier_INI_XML is seen by the next read.
            xmldoc.Load(Myclass_logiciel.Path_myplsbrasanix_ini)
        Catch exc As Exception
            MsgBox(exc.Message)
            ' A load failure is shown to the user and reported to the caller only as "".
            Return Str_retour_value
        End Try

        Dim ma_liste_de_noeuds As XmlNodeList
        ' GetElementsByTagName searches every descendant of the root, but not the root itself, so
        ' a section may be nested at any level.
        ma_liste_de_noeuds = xmldoc.DocumentElement.GetElementsByTagName(Str_NOEUD)

        'On parcourt la liste des noeuds
        Dim i As Integer = 0
        'Parcourir toutes les balises pour trouver le bon noeud
        For Each testnoeud As Object In ma_liste_de_noeuds
            'Parcourir toutes les valeurs de la balise
            For Each Valeur_testnoeud As Object In testnoeud.ChildNodes
                ' LocalName ignores any namespace prefix. Non-element children such as comments
                ' have names like "#comment" and never match.
                If Valeur_testnoeud.LocalName = Str_Name_Valeur Then
                    Str_retour_value = Valeur_testnoeud.InnerText
                    ' Exit For leaves only the inner loop, so the outer loop still visits later
                    ' sections with the same name; when several match, the last match wins.
                    Exit For
                End If
            Next
        Next

        Return Str_retour_value
    End Function

    ''' <summary>
    ''' Reads one value from a file saved by Creer_fichier_DRANERO_FORM_AUTO, looking the value up
    ''' by its own tag name anywhere in the document instead of inside a section.
    ''' </summary>
    Public Function Function_Read_Valeur_Fichier_DRANERO(ByVal Str_adresse_file As String, ByVal Str_Name_Valeur As String) As String
        Dim Str_retour_value As String = ""
        Dim xmldoc As New XmlDocument


        Try
            ' A load failure is shown in a message box; unlike the INI reader, there is no early
            ' return here.
            xmldoc.Load(Str_adresse_file)
        Catch exc As Exception
            MsgBox(exc.Message)
        End Try

        Dim ma_liste_de_noeuds As XmlNodeList
        ' Only the first element with this tag is used, so the section it sits in does not matter.
        ma_liste_de_noeuds = xmldoc.DocumentElement.GetElementsByTagName(Str_Name_Valeur)

        'Parcourir toutes les balises pour trouver le bon noeud
        Try
            ' Item(0) is Nothing when no element has the tag, and reading InnerText then throws;
            ' the empty Catch turns that into the "" result.
            Str_retour_value = ma_liste_de_noeuds.Item(0).InnerText
        Catch
        End Try
        ' An empty or missing value whose key contains "Check" is read as unchecked.
        If Str_retour_value = "" Then
            ' String.Contains is case-sensitive regardless of Option Compare. Assigning False
            ' converts to the string "False", the same text a saved CheckBox.Checked produces, so
            ' callers can parse both alike.
            If Str_Name_Valeur.Contains("Check") Then Str_retour_value = False
        End If

        Return Str_retour_value
    End Function

    ''' <summary>
    ''' Builds a new document from scratch and saves it over Str_paht_fichier_DRANERO, so nothing
    ''' already in that file is kept. Single values go directly under the root SAVE element; the
    ''' counter list and three grids each get their own section element.
    ''' </summary>
    Public Sub Creer_fichier_DRANERO_FORM_AUTO(Str_paht_fichier_DRANERO As String, My_Form_auto As Form_AUTO)
        Dim MyXMLdoc As New XmlDocument

        ' DocumentElement is still Nothing at this point, and InsertBefore with a Nothing
        ' reference node appends, so the declaration becomes the first node and SAVE follows it.
        Dim dec As XmlDeclaration = MyXMLdoc.CreateXmlDeclaration("1.0", "UTF-8", Nothing)
        Dim elem As XmlElement = MyXMLdoc.DocumentElement
        MyXMLdoc.InsertBefore(dec, elem)

        Dim element As XmlElement = MyXMLdoc.CreateElement("SAVE")
        MyXMLdoc.AppendChild(element)

        ' Each tag name equals the control name, which is the key
        ' Function_Read_Valeur_Fichier_DRANERO later searches for.
        Créer_noeud(MyXMLdoc, element, "TextBox_numero_affaire", My_Form_auto.TextBox_numero_affaire.Text)
        Créer_noeud(MyXMLdoc, element, "TextBox_nom_client", My_Form_auto.TextBox_nom_client.Text)
        Créer_noeud(MyXMLdoc, element, "TextBox_titre_affaire", My_Form_auto.TextBox_titre_affaire.Text)
        Créer_noeud(MyXMLdoc, element, "TextBox_titre_plan", My_Form_auto.TextBox_titre_plan.Text)
        Créer_noeud(MyXMLdoc, element, "TextBox_titre_plan", My_Form_auto.TextBox_titre_plan.Text)
        Créer_noeud(MyXMLdoc, element, "TextBox_Dessine_par", My_Form_auto.TextBox_Dessine_par.Text)
        Créer_noeud(MyXMLdoc, element, "TextBox_verifier_par", My_Form_auto.TextBox_verifier_par.Text)
        Créer_noeud(MyXMLdoc, element, "TextBox_approuvé_par", My_Form_auto.TextBox_approuvé_par.Text)
        Créer_noeud(MyXMLdoc, element, "TextBox_IK1", My_Form_auto.TextBox_IK1.Text)
        Créer_noeud(MyXMLdoc, element, "TextBox_IK2", My_Form_auto.TextBox_IK2.Text)
        Créer_noeud(MyXMLdoc, element, "TextBox_inter_calibre", My_Form_auto.TextBox_inter_calibre.Text)
        Créer_noeud(MyXMLdoc, element, "TextBox_numero_plan", My_Form_auto.TextBox_numero_plan.Text)
        Créer_noeud(MyXMLdoc, element, "TextBox_nom_societe", My_Form_auto.TextBox_nom_societe.Text)
        Créer_noeud(MyXMLdoc, element, "TextBox_Adresse", My_Form_auto.TextBox_Adresse.Text)
        Créer_noeud(MyXMLdoc, element, "TextBox_Code_postal_et_ville", My_Form_auto.TextBox_Code_postal_et_ville.Text)
        Créer_noeud(MyXMLdoc, element, "TextBox_Contact", My_Form_auto.TextBox_Contact.Text)
        ' Checked is a Boolean passed to a String parameter, so it is stored as "True" or "False".
        Créer_noeud(MyXMLdoc, element, "CheckBox_Parafoudre", My_Form_auto.CheckBox_Parafoudre.Checked)
        Créer_noeud(MyXMLdoc, element, "CheckBox_telecommande_BAES", My_Form_auto.CheckBox_telecommande_BAES.Checked)
        Créer_noeud(MyXMLdoc, element, "ComboBox_inter_type", My_Form_auto.ComboBox_inter_type.Text)
        Créer_noeud(MyXMLdoc, element, "ComboBox_regime_neutre", My_Form_auto.ComboBox_regime_neutre.Text)
        Créer_noeud(MyXMLdoc, element, "TextBox_depuis", My_Form_auto.TextBox_depuis.Text)

        Créer_noeud(MyXMLdoc, element, "CheckBox_centrale_de_mesure", My_Form_auto.CheckBox_centrale_de_mesure.Checked)
        Créer_noeud(MyXMLdoc, element, "CheckBox_Voyant", My_Form_auto.CheckBox_Voyant.Checked)
        Créer_noeud(MyXMLdoc, element, "CheckBox_AU", My_Form_auto.CheckBox_AU.Checked)
        Créer_noeud(MyXMLdoc, element, "CheckBox_Auxiliaire_1", My_Form_auto.CheckBox_Auxiliaire_1.Checked)
        Créer_noeud(MyXMLdoc, element, "CheckBox_Aux_2", My_Form_auto.CheckBox_Aux_2.Checked)
        Créer_noeud(MyXMLdoc, element, "CheckBox_schema_elec", My_Form_auto.CheckBox_schema_elec.Checked)
        Créer_noeud(MyXMLdoc, element, "CheckBox_imprimer_elec", My_Form_auto.CheckBox_imprimer_elec.Checked)
        Créer_noeud(MyXMLdoc, element, "CheckBox_creer_carnet_cable", My_Form_auto.CheckBox_creer_carnet_cable.Checked)
        Créer_noeud(MyXMLdoc, element, "CheckBox_creer_fichier_caneco", My_Form_auto.CheckBox_creer_fichier_caneco.Checked)


        'liste des compteurs
        Dim Element_X As XmlElement = MyXMLdoc.CreateElement("LISTE-COMPTEUR")
        ' Items are stored as DRANERO-VALEUR children, the same element name
        ' Function_Save_Listbox_Fichier_INI_XML writes. Function_Read_Listbox_Fichier_DRANERO
        ' with "LISTE-COMPTEUR" reads them back.
        element.AppendChild(Element_X)
        ' An empty list box still writes an empty LISTE-COMPTEUR element.
        For i = 0 To My_Form_auto.ListBox_compteurs.Items.Count - 1
            Dim Element_Y As XmlElement = MyXMLdoc.CreateElement("DRANERO-VALEUR")
            Element_Y.InnerText = My_Form_auto.ListBox_compteurs.Items.Item(i).ToString
            Element_X.AppendChild(Element_Y)
        Next

        'DataGridView_BAES
        Sauvegarder_DRANERO_DATAGRIDVIEW(MyXMLdoc, element, My_Form_auto.DataGridView_BAES, "TABLEAU-BAES")
        'Tableau départ
        Sauvegarder_DRANERO_DATAGRIDVIEW(MyXMLdoc, element, My_Form_auto.DataGridView_Départs, "TABLEAU-DEPARTS")
        'Tableau de protection
        Sauvegarder_DRANERO_DATAGRIDVIEW(MyXMLdoc, element, My_Form_auto.DataGridView_Protection, "TABLEAU-PROTECTION")

        'sauvegarder le fichier
        MyXMLdoc.Save(Str_paht_fichier_DRANERO)
    End Sub

    ''' <summary>
    ''' Saves the correspondence grid in the same layout as the project file: a SAVE root with one
    ''' grid section named TABLEAU. Function_Open_DATAGRDIVEIW_Fichier_CORRESPONDANCE_TABLEAU reads
    ''' it back when given that section name.
    ''' </summary>
    Public Sub Creer_fichier_Correspondance_tableau(My_datagridview_correspondance As DataGridView)
        Dim MyXMLdoc As New XmlDocument

        Dim dec As XmlDeclaration = MyXMLdoc.CreateXmlDeclaration("1.0", "UTF-8", Nothing)
        Dim elem As XmlElement = MyXMLdoc.DocumentElement
        MyXMLdoc.InsertBefore(dec, elem)

        Dim element As XmlElement = MyXMLdoc.CreateElement("SAVE")
        MyXMLdoc.AppendChild(element)

        'CORRESPONDANCE TABLEAU
        Sauvegarder_DRANERO_DATAGRIDVIEW(MyXMLdoc, element, My_datagridview_correspondance, "TABLEAU")

        'sauvegarder le fichier
        Dim Myclass_logiciel As New Class_Logiciel_DRANERO_Brasanix
        ' The target path comes from a fresh Class_Logiciel_DRANERO_Brasanix, not from the
        ' Myclass_logiciel field, and goes to a file separate from the INI file.
        MyXMLdoc.Save(Myclass_logiciel.Path_SAVE_INI_TABLEAU_CONSTANCE)
    End Sub

    ''' <summary>
    ''' Appends a section named Nom_du_noeud under element and writes one child per cell, row by
    ''' row, named ROW&lt;row&gt;-&lt;column index&gt;. For example, the cell in row 2, column 3
    ''' becomes &lt;ROW2-3&gt;. The ROW prefix keeps each name from starting with a digit, which XML
    ''' names may not do.
    ''' </summary>
    Private Sub Sauvegarder_DRANERO_DATAGRIDVIEW(ByRef XmlDoc As XmlDocument, element As XmlElement, MyDatagridview As DataGridView, ByVal Nom_du_noeud As String)
        ''DATAGRIDVIEW
        Dim Element_X As XmlElement = XmlDoc.CreateElement(Nom_du_noeud)
        element.AppendChild(Element_X)
        ' RowCount includes the grid's new-row line when it has one, so that empty row is written
        ' too.
        For Lignes As Integer = 0 To MyDatagridview.RowCount - 1
            For COLUMNS As Integer = 0 To MyDatagridview.ColumnCount - 1

                ' Columns(COLUMNS).Index is the column's position in the collection, so the suffix
                ' is the same number as the loop counter.
                Dim Element_Y As XmlElement = XmlDoc.CreateElement("ROW" & Lignes & "-" & MyDatagridview.Columns(COLUMNS).Index)
                Try
                    ' If a cell value cannot be converted to a string, the empty Catch skips it
                    ' and the element is still appended without text, so every row keeps a full
                    ' set of cells.
                    Element_Y.InnerText = MyDatagridview.Item(COLUMNS, Lignes).Value
                Catch
                End Try
                Element_X.AppendChild(Element_Y)
            Next
        Next
    End Sub

    ''' <summary>
    ''' Creates one child element of element holding Str_Valeur as text. Str_TAG must be a valid XML
    ''' name, or CreateElement raises an exception.
    ''' </summary>
    Private Sub Créer_noeud(ByRef XmlDoc As XmlDocument, ByRef element As XmlElement, ByVal Str_TAG As String, ByVal Str_Valeur As String)
        Dim Element_X As XmlElement = XmlDoc.CreateElement(Str_TAG)
        Element_X.InnerText = Str_Valeur
        element.AppendChild(Element_X)
    End Sub

    ''' <summary>
    ''' Writes one value into the INI file, creating the section or the value element as needed,
    ''' then saves the whole file. Load errors are not caught here and reach the caller. For
    ''' example, saving ("GENERAL", "Langue", "EN") when no GENERAL section exists appends
    ''' &lt;GENERAL&gt; to the root with a &lt;Langue&gt;EN&lt;/Langue&gt; child.
    ''' </summary>
    Public Sub Function_Save_Valeur_Fichier_INI_XML(ByVal Str_NOEUD As String, ByVal Str_Name_Valeur As String, ByVal Str_Valeur As String)
        Dim xmldoc As New XmlDocument

        xmldoc.Load(Myclass_logiciel.Path_myplsbrasanix_ini)

        Dim ma_liste_de_noeuds As XmlNodeList
        ma_liste_de_noeuds = xmldoc.DocumentElement.GetElementsByTagName(Str_NOEUD)

        'Par défaut, on suppose que le noeud n'est pas trouvé 
        Dim Noeud_trouve As Boolean = False


        ' A new section is appended directly under the root, even though reads would also find
        ' nested sections.
        If ma_liste_de_noeuds.Count = 0 Then
            Dim racine As XmlNode
            racine = xmldoc.DocumentElement
            Dim test As XmlElement = xmldoc.CreateElement(Str_NOEUD)
            ' The line break becomes a text child placed before the value element.
            test.InnerText = vbCrLf
            racine.AppendChild(test)

            ' After the append, the list holds exactly the new section at index 0, which receives
            ' the value.
            ma_liste_de_noeuds = xmldoc.DocumentElement.GetElementsByTagName(Str_NOEUD)

            Dim Valeur_Element As XmlElement = xmldoc.CreateElement(Str_Name_Valeur)
            Valeur_Element.InnerText = Str_Valeur

            ma_liste_de_noeuds.Item(0).AppendChild(Valeur_Element)

            'sauvegarder le fichier
            xmldoc.Save(Myclass_logiciel.Path_myplsbrasanix_ini)
            ' The save has already happened, so the rest of the method only handles existing
            ' sections.
            Exit Sub
        End If
        'On parcourt la liste des noeuds
        Dim i As Integer = 0
        'Parcourir toutes les balises pour trouver le bon noeud
        For Each testnoeud As Object In ma_liste_de_noeuds
            'Parcourir toutes les valeurs de la balise
            For Each Valeur_testnoeud As XmlElement In testnoeud.ChildNodes
                ' Inside each section, only the first child whose name matches, ignoring case, is
                ' updated; every same-named section is updated this way.
                If Valeur_testnoeud.LocalName = Str_Name_Valeur Then
                    Valeur_testnoeud.InnerText = Str_Valeur
                    Noeud_trouve = True
                    Exit For
                End If
            Next
        Next
        If Noeud_trouve = False Then
            Dim Element_Y As XmlElement = xmldoc.CreateElement(Str_Name_Valeur)
            Element_Y.InnerText = Str_Valeur
            ' A key that is not found is added to the first section only.
            ma_liste_de_noeuds.Item(0).AppendChild(Element_Y)
        End If


        'sauvegarder le fichier
        xmldoc.Save(Myclass_logiciel.Path_myplsbrasanix_ini)

    End Sub
    ''' <summary>
    ''' Replaces the contents of the Str_NOEUD sections with one DRANERO-VALEUR element per list
    ''' item, using each item's ToString. Unlike Function_Save_Valeur_Fichier_INI_XML, it does not
    ''' create the section, so the section must already exist whenever the list has items.
    ''' </summary>
    Public Sub Function_Save_Listbox_Fichier_INI_XML(ByVal Str_NOEUD As String, MyListBox As ListBox)
        Dim xmldoc As New XmlDocument

        xmldoc.Load(Myclass_logiciel.Path_myplsbrasanix_ini)

        Dim ma_liste_de_noeuds As XmlNodeList
        ma_liste_de_noeuds = xmldoc.DocumentElement.GetElementsByTagName(Str_NOEUD)

        'Par défaut, on suppose que le noeud n'est pas trouvé 
        Dim Noeud_trouve As Boolean = False

        'On parcourt la liste des noeuds
        Dim i As Integer = 0
        'effacer TOUS les noeuds
        For Each testnoeud As XmlElement In ma_liste_de_noeuds
            ' RemoveAll clears child nodes and attributes of every matching section, not only the
            ' first.
            testnoeud.RemoveAll()
        Next


        'reajouter tous les items
        For i = 0 To MyListBox.Items.Count - 1
            Dim Element_Y As XmlElement = xmldoc.CreateElement("DRANERO-VALEUR")
            Element_Y.InnerText = MyListBox.Items.Item(i).ToString
            ' All items go into the first section; any other same-named sections stay empty after
            ' the clear.
            ma_liste_de_noeuds.Item(0).AppendChild(Element_Y)
        Next

        'sauvegarder le fichier
        xmldoc.Save(Myclass_logiciel.Path_myplsbrasanix_ini)

    End Sub
    ''' <summary>
    ''' Refills the list box with the text of every child of every Str_NOEUD section, in document
    ''' order, whatever the child's name. It is the reader for
    ''' Function_Save_Listbox_Fichier_INI_XML.
    ''' </summary>
    Public Sub Function_Read_Listbox_Fichier_INI_XML(ByVal Str_NOEUD As String, ByRef MyListBox As ListBox)
        ' The list is cleared before the file is loaded, so a load error, which is not caught,
        ' leaves it empty.
        MyListBox.Items.Clear()
        ' Ouverture du fichier   
        Dim xmldoc As New XmlDocument

        xmldoc.Load(Myclass_logiciel.Path_myplsbrasanix_ini)

        Dim ma_liste_de_noeuds As XmlNodeList
        ma_liste_de_noeuds = xmldoc.DocumentElement.GetElementsByTagName(Str_NOEUD)
        'On parcourt la liste des noeuds
        Dim i As Integer = 0
        'Parcourir toutes les balises pour trouver le bon noeud
        For Each testnoeud As XmlElement In ma_liste_de_noeuds
            'Parcourir toutes les valeurs de la balise
            For Each Valeur_testnoeud In testnoeud.ChildNodes
                MyListBox.Items.Add(Valeur_testnoeud.InnerText)
            Next
        Next
    End Sub
    ''' <summary>
    ''' Same as Function_Read_Listbox_Fichier_INI_XML but reads a file at a given path, such as the
    ''' LISTE-COMPTEUR section of a saved project file.
    ''' </summary>
    Public Sub Function_Read_Listbox_Fichier_DRANERO(ByVal Str_adresse_file As String, ByVal Str_NOEUD As String, ByRef MyListBox As ListBox)
        MyListBox.Items.Clear()
        ' Ouverture du fichier   
        Dim xmldoc As New XmlDocument

        xmldoc.Load(Str_adresse_file)

        Dim ma_liste_de_noeuds As XmlNodeList
        ma_liste_de_noeuds = xmldoc.DocumentElement.GetElementsByTagName(Str_NOEUD)
        'On parcourt la liste des noeuds
        Dim i As Integer = 0
        'Parcourir toutes les balises pour trouver le bon noeud
        For Each testnoeud As XmlElement In ma_liste_de_noeuds
            'Parcourir toutes les valeurs de la balise
            For Each Valeur_testnoeud In testnoeud.ChildNodes
                MyListBox.Items.Add(Valeur_testnoeud.InnerText)
            Next
        Next
    End Sub
    ''' <summary>
    ''' Tests membership: returns True when any child of any Str_NOEUD section has text equal to
    ''' Str_Name_Valeur, ignoring case. It compares the child's text, not its name, so it suits
    ''' lists saved as DRANERO-VALEUR items; for example,
    ''' &lt;OPTIONS&gt;&lt;DRANERO-VALEUR&gt;Abc&lt;/DRANERO-VALEUR&gt;&lt;/OPTIONS&gt; gives True
    ''' for ("OPTIONS", "abc").
    ''' </summary>
    Public Function Function_Bool_Valeur_Fichier_INI_XML(ByVal Str_NOEUD As String, ByVal Str_Name_Valeur As String) As Boolean
        Dim Bool_retour_value As Boolean = False
        Dim xmldoc As New XmlDocument

        Try
            xmldoc.Load(Myclass_logiciel.Path_myplsbrasanix_ini)
        Catch exc As Exception
            MsgBox(exc.Message)
            ' A load failure is shown and reported as False, the same result as "not found".
            Return Bool_retour_value
        End Try

        Dim ma_liste_de_noeuds As XmlNodeList
        ma_liste_de_noeuds = xmldoc.DocumentElement.GetElementsByTagName(Str_NOEUD)

        'On parcourt la liste des noeuds
        Dim i As Integer = 0
        'Parcourir toutes les balises pour trouver le bon noeud
        For Each testnoeud As Object In ma_liste_de_noeuds
            'Parcourir toutes les valeurs de la balise
            For Each Valeur_testnoeud As Object In testnoeud.ChildNodes
                If Valeur_testnoeud.InnerText = Str_Name_Valeur Then
                    Bool_retour_value = True
                    Exit For
                End If
            Next
        Next
        Return Bool_retour_value
    End Function
    ''' <summary>
    ''' Replaces the Str_NOEUD sections of the INI file with the grid cells, in the same
    ''' ROW&lt;row&gt;-&lt;column&gt; layout as Sauvegarder_DRANERO_DATAGRIDVIEW, and writes them
    ''' into the first section. The section must already exist.
    ''' </summary>
    Public Sub Function_Save_DATAGRDIVEIW_Fichier_INI_XML(ByVal Str_NOEUD As String, ByVal MyDatagridview As DataGridView)
        Dim xmldoc As New XmlDocument
        xmldoc.Load(Myclass_logiciel.Path_myplsbrasanix_ini)


        Dim ma_liste_de_noeuds As XmlNodeList
        ma_liste_de_noeuds = xmldoc.DocumentElement.GetElementsByTagName(Str_NOEUD)
        'On parcourt la liste des noeuds
        Dim i As Integer = 0
        For Each testnoeud As XmlElement In ma_liste_de_noeuds
            testnoeud.RemoveAll()
        Next


        For rows As Integer = 0 To MyDatagridview.RowCount - 1
            For COLUMNS As Integer = 0 To MyDatagridview.ColumnCount - 1
                Dim Valeur_Element As XmlElement = xmldoc.CreateElement("ROW" & rows & "-" & MyDatagridview.Columns(COLUMNS).Index)
                ' There is no Try here, so a cell value that cannot become a string stops the
                ' method before Save and the file on disk stays unchanged.
                Valeur_Element.InnerText = MyDatagridview.Item(COLUMNS, rows).Value
                ma_liste_de_noeuds.Item(0).AppendChild(Valeur_Element)
            Next
        Next

        'sauvegarder le fichier
        xmldoc.Save(Myclass_logiciel.Path_myplsbrasanix_ini)
        ' The confirmation only appears after Save has returned without an exception.
        MsgBox("Enregistrement réussi", vbInformation, "DRANERO-BrasaNix")
    End Sub
    ''' <summary>
    ''' Copies the cells saved by Function_Save_DATAGRDIVEIW_Fichier_INI_XML back into the grid
    ''' without clearing it first, so cells not present in the file keep their current values. Rows
    ''' are added when a saved row number lies past the end of the grid.
    ''' </summary>
    Public Sub Function_Open_DATAGRDIVEIW_Fichier_INI_XML(ByVal Str_NOEUD As String, ByRef MyDatagridview As DataGridView)
        'extraire le fichier xml dans un datagridview
        Dim xmldoc As New XmlDocument
        xmldoc.Load(Myclass_logiciel.Path_myplsbrasanix_ini)

        'lister le nom des tags
        Dim ma_liste_de_noeuds As XmlNodeList
        ma_liste_de_noeuds = xmldoc.DocumentElement.GetElementsByTagName(Str_NOEUD)
        'Par défaut, on suppose que le noeud n'est pas trouvé 
        Dim Noeud_trouve As Boolean = False
        'On parcourt la liste des noeuds
        Dim i As Integer = 0
        'Parcourir toutes les balises pour trouver le bon noeud
        For Each testnoeud As XmlElement In ma_liste_de_noeuds
            'Parcourir toutes les valeurs de la balise
            For Each Valeur_testnoeud As XmlElement In testnoeud.ChildNodes
                Dim Str_Valeur As String = Valeur_testnoeud.InnerText
                Dim Str_list_tag = Valeur_testnoeud.Name

                Dim tagLine = ""
                Dim tagColumn = ""
                ' Splits the tag name. For "ROW12-3", removing "ROW" leaves "12-3", IndexOf("-")
                ' is 2, Mid takes "12" as the row, and removing "ROW12-" leaves "3" as the column.
                tagLine = Replace(Str_list_tag, "ROW", "")
                tagLine = Mid(tagLine, 1, tagLine.IndexOf("-"))
                tagColumn = Replace(Str_list_tag, "ROW" & tagLine & "-", "")
                Dim ligne = CInt(tagLine)
                If MyDatagridview.RowCount - 1 < ligne Then
                    ' The upper bound is computed once when the loop starts. With RowCount 3 and
                    ' ligne 3, the loop runs 0 To 0 and adds one row, so index 3 exists.
                    For i2 = 0 To MyDatagridview.RowCount - ligne
                        MyDatagridview.Rows.Add()
                    Next
                End If
                Dim colone_int As Integer = 0
                Dim colone_string As Boolean = False
                Try
                    ' A suffix that is not an integer, such as "Nom" in ROW0-Nom, is used as a
                    ' column name instead of an index.
                    colone_int = CInt(tagColumn)
                Catch
                    colone_string = True
                End Try
                If colone_string = False Then
                    MyDatagridview.Item(colone_int, ligne).Value = Str_Valeur
                Else
                    MyDatagridview.Item(tagColumn, ligne).Value = Str_Valeur
                End If
            Next
        Next

        ' After loading, every row's cell at column index 2 is set to "", including rows that were
        ' not in the file; the grid must have at least three columns.
        For i3 = 0 To MyDatagridview.RowCount - 1
            MyDatagridview.Item(2, i3).Value = ""
        Next

    End Sub
    ''' <summary>
    ''' Rebuilds the grid from a project file section written by Sauvegarder_DRANERO_DATAGRIDVIEW,
    ''' clearing the existing rows first. Load errors are not caught here.
    ''' </summary>
    Public Sub Function_Open_DATAGRDIVEIW_Fichier_DRANERO(ByVal Str_adresse_file As String, ByVal Str_NOEUD As String, ByRef MyDatagridview As DataGridView)
        'extraire le fichier xml dans un datagridview
        MyDatagridview.Rows.Clear()
        Dim xmldoc As New XmlDocument
        xmldoc.Load(Str_adresse_file)

        'lister le nom des tags
        Dim ma_liste_de_noeuds As XmlNodeList
        ma_liste_de_noeuds = xmldoc.DocumentElement.GetElementsByTagName(Str_NOEUD)
        'Par défaut, on suppose que le noeud n'est pas trouvé 
        Dim Noeud_trouve As Boolean = False
        'On parcourt la liste des noeuds
        Dim ligne_ancien = -1
        Dim i As Integer = 0
        'Parcourir toutes les balises pour trouver le bon noeud
        For Each testnoeud As XmlElement In ma_liste_de_noeuds
            'Parcourir toutes les valeurs de la balise
            For Each Valeur_testnoeud As XmlElement In testnoeud.ChildNodes
                Dim Str_Valeur As String = Valeur_testnoeud.InnerText
                Dim Str_list_tag = Valeur_testnoeud.Name

                Dim tagLine = ""
                Dim tagColumn = ""
                tagLine = Replace(Str_list_tag, "ROW", "")
                tagLine = Mid(tagLine, 1, tagLine.IndexOf("-"))
                tagColumn = Replace(Str_list_tag, "ROW" & tagLine & "-", "")
                Dim ligne = CInt(tagLine)
                ' ligne_ancien starts at -1, so the first cell always adds a row. After that, a
                ' row is added each time the row number changes. The saved row numbers are also
                ' used directly as grid indexes, so cells must come grouped by row and numbered
                ' from 0 with no gaps, as the writer produces them.
                If ligne_ancien <> ligne Then
                    MyDatagridview.Rows.Add()
                    ligne_ancien = ligne
                End If
                Dim colone_int As Integer = 0
                Dim colone_string As Boolean = False
                Try
                    colone_int = CInt(tagColumn)
                Catch
                    colone_string = True
                End Try
                If colone_string = False Then
                    ' For a String, Nothing compares equal to "", so together these tests skip
                    ' empty saved cells and leave the new row's default value.
                    If Str_Valeur <> Nothing Then
                        If Str_Valeur <> "" Then
                            MyDatagridview.Item(colone_int, ligne).Value = Str_Valeur
                        End If
                    End If
                Else
                    If Str_Valeur <> Nothing Then
                        If Str_Valeur <> "" Then
                            MyDatagridview.Item(tagColumn, ligne).Value = Str_Valeur
                        End If
                    End If
                End If
            Next
            'supprimer la derniere ligne
            MyDatagridview.Rows.RemoveAt(MyDatagridview.Rows.Count - 2)
        Next
    End Sub

    ''' <summary>
    ''' Loads a grid saved by Creer_fichier_Correspondance_tableau. It parses and fills cells
    ''' exactly as Function_Open_DATAGRDIVEIW_Fichier_DRANERO does, but it does not remove a row
    ''' after each section.
    ''' </summary>
    Public Sub Function_Open_DATAGRDIVEIW_Fichier_CORRESPONDANCE_TABLEAU(ByVal Str_adresse_file As String, ByVal Str_NOEUD As String, ByRef MyDatagridview As DataGridView)
        'extraire le fichier xml dans un datagridview
        MyDatagridview.Rows.Clear()
        Dim xmldoc As New XmlDocument
        ' Load errors are not caught, so a missing or malformed file leaves the grid already
        ' cleared.
        xmldoc.Load(Str_adresse_file)

        'lister le nom des tags
        Dim ma_liste_de_noeuds As XmlNodeList
        ma_liste_de_noeuds = xmldoc.DocumentElement.GetElementsByTagName(Str_NOEUD)
        'Par défaut, on suppose que le noeud n'est pas trouvé 
        Dim Noeud_trouve As Boolean = False
        'On parcourt la liste des noeuds
        Dim ligne_ancien = -1
        Dim i As Integer = 0
        'Parcourir toutes les balises pour trouver le bon noeud
        For Each testnoeud As XmlElement In ma_liste_de_noeuds
            'Parcourir toutes les valeurs de la balise
            For Each Valeur_testnoeud As XmlElement In testnoeud.ChildNodes
                Dim Str_Valeur As String = Valeur_testnoeud.InnerText
                Dim Str_list_tag = Valeur_testnoeud.Name

                Dim tagLine = ""
                Dim tagColumn = ""
                tagLine = Replace(Str_list_tag, "ROW", "")
                tagLine = Mid(tagLine, 1, tagLine.IndexOf("-"))
                tagColumn = Replace(Str_list_tag, "ROW" & tagLine & "-", "")
                Dim ligne = CInt(tagLine)
                ' A new row is added only when the row number changes, so cells must come grouped
                ' by row and numbered from 0, as Sauvegarder_DRANERO_DATAGRIDVIEW writes them.
                If ligne_ancien <> ligne Then
                    MyDatagridview.Rows.Add()
                    ligne_ancien = ligne
                End If
                Dim colone_int As Integer = 0
                Dim colone_string As Boolean = False
                Try
                    colone_int = CInt(tagColumn)
                Catch
                    colone_string = True
                End Try
                If colone_string = False Then
                    ' Empty saved cells are skipped, because Nothing and "" compare equal for
                    ' strings.
                    If Str_Valeur <> Nothing Then
                        If Str_Valeur <> "" Then
                            MyDatagridview.Item(colone_int, ligne).Value = Str_Valeur
                        End If
                    End If
                Else
                    If Str_Valeur <> Nothing Then
                        If Str_Valeur <> "" Then
                            MyDatagridview.Item(tagColumn, ligne).Value = Str_Valeur
                        End If
                    End If
                End If
            Next

        Next
    End Sub
End Class
