' Builds the lists of block attributes that serve as markers for each kind of schematic element,
' and fills the folio branch of a tree view from a drawing database.
' Ajouter_datagridview_varible_bloc_DRANERO_Elements picks a fixed group of name, attribute and
' label strings from an enum value and passes each one to Ajouter_datagridview_varible_Cartouche,
' which writes into a caller-supplied grid. Liste_Folios_Dans_TreeView uses that grid as an
' off-screen lookup table. It seeds the grid from a configuration section, adds the folio groups,
' has Teigha_Creation_datagriview_liste_bloc collect the matching blocks into a second off-screen
' grid, and then hands that grid to Insere_les_elements_dans_treeview. The steps must run in that
' order, because each one reads the grid the previous step filled.
Imports Teigha.DatabaseServices

Partial Public Class Class_Outils_Schema
    Implements IDisposable


    ''' <summary>
    ''' Adds the group of name, attribute and label entries for one element kind, one
    ''' Ajouter_datagridview_varible_Cartouche call per entry, in the order written. The branches
    ''' are separate If blocks, not ElseIf, but each compares against a different enum member, so
    ''' one call runs at most one branch. A value that matches none of them adds nothing and leaves
    ''' the grid as it was. Callers that need several kinds call this once per kind, as
    ''' Liste_Folios_Dans_TreeView does with Folios and PDG.
    ''' </summary>
    Private Sub Ajouter_datagridview_varible_bloc_DRANERO_Elements(ByRef MyDatagridview As DataGridView, Str_Type_element As Type_element_a_reperer)

        ' Both folio blocks, FDP_FOLIO and FDP_PDG, carry the same attribute, NBRF, under one
        ' shared label. The two calls differ only in the block name.
        If Str_Type_element = Type_element_a_reperer.Nbre_folios Then
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "FDP_FOLIO", "NBRF", "Repère - Nombre Folio")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "FDP_PDG", "NBRF", "Repère - Nombre Folio")
        End If

        ' Same shape as the NBRF branch, with the INDICE attribute on both folio blocks and one
        ' shared label.
        If Str_Type_element = Type_element_a_reperer.Indice_Folio Then
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "FDP_FOLIO", "INDICE", "Repère - Indice Folio")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "FDP_PDG", "INDICE", "Repère - Indice Folio")
        End If

        ' PDG and Folios produce exactly the same two calls. On both folio blocks the attribute is
        ' FOLIO, but the labels differ: "Repère - Folios" for FDP_FOLIO and "Repère - Page de
        ' garde" for FDP_PDG. A caller that asks for both kinds therefore submits each of these
        ' two entries twice.
        If Str_Type_element = Type_element_a_reperer.PDG Then
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "FDP_FOLIO", "FOLIO", "Repère - Folios")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "FDP_PDG", "FOLIO", "Repère - Page de garde")
        End If

        ' Identical to the PDG branch above. A change to one of these branches should normally be
        ' made to the other too, or the two kinds will start to diverge.
        If Str_Type_element = Type_element_a_reperer.Folios Then
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "FDP_FOLIO", "FOLIO", "Repère - Folios")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "FDP_PDG", "FOLIO", "Repère - Page de garde")
        End If

        ' Adds 84 entries. The first is the FDP_FOLIO/FOLIO entry that every element kind below
        ' also starts with. Next come 26 for each of the AP_DISJ, AP_INT and AP_SECT families,
        ' then 5 for DRANERO_PROTECTION_0 to 4. Every protection entry reads the REPERE attribute
        ' under the single label "Repère - Protections", so only the block name tells them apart.
        If Str_Type_element = Type_element_a_reperer.Protections Then
            'Champs folio
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "FDP_FOLIO", "FOLIO", "Repère - Folios")

            'Champs de la variable de la protection
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "AP_DISJ_0", "REPERE", "Repère - Protections")
            ' Indices 0 to 4 each come as a plain block and a _DIFF block, 10 entries per family.
            ' The _DEBRO, _PEN and index-5 groups below complete the set of 26.
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "AP_DISJ_0_DIFF", "REPERE", "Repère - Protections")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "AP_DISJ_1", "REPERE", "Repère - Protections")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "AP_DISJ_1_DIFF", "REPERE", "Repère - Protections")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "AP_DISJ_2", "REPERE", "Repère - Protections")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "AP_DISJ_2_DIFF", "REPERE", "Repère - Protections")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "AP_DISJ_3", "REPERE", "Repère - Protections")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "AP_DISJ_3_DIFF", "REPERE", "Repère - Protections")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "AP_DISJ_4", "REPERE", "Repère - Protections")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "AP_DISJ_4_DIFF", "REPERE", "Repère - Protections")

            ' The _DEBRO variants repeat indices 0 to 4, plain and _DIFF, adding 10 more entries
            ' to this family.
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "AP_DISJ_0_DEBRO", "REPERE", "Repère - Protections")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "AP_DISJ_0_DIFF_DEBRO", "REPERE", "Repère - Protections")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "AP_DISJ_1_DEBRO", "REPERE", "Repère - Protections")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "AP_DISJ_1_DIFF_DEBRO", "REPERE", "Repère - Protections")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "AP_DISJ_2_DEBRO", "REPERE", "Repère - Protections")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "AP_DISJ_2_DIFF_DEBRO", "REPERE", "Repère - Protections")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "AP_DISJ_3_DEBRO", "REPERE", "Repère - Protections")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "AP_DISJ_3_DIFF_DEBRO", "REPERE", "Repère - Protections")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "AP_DISJ_4_DEBRO", "REPERE", "Repère - Protections")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "AP_DISJ_4_DIFF_DEBRO", "REPERE", "Repère - Protections")

            ' Only index 4 has _PEN variants: four entries combining _PEN with _DIFF and _DEBRO.
            ' AP_INT and AP_SECT follow the same pattern below.
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "AP_DISJ_4_PEN_DEBRO", "REPERE", "Repère - Protections")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "AP_DISJ_4_DIFF_PEN_DEBRO", "REPERE", "Repère - Protections")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "AP_DISJ_4_PEN", "REPERE", "Repère - Protections")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "AP_DISJ_4_DIFF_PEN", "REPERE", "Repère - Protections")

            ' For AP_DISJ the index-5 entries are listed _DIFF first, while AP_INT and AP_SECT
            ' list the plain block first. Only the row order differs.
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "AP_DISJ_5_DIFF", "REPERE", "Repère - Protections")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "AP_DISJ_5", "REPERE", "Repère - Protections")

            ' The AP_INT family has the same 26-entry layout as AP_DISJ: 10 plain and _DIFF
            ' entries, 10 _DEBRO, 4 index-4 _PEN and 2 for index 5.
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "AP_INT_0", "REPERE", "Repère - Protections")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "AP_INT_0_DIFF", "REPERE", "Repère - Protections")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "AP_INT_1", "REPERE", "Repère - Protections")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "AP_INT_1_DIFF", "REPERE", "Repère - Protections")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "AP_INT_2", "REPERE", "Repère - Protections")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "AP_INT_2_DIFF", "REPERE", "Repère - Protections")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "AP_INT_3", "REPERE", "Repère - Protections")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "AP_INT_3_DIFF", "REPERE", "Repère - Protections")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "AP_INT_4", "REPERE", "Repère - Protections")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "AP_INT_4_DIFF", "REPERE", "Repère - Protections")

            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "AP_INT_0_DEBRO", "REPERE", "Repère - Protections")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "AP_INT_0_DIFF_DEBRO", "REPERE", "Repère - Protections")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "AP_INT_1_DEBRO", "REPERE", "Repère - Protections")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "AP_INT_1_DIFF_DEBRO", "REPERE", "Repère - Protections")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "AP_INT_2_DEBRO", "REPERE", "Repère - Protections")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "AP_INT_2_DIFF_DEBRO", "REPERE", "Repère - Protections")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "AP_INT_3_DEBRO", "REPERE", "Repère - Protections")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "AP_INT_3_DIFF_DEBRO", "REPERE", "Repère - Protections")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "AP_INT_4_DEBRO", "REPERE", "Repère - Protections")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "AP_INT_4_DIFF_DEBRO", "REPERE", "Repère - Protections")

            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "AP_INT_4_PEN_DEBRO", "REPERE", "Repère - Protections")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "AP_INT_4_DIFF_PEN_DEBRO", "REPERE", "Repère - Protections")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "AP_INT_4_PEN", "REPERE", "Repère - Protections")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "AP_INT_4_DIFF_PEN", "REPERE", "Repère - Protections")

            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "AP_INT_5", "REPERE", "Repère - Protections")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "AP_INT_5_DIFF", "REPERE", "Repère - Protections")

            ' The AP_SECT family repeats the 26-entry AP_DISJ and AP_INT layout with the same
            ' attribute and label.
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "AP_SECT_0", "REPERE", "Repère - Protections")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "AP_SECT_0_DIFF", "REPERE", "Repère - Protections")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "AP_SECT_1", "REPERE", "Repère - Protections")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "AP_SECT_1_DIFF", "REPERE", "Repère - Protections")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "AP_SECT_2", "REPERE", "Repère - Protections")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "AP_SECT_2_DIFF", "REPERE", "Repère - Protections")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "AP_SECT_3", "REPERE", "Repère - Protections")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "AP_SECT_3_DIFF", "REPERE", "Repère - Protections")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "AP_SECT_4", "REPERE", "Repère - Protections")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "AP_SECT_4_DIFF", "REPERE", "Repère - Protections")

            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "AP_SECT_0_DEBRO", "REPERE", "Repère - Protections")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "AP_SECT_0_DIFF_DEBRO", "REPERE", "Repère - Protections")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "AP_SECT_1_DEBRO", "REPERE", "Repère - Protections")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "AP_SECT_1_DIFF_DEBRO", "REPERE", "Repère - Protections")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "AP_SECT_2_DEBRO", "REPERE", "Repère - Protections")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "AP_SECT_2_DIFF_DEBRO", "REPERE", "Repère - Protections")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "AP_SECT_3_DEBRO", "REPERE", "Repère - Protections")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "AP_SECT_3_DIFF_DEBRO", "REPERE", "Repère - Protections")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "AP_SECT_4_DEBRO", "REPERE", "Repère - Protections")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "AP_SECT_4_DIFF_DEBRO", "REPERE", "Repère - Protections")

            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "AP_SECT_4_PEN_DEBRO", "REPERE", "Repère - Protections")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "AP_SECT_4_DIFF_PEN_DEBRO", "REPERE", "Repère - Protections")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "AP_SECT_4_PEN", "REPERE", "Repère - Protections")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "AP_SECT_4_DIFF_PEN", "REPERE", "Repère - Protections")

            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "AP_SECT_5", "REPERE", "Repère - Protections")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "AP_SECT_5_DIFF", "REPERE", "Repère - Protections")

            ' Five DRANERO_PROTECTION blocks, indices 0 to 4, share the REPERE attribute and the
            ' protections label, which closes the Protections list.
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "DRANERO_PROTECTION_0", "REPERE", "Repère - Protections")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "DRANERO_PROTECTION_1", "REPERE", "Repère - Protections")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "DRANERO_PROTECTION_2", "REPERE", "Repère - Protections")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "DRANERO_PROTECTION_3", "REPERE", "Repère - Protections")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "DRANERO_PROTECTION_4", "REPERE", "Repère - Protections")

        End If

        ' Adds 20 entries: the folio entry, 12 RAC_BORNES blocks, ELEM_TYPE_2_BORNE and six
        ' DRANERO_RACCORDEMENT_AVAL blocks. Unlike the protection and device branches, the element
        ' entries here read the NUMERO attribute instead of REPERE.
        If Str_Type_element = Type_element_a_reperer.Bornes_Type_2 Then
            'Champs folio
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "FDP_FOLIO", "FOLIO", "Repère - Folios")
            ' Each index from 1 to 4 has three RAC_BORNES variants with the _TYPE_2 infix: with
            ' +_BAES_+_P._TENSION, with +_BAES, and plain. That gives 12 entries. The block names
            ' contain "+" and "." exactly as written, so any edit must keep them character for
            ' character.
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "RAC_BORNES_+_BAES_+_P._TENSION_TYPE_2_1", "NUMERO", "Repère - Bornes Type 2")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "RAC_BORNES_+_BAES_TYPE_2_1", "NUMERO", "Repère - Bornes Type 2")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "RAC_BORNES_TYPE_2_1", "NUMERO", "Repère - Bornes Type 2")

            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "RAC_BORNES_+_BAES_+_P._TENSION_TYPE_2_2", "NUMERO", "Repère - Bornes Type 2")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "RAC_BORNES_+_BAES_TYPE_2_2", "NUMERO", "Repère - Bornes Type 2")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "RAC_BORNES_TYPE_2_2", "NUMERO", "Repère - Bornes Type 2")

            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "RAC_BORNES_+_BAES_+_P._TENSION_TYPE_2_3", "NUMERO", "Repère - Bornes Type 2")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "RAC_BORNES_+_BAES_TYPE_2_3", "NUMERO", "Repère - Bornes Type 2")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "RAC_BORNES_TYPE_2_3", "NUMERO", "Repère - Bornes Type 2")

            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "RAC_BORNES_+_BAES_+_P._TENSION_TYPE_2_4", "NUMERO", "Repère - Bornes Type 2")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "RAC_BORNES_+_BAES_TYPE_2_4", "NUMERO", "Repère - Bornes Type 2")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "RAC_BORNES_TYPE_2_4", "NUMERO", "Repère - Bornes Type 2")

            ' ELEM_TYPE_2_BORNE is the single non-indexed element block in this group.
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "ELEM_TYPE_2_BORNE", "NUMERO", "Repère - Bornes Type 2")
            ' DRANERO_RACCORDEMENT_AVAL_0 to 5 is also listed under Bornes. The same block and
            ' attribute then belong to both lists, told apart only by the label.
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "DRANERO_RACCORDEMENT_AVAL_0", "NUMERO", "Repère - Bornes Type 2")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "DRANERO_RACCORDEMENT_AVAL_1", "NUMERO", "Repère - Bornes Type 2")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "DRANERO_RACCORDEMENT_AVAL_2", "NUMERO", "Repère - Bornes Type 2")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "DRANERO_RACCORDEMENT_AVAL_3", "NUMERO", "Repère - Bornes Type 2")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "DRANERO_RACCORDEMENT_AVAL_4", "NUMERO", "Repère - Bornes Type 2")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "DRANERO_RACCORDEMENT_AVAL_5", "NUMERO", "Repère - Bornes Type 2")

        End If

        ' Adds 24 entries: the folio entry, 16 RAC blocks, ELEM_BORNE and the six
        ' DRANERO_RACCORDEMENT_AVAL blocks. Each element entry reads NUMERO under the label
        ' "Repère - Bornes".
        If Str_Type_element = Type_element_a_reperer.Bornes Then
            'Champs folio
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "FDP_FOLIO", "FOLIO", "Repère - Folios")
            ' This branch differs from Bornes_Type_2 in two ways. Each index from 1 to 4 also has
            ' a RAC_AUCUN block, giving four variants per index instead of three. The RAC_BORNES
            ' names also lack the _TYPE_2 infix.
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "RAC_AUCUN_1", "NUMERO", "Repère - Bornes")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "RAC_BORNES_+_BAES_+_P._TENSION_1", "NUMERO", "Repère - Bornes")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "RAC_BORNES_+_BAES_1", "NUMERO", "Repère - Bornes")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "RAC_BORNES_1", "NUMERO", "Repère - Bornes")

            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "RAC_AUCUN_2", "NUMERO", "Repère - Bornes")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "RAC_BORNES_+_BAES_+_P._TENSION_2", "NUMERO", "Repère - Bornes")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "RAC_BORNES_+_BAES_2", "NUMERO", "Repère - Bornes")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "RAC_BORNES_2", "NUMERO", "Repère - Bornes")

            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "RAC_AUCUN_3", "NUMERO", "Repère - Bornes")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "RAC_BORNES_+_BAES_+_P._TENSION_3", "NUMERO", "Repère - Bornes")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "RAC_BORNES_+_BAES_3", "NUMERO", "Repère - Bornes")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "RAC_BORNES_3", "NUMERO", "Repère - Bornes")

            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "RAC_AUCUN_4", "NUMERO", "Repère - Bornes")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "RAC_BORNES_+_BAES_+_P._TENSION_4", "NUMERO", "Repère - Bornes")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "RAC_BORNES_+_BAES_4", "NUMERO", "Repère - Bornes")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "RAC_BORNES_4", "NUMERO", "Repère - Bornes")

            ' The AVAL entries that follow use the same block names and attribute as in the
            ' Bornes_Type_2 branch. Only the label differs.
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "ELEM_BORNE", "NUMERO", "Repère - Bornes")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "DRANERO_RACCORDEMENT_AVAL_0", "NUMERO", "Repère - Bornes")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "DRANERO_RACCORDEMENT_AVAL_1", "NUMERO", "Repère - Bornes")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "DRANERO_RACCORDEMENT_AVAL_2", "NUMERO", "Repère - Bornes")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "DRANERO_RACCORDEMENT_AVAL_3", "NUMERO", "Repère - Bornes")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "DRANERO_RACCORDEMENT_AVAL_4", "NUMERO", "Repère - Bornes")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "DRANERO_RACCORDEMENT_AVAL_5", "NUMERO", "Repère - Bornes")
        End If

        ' Adds 11 entries: the folio entry, five ADD_BOBINE_MX blocks and five DRANERO_ACCESSOIRE
        ' blocks. The element entries all read REPERE under "Repère - Bobine MX".
        If Str_Type_element = Type_element_a_reperer.Bobine_MX Then
            'Champs folio
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "FDP_FOLIO", "FOLIO", "Repère - Folios")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "ADD_BOBINE_MX_0", "REPERE", "Repère - Bobine MX")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "ADD_BOBINE_MX_1", "REPERE", "Repère - Bobine MX")
            ' The ADD_BOBINE_MX indices run 0, 1, 4, 3, 2. Indices 0 to 4 are all present, and
            ' only the row order differs from numeric order.
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "ADD_BOBINE_MX_4", "REPERE", "Repère - Bobine MX")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "ADD_BOBINE_MX_3", "REPERE", "Repère - Bobine MX")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "ADD_BOBINE_MX_2", "REPERE", "Repère - Bobine MX")

            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "DRANERO_ACCESSOIRE_0", "REPERE", "Repère - Bobine MX")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "DRANERO_ACCESSOIRE_1", "REPERE", "Repère - Bobine MX")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "DRANERO_ACCESSOIRE_2", "REPERE", "Repère - Bobine MX")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "DRANERO_ACCESSOIRE_3", "REPERE", "Repère - Bobine MX")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "DRANERO_ACCESSOIRE_4", "REPERE", "Repère - Bobine MX")
        End If

        ' Adds 14 entries: the folio entry, five ELEM_TELERUPTEUR blocks, three
        ' ELEMGEN_TELERUPTEUR blocks and five DRANERO_APRES_LA_PROTECTION blocks. All the element
        ' entries read REPERE.
        If Str_Type_element = Type_element_a_reperer.Telerupteur Then
            'Champs folio
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "FDP_FOLIO", "FOLIO", "Repère - Folios")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "ELEM_TELERUPTEUR_0", "REPERE", "Repère - Telerupteurs")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "ELEM_TELERUPTEUR_1", "REPERE", "Repère - Telerupteurs")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "ELEM_TELERUPTEUR_2", "REPERE", "Repère - Telerupteurs")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "ELEM_TELERUPTEUR_3", "REPERE", "Repère - Telerupteurs")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "ELEM_TELERUPTEUR_4", "REPERE", "Repère - Telerupteurs")

            ' ELEMGEN_TELERUPTEUR appears only for indices 2 to 4. No entry is added for indices 0
            ' or 1.
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "ELEMGEN_TELERUPTEUR_2", "REPERE", "Repère - Telerupteurs")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "ELEMGEN_TELERUPTEUR_3", "REPERE", "Repère - Telerupteurs")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "ELEMGEN_TELERUPTEUR_4", "REPERE", "Repère - Telerupteurs")

            ' DRANERO_APRES_LA_PROTECTION_0 to 4 is listed under both Telerupteur and Contacteur.
            ' The label is the only difference.
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "DRANERO_APRES_LA_PROTECTION_0", "REPERE", "Repère - Telerupteurs")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "DRANERO_APRES_LA_PROTECTION_1", "REPERE", "Repère - Telerupteurs")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "DRANERO_APRES_LA_PROTECTION_2", "REPERE", "Repère - Telerupteurs")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "DRANERO_APRES_LA_PROTECTION_3", "REPERE", "Repère - Telerupteurs")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "DRANERO_APRES_LA_PROTECTION_4", "REPERE", "Repère - Telerupteurs")

        End If

        ' Same 14-entry shape as the Telerupteur branch, with CONTACTEUR in the ELEM and ELEMGEN
        ' block names and the label "Repère - Contacteurs".
        If Str_Type_element = Type_element_a_reperer.Contacteur Then
            'Champs folio
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "FDP_FOLIO", "FOLIO", "Repère - Folios")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "ELEM_CONTACTEUR_0", "REPERE", "Repère - Contacteurs")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "ELEM_CONTACTEUR_1", "REPERE", "Repère - Contacteurs")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "ELEM_CONTACTEUR_2", "REPERE", "Repère - Contacteurs")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "ELEM_CONTACTEUR_3", "REPERE", "Repère - Contacteurs")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "ELEM_CONTACTEUR_4", "REPERE", "Repère - Contacteurs")

            ' As with the télérupteurs, ELEMGEN_CONTACTEUR covers only indices 2 to 4.
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "ELEMGEN_CONTACTEUR_2", "REPERE", "Repère - Contacteurs")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "ELEMGEN_CONTACTEUR_3", "REPERE", "Repère - Contacteurs")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "ELEMGEN_CONTACTEUR_4", "REPERE", "Repère - Contacteurs")

            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "DRANERO_APRES_LA_PROTECTION_0", "REPERE", "Repère - Contacteurs")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "DRANERO_APRES_LA_PROTECTION_1", "REPERE", "Repère - Contacteurs")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "DRANERO_APRES_LA_PROTECTION_2", "REPERE", "Repère - Contacteurs")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "DRANERO_APRES_LA_PROTECTION_3", "REPERE", "Repère - Contacteurs")
            Ajouter_datagridview_varible_Cartouche(MyDatagridview, "DRANERO_APRES_LA_PROTECTION_4", "REPERE", "Repère - Contacteurs")

        End If


    End Sub


    ''' <summary>
    ''' Rebuilds the child nodes under the tree node keyed "Noeud_Folios" from the folio blocks
    ''' found in db. It creates two DataGridView objects that are never put on a form and serve only
    ''' as in-memory tables. The first holds the attribute definitions and the second holds the
    ''' blocks found. Both are passed on to Teigha_Creation_datagriview_liste_bloc, and the second
    ''' then goes to Insere_les_elements_dans_treeview.
    ''' </summary>
    Public Sub Liste_Folios_Dans_TreeView(ByRef db As Database, ByRef My_treeview As System.Windows.Forms.TreeView)

        ' The expression parses as (db = Nothing) = False, so the body runs only when a database
        ' is supplied. When db is Nothing, the tree is left exactly as it was, including any folio
        ' nodes from a previous call.
        If db = Nothing = False Then

            ' Clearing comes first, so repeated calls replace the folio nodes rather than adding
            ' to them. Nodes.Item with a string key returns Nothing when no child has that key, so
            ' the tree must already contain a top-level node keyed "Noeud_Folios".
            My_treeview.Nodes.Item("Noeud_Folios").Nodes.Clear()

            ' AllowUserToAddRows is turned off, so the grid never holds the trailing new-row
            ' placeholder. Code that loops over Rows.Count then sees only real entries.
            Dim My_datagridview_aide_definition_attribut As New System.Windows.Forms.DataGridView
            My_datagridview_aide_definition_attribut.AllowUserToAddRows = False
            ' The grid has four columns for the entries: name, attribute, description and list.
            ' Cells are found by these column names.
            My_datagridview_aide_definition_attribut.Columns.Add("Column_Name", "Column_Name")
            My_datagridview_aide_definition_attribut.Columns.Add("Column_Attribut", "Column_Attribut")
            My_datagridview_aide_definition_attribut.Columns.Add("Column_Description", "Column_Description")
            My_datagridview_aide_definition_attribut.Columns.Add("Column_Liste", "Column_Liste")

            'Lit le fichier ini ou XML pour remplir les 4 données 
            Dim My_Class_Fichier_Ini As New Class_Fichier_Ini
            ' The configuration entries come first, and the folio entries added by the next two
            ' calls are placed after them.
            Call My_Class_Fichier_Ini.Function_Open_DATAGRDIVEIW_Fichier_INI_XML("SHEMA-ELEC-REPERE-ELEMENTS", My_datagridview_aide_definition_attribut)

            'Ajoute dans la liste des variables utilisables
            Ajouter_datagridview_varible_bloc_DRANERO_Elements(My_datagridview_aide_definition_attribut, Type_element_a_reperer.Folios)
            ' Folios and PDG add the same two entries, so each one is passed to
            ' Ajouter_datagridview_varible_Cartouche twice: once with FDP_FOLIO under "Repère -
            ' Folios" and once with FDP_PDG under "Repère - Page de garde". With the configuration
            ' rows, these make up the definition table for the search below.
            Ajouter_datagridview_varible_bloc_DRANERO_Elements(My_datagridview_aide_definition_attribut, Type_element_a_reperer.PDG)

            'Crée une liste des objets
            Dim My_datagridview As New System.Windows.Forms.DataGridView
            ' The second grid receives one row per block found. As with the first grid, turning
            ' off the placeholder row keeps the row count equal to the number of real entries.
            My_datagridview.AllowUserToAddRows = False

            ' The column is named Column_HANDEL while its header reads Column_HANDLE. A lookup
            ' through Columns or Cells by string uses the name, so it must be spelled
            ' Column_HANDEL.
            My_datagridview.Columns.Add("Column_HANDEL", "Column_HANDLE")

            ' The X and Y columns hold a position for each block found, next to its handle.
            My_datagridview.Columns.Add("Column_X", "Column_X")

            My_datagridview.Columns.Add("Column_Y", "Column_Y")

            ' The Repere and Nom columns hold the marker value and a name for each block found.
            My_datagridview.Columns.Add("Column_Repere", "Column_Repere")
            My_datagridview.Columns.Add("Column_Nom", "Column_Nom")

            ' Column_Equivalence is the last of the six columns that the search step below fills
            ' and the tree step reads.
            My_datagridview.Columns.Add("Column_Equivalence", "Column_Equivalence")

            ' The definition table was filled with both the Folios and PDG groups, but the kind
            ' passed here is PDG. The search step receives both grids and must run before the tree
            ' insertion, which reads only the grid it fills.
            Call Teigha_Creation_datagriview_liste_bloc(db, My_datagridview_aide_definition_attribut, My_datagridview, Type_element_a_reperer.PDG)
            ' Receives the filled block grid and the tree. It runs after the "Noeud_Folios"
            ' children were cleared, so the nodes it adds are the only folio entries left.
            Call Insere_les_elements_dans_treeview(db, My_datagridview, My_treeview)

        End If

    End Sub


End Class
