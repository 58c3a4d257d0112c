Imports OleDb
Imports MelviTor

Public Module M_Factures
    ''' <summary>
    ''' Clears the list and fills it with the two validation codes of an invoice line, 'S' then 'P'
    ''' (twin of ConsumsSubs.M_GrupLectures.GenerarLlistaValidat); the descriptions are the form's
    ''' MSG(2) and MSG(3).
    ''' </summary>
    Public Sub GenerarLlistaValidat(ByVal QuinaLlista As List(Of MelviTor.M_Comuns.Tipus))
        QuinaLlista.Clear()

        Dim T As New MelviTor.M_Comuns.Tipus
        With T
            .Valor = "S"
            .Descripcio = MelviTor.M_Forms.MSG(2)
        End With
        QuinaLlista.Add(T)
        Dim t2 As New MelviTor.M_Comuns.Tipus
        With t2
            .Valor = "P"
            .Descripcio = MelviTor.M_Forms.MSG(3)
        End With
        QuinaLlista.Add(t2)
    End Sub

    ''' <summary>
    ''' Builds the WHERE clause from the criteria of F_ConsumsSel and adds their values to CMD as
    ''' parameters, in the order of the ? marks. An empty box or "%" sets no filter; the three-state
    ''' check picks validated (S), pending (P) or both. Opened from F_FacturesSel, its Tag (a file or
    ''' a sheet of FACTURACAP / FACTURACAP_FULLS) keeps the lines of that file or sheet.
    ''' </summary>
    Public Function GenerarSQLCriteris_FConsumsSel(ByVal FRM As F_ConsumsSel, ByVal CMD As OleDbCommand) As String
        Dim SQLSEL As String = ""
        Dim Criteri As String

        'Arxiu / full
        If FRM.VINC = "F_FACTURESSEL" Then
            Dim Fila As DataRowView = FRM.Tag
            If Fila.Row.Table.Columns.Contains("ID_FF_FF") Then
                SQLSEL = " WHERE ID_FACTURA_FL = ? AND ID_FULL_FL = ?"
                CMD.Parameters.AddWithValue("@ID_FACTURA_FL", Fila("ID_FC_FF"))
                CMD.Parameters.AddWithValue("@ID_FULL_FL", Fila("ID_FF_FF"))
            Else
                SQLSEL = " WHERE ID_FACTURA_FL = ?"
                CMD.Parameters.AddWithValue("@ID_FACTURA_FL", Fila("ID_FC"))
            End If
        End If
        'CUPS
        If Len(FRM.TXT_C_CUPS_FL.Text) > 0 And FRM.TXT_C_CUPS_FL.Text <> "%" Then
            SQLSEL = SQLSEL & IIf(SQLSEL = "", " WHERE ", " AND ") & "C_CUPS_FL LIKE ?"
            CMD.Parameters.AddWithValue("@C_CUPS_FL", "%" & FRM.TXT_C_CUPS_FL.Text & "%")
        End If
        'Nom
        If Len(FRM.TXT_NOM_PO.Text) > 0 And FRM.TXT_NOM_PO.Text <> "%" Then
            SQLSEL = SQLSEL & IIf(SQLSEL = "", " WHERE ", " AND ") & "NOM_PO LIKE ?"
            CMD.Parameters.AddWithValue("@NOM_PO", "%" & FRM.TXT_NOM_PO.Text & "%")
        End If
        'Grup
        If Len(FRM.CMB_GRUP_PO.Text) > 0 Then
            SQLSEL = SQLSEL & IIf(SQLSEL = "", " WHERE ", " AND ") & "GRUP_PO = ?"
            CMD.Parameters.AddWithValue("@GRUP_PO", FRM.CMB_GRUP_PO.SelectedValue.ToString)
        End If
        'Instal·lació
        If Len(FRM.CMB_INST.Text) > 0 Then
            Criteri = "C_CUPS_FL IN (SELECT C_CUPS_PI FROM POLISSESxINSTALACIONS WHERE CODI_INST_PI = ?)"
            SQLSEL = SQLSEL & IIf(SQLSEL = "", " WHERE ", " AND ") & Criteri
            CMD.Parameters.AddWithValue("@CODI_INST_PI", FRM.CMB_INST.SelectedValue.ToString)
        End If
        'Àmbit
        If Len(FRM.CMB_AMBIT.Text) > 0 Then
            Criteri = "C_CUPS_FL IN (SELECT C_CUPS_PI FROM POLISSESxINSTALACIONS INNER JOIN INSTALACIONS" & _
                      " ON POLISSESxINSTALACIONS.CODI_INST_PI = INSTALACIONS.CODI_INST WHERE AMBIT_INST = ?)"
            SQLSEL = SQLSEL & IIf(SQLSEL = "", " WHERE ", " AND ") & Criteri
            CMD.Parameters.AddWithValue("@AMBIT_INST", FRM.CMB_AMBIT.SelectedValue.ToString)
        End If
        'Data de la factura
        If FRM.DT_DATA_FACTURA_ENTRE.Checked Then
            SQLSEL = SQLSEL & IIf(SQLSEL = "", " WHERE ", " AND ") & "DATA_FACTURA_FL >= ?"
            CMD.Parameters.AddWithValue("@DATA_ENTRE", FRM.DT_DATA_FACTURA_ENTRE.Value.Date)
        End If
        If FRM.DT_DATA_FACTURA_Y.Checked Then
            SQLSEL = SQLSEL & IIf(SQLSEL = "", " WHERE ", " AND ") & "DATA_FACTURA_FL < ?"
            CMD.Parameters.AddWithValue("@DATA_Y", FRM.DT_DATA_FACTURA_Y.Value.Date.AddDays(1))
        End If
        'Validat
        Select Case FRM.CHK_VALIDAT_FL.CheckState
            Case CheckState.Checked
                SQLSEL = SQLSEL & IIf(SQLSEL = "", " WHERE ", " AND ") & "VALIDAT_FL = 'S'"
            Case CheckState.Unchecked
                SQLSEL = SQLSEL & IIf(SQLSEL = "", " WHERE ", " AND ") & "VALIDAT_FL = 'P'"
        End Select

        GenerarSQLCriteris_FConsumsSel = SQLSEL
    End Function
End Module
