''' <summary>
''' Logged user and the permission of each area ("X" no access, "R" read-only, "W" write). The
''' login fills them; InicialitzarPermisos takes every area back to "X".
''' </summary>
Public Module M_Permisos

    ' Idioma de la interfície: 0 Català, 1 Castellà, 2 Anglès
    Public V_Language As Short
    Public DictPermisos As New Dictionary(Of String, String)
    Public U_USUARI As String
    Public U_CODI As String
    Public U_IDIOMA As Short

    Public Sub InicialitzarPermisos()
        DictPermisos.Clear()
        For Each Clau As String In {"P_AMBITS", "P_COMPTADORS", "P_CONFIG", "P_CONSULTES", "P_FACTURES", "P_GRUPS", "P_INST", "P_LECTURES", "P_LECTURESSUB", "P_PERFILS", "P_POLISSES", "P_RELACIONS", "P_RUTES", "P_TIPUS", "P_TIPUS_INST", "P_TITULARS", "P_USUARIS"}
            DictPermisos.Add(Clau, "X")
        Next
    End Sub

End Module
