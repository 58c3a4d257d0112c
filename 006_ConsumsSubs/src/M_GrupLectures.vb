''' <summary>
''' Supports the reading screens in three ways: it fills a list with the two validation codes, turns
''' the selection form's filters into a SQL WHERE clause, and recomputes the consumption fields of a
''' single reading form. The clause builder reads each filter control in a fixed order. One Boolean
''' flag makes the first non-empty condition open with WHERE and every later one with AND. The
''' recalculation pairs the readings typed into the form with the previous readings fetched for the
''' same identifier and date. It then computes per-period consumption, totals and the cosine ratio,
''' and writes each value back through SetTextbox.
''' </summary>
Public Module M_GrupLectures
    ''' <summary>
    ''' Empties the caller's list and refills it with exactly two entries, Valor 'S' then Valor 'P',
    ''' whose descriptions come from MSG(2) and MSG(3). Any items already in the list are lost.
    ''' These are the same two codes that the criteria builder below compares VALIDAT_LEL against.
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
    ''' Returns an empty string when no filter is set. Otherwise it returns a clause starting with a
    ''' space and WHERE, ready to append to a SELECT. Each block below builds one condition and
    ''' prefixes it with WHERE or AND according to Paraula_WHERE. The blocks must run in the same
    ''' order as the concatenation in the final Return, or the WHERE fragment could end up after an
    ''' AND.
    ''' </summary>
    Public Function GenerarSQLCriteris_LecturesSubConsumsSel(ByVal FRM As F_LecturesSubConsumsSel) As String
        Dim SQL_ARXIU As String = ""
        Dim SQL_FULL As String = ""
        Dim SQL_GRUP As String = ""
        Dim SQL_AMBIT As String = ""
        Dim SQL_COMPTADOR As String = ""
        Dim SQL_NOM_COMP As String = ""
        Dim SQL_INST As String = ""
        Dim SQL_DATA As String = ""
        Dim SQL_VALIDAT As String = ""
        ' Stays False until some condition has been emitted. The first block that produces a
        ' condition writes WHERE and sets the flag, so at most one WHERE appears in the result.
        Dim Paraula_WHERE As Boolean = False
        SQL_ARXIU = ""
        SQL_FULL = ""
        SQL_GRUP = ""
        SQL_AMBIT = ""
        SQL_COMPTADOR = ""
        SQL_NOM_COMP = ""
        SQL_INST = ""
        SQL_DATA = ""
        SQL_VALIDAT = ""

        '########################################################################
        If Len(FRM.TXT_NOM_ARXIU_LEC.Text) = 0 Or FRM.TXT_NOM_ARXIU_LEC.Text = "%" Then
            SQL_ARXIU = ""
        Else
            SQL_ARXIU = " WHERE NOM_ARXIU_LEC LIKE '%" & Replace(FRM.TXT_NOM_ARXIU_LEC.Text, "'", "''") & "%'"
            Paraula_WHERE = True
        End If

        '########################################################################
        If Len(FRM.TXT_FULL_LEF.Text) = 0 Or FRM.TXT_FULL_LEF.Text = "%" Then
            SQL_FULL = ""
        Else
            SQL_FULL = "FULL_LEF LIKE '%" & Replace(FRM.TXT_FULL_LEF.Text, "'", "''") & "%'"
            If Paraula_WHERE = False Then
                SQL_FULL = " WHERE " & SQL_FULL
                Paraula_WHERE = True
            Else
                SQL_FULL = " AND " & SQL_FULL
            End If
        End If

        '########################################################################
        If Len(FRM.CMB_GRUP_PO.Text) > 0 Then
            SQL_GRUP = "GRUP_PO = '" & Replace(FRM.CMB_GRUP_PO.SelectedValue.ToString, "'", "''") & "'"
            Select Case Paraula_WHERE
                Case True
                    SQL_GRUP = " AND " & SQL_GRUP
                Case False
                    SQL_GRUP = " WHERE " & SQL_GRUP
                    Paraula_WHERE = True
            End Select
        Else
            SQL_GRUP = ""
        End If

        '########################################################################
        If Len(FRM.CMB_AMBIT.Text) > 0 Then
            SQL_AMBIT = "AMBIT_INST = '" & Replace(FRM.CMB_AMBIT.SelectedValue.ToString, "'", "''") & "'"
            Select Case Paraula_WHERE
                Case True
                    SQL_AMBIT = " AND " & SQL_AMBIT
                Case False
                    SQL_AMBIT = " WHERE " & SQL_AMBIT
                    Paraula_WHERE = True
            End Select
        Else
            SQL_AMBIT = ""
        End If

        '########################################################################
        If Len(FRM.TXT_C_COMPTAEL_LEL.Text) = 0 Or FRM.TXT_C_COMPTAEL_LEL.Text = "%" Then
            SQL_COMPTADOR = ""
        Else
            SQL_COMPTADOR = "C_COMPTAEL_LEL = '" & Replace(FRM.TXT_C_COMPTAEL_LEL.Text, "'", "''") & "'"
            If Paraula_WHERE = False Then
                SQL_COMPTADOR = " WHERE " & SQL_COMPTADOR
                Paraula_WHERE = True
            Else
                SQL_COMPTADOR = " AND " & SQL_COMPTADOR
            End If
        End If

        '########################################################################
        If Len(FRM.TXT_NOM_COMP.Text) = 0 Or FRM.TXT_NOM_COMP.Text = "%" Then
            SQL_NOM_COMP = ""
        Else
            SQL_NOM_COMP = "NOM_COMP LIKE '%" & Replace(FRM.TXT_NOM_COMP.Text, "'", "''") & "%'"
            If Paraula_WHERE = False Then
                SQL_NOM_COMP = " WHERE " & SQL_NOM_COMP
                Paraula_WHERE = True
            Else
                SQL_NOM_COMP = " AND " & SQL_NOM_COMP
            End If
        End If

        '########################################################################
        If Len(FRM.CMB_INSTALACIO.Text) > 0 Then
            SQL_INST = "CODI_INST = '" & Replace(FRM.CMB_INSTALACIO.SelectedValue.ToString, "'", "''") & "'"
            Select Case Paraula_WHERE
                Case True
                    SQL_INST = " AND " & SQL_INST
                Case False
                    SQL_INST = " WHERE " & SQL_INST
                    Paraula_WHERE = True
            End Select
        Else
            SQL_INST = ""
        End If

        '########################################################################
        SQL_DATA = MelviTor.M_Comuns.CONDICIO_DATA("DATA_LECTURA_LEL", FRM.DT_DATA_LECTURA_ENTRE, FRM.DT_DATA_LECTURA_Y)
        If Len(SQL_DATA) > 0 Then
            If Paraula_WHERE = False Then
                SQL_DATA = " WHERE " & SQL_DATA
                Paraula_WHERE = True
            Else
                SQL_DATA = " AND " & SQL_DATA
            End If
        End If

        '########################################################################
        Select Case FRM.CHK_VALIDAT_LEL.CheckState
            Case CheckState.Checked
                SQL_VALIDAT = "VALIDAT_LEL = 'S'"
            Case CheckState.Indeterminate
                SQL_VALIDAT = ""
            Case CheckState.Unchecked
                SQL_VALIDAT = "VALIDAT_LEL = 'P'"
        End Select
        If Len(SQL_VALIDAT) > 0 Then
            If Paraula_WHERE = False Then
                SQL_VALIDAT = " WHERE " & SQL_VALIDAT
                Paraula_WHERE = True
            Else
                SQL_VALIDAT = " AND " & SQL_VALIDAT
            End If
        End If

        ' Example: file text 'abc' with a checked validation box, no other filter and an empty
        ' date condition gives " WHERE NOM_ARXIU_LEC LIKE '%abc%' AND VALIDAT_LEL = 'S'".
        Return SQL_ARXIU & SQL_FULL & SQL_GRUP & SQL_AMBIT & SQL_COMPTADOR & SQL_NOM_COMP & SQL_INST & SQL_DATA & SQL_VALIDAT
    End Function
    ''' <summary>
    ''' Recomputes twelve period consumptions, two totals, the apparent energy and the cosine ratio
    ''' for one reading, then writes them into the form's fields. FRM must actually be an
    ''' F_LecturaSubConsum, or the CType conversion below throws InvalidCastException.
    ''' </summary>
    Public Sub RecalcularConsumsRegistreCE(ByVal ID_COMPTADOR As String, ByVal DATA_LECTURA As Date, ByVal FRM As Form)
        'LECTURA ACTIVA
        Dim LECT_ACTIVA_P1_AVUI As Double = 0
        Dim LECT_ACTIVA_P1_ANTERIOR As Double
        Dim LECT_ACTIVA_P2_AVUI As Double = 0
        Dim LECT_ACTIVA_P2_ANTERIOR As Double
        Dim LECT_ACTIVA_P3_AVUI As Double = 0
        Dim LECT_ACTIVA_P3_ANTERIOR As Double
        Dim LECT_ACTIVA_P4_AVUI As Double = 0
        Dim LECT_ACTIVA_P4_ANTERIOR As Double
        Dim LECT_ACTIVA_P5_AVUI As Double = 0
        Dim LECT_ACTIVA_P5_ANTERIOR As Double
        Dim LECT_ACTIVA_P6_AVUI As Double = 0
        LECT_ACTIVA_P1_ANTERIOR = 0
        LECT_ACTIVA_P2_ANTERIOR = 0
        LECT_ACTIVA_P3_ANTERIOR = 0
        LECT_ACTIVA_P4_ANTERIOR = 0
        LECT_ACTIVA_P5_ANTERIOR = 0
        Dim LECT_ACTIVA_P6_ANTERIOR As Double = 0
        Dim LECTURES_ANTERIORS() As Double
        Dim FRMLEC As F_LecturaSubConsum

        'LECTURA REACTIVA
        Dim LECT_REACTIVA_P1_AVUI As Double = 0
        Dim LECT_REACTIVA_P1_ANTERIOR As Double
        Dim LECT_REACTIVA_P2_AVUI As Double = 0
        Dim LECT_REACTIVA_P2_ANTERIOR As Double
        Dim LECT_REACTIVA_P3_AVUI As Double = 0
        Dim LECT_REACTIVA_P3_ANTERIOR As Double
        Dim LECT_REACTIVA_P4_AVUI As Double = 0
        Dim LECT_REACTIVA_P4_ANTERIOR As Double
        Dim LECT_REACTIVA_P5_AVUI As Double = 0
        Dim LECT_REACTIVA_P5_ANTERIOR As Double
        Dim LECT_REACTIVA_P6_AVUI As Double = 0
        LECT_REACTIVA_P1_ANTERIOR = 0
        LECT_REACTIVA_P2_ANTERIOR = 0
        LECT_REACTIVA_P3_ANTERIOR = 0
        LECT_REACTIVA_P4_ANTERIOR = 0
        LECT_REACTIVA_P5_ANTERIOR = 0
        Dim LECT_REACTIVA_P6_ANTERIOR As Double = 0
        FRMLEC = Nothing
        ' An identifier starting with ES leaves the sub before any lookup, so none of the form's
        ' consumption fields are touched for it.
        If ID_COMPTADOR Like "ES*" Then Exit Sub
        ' The returned array is read by position. Indexes 0 to 5 feed the previous active values
        ' for periods 1 to 6, and indexes 6 to 11 feed the reactive ones. It must hold at least
        ' twelve values, or the indexing below throws IndexOutOfRangeException.
        LECTURES_ANTERIORS = MelviTor.M_Importar.LecturesAnteriors_LECTURACOMPTAEL(ID_COMPTADOR, DATA_LECTURA)
        'CONVERSIO directa:
        FRMLEC = CType(FRM, F_LecturaSubConsum)
        'Captura de LECTURES_DATA ACTIVA
        LECT_ACTIVA_P1_AVUI = CType(FRMLEC.TXTN_LECT_ACTIVA_P1_LEL.Text, Double)
        LECT_ACTIVA_P2_AVUI = CType(FRMLEC.TXTN_LECT_ACTIVA_P2_LEL.Text, Double)
        LECT_ACTIVA_P3_AVUI = CType(FRMLEC.TXTN_LECT_ACTIVA_P3_LEL.Text, Double)
        LECT_ACTIVA_P4_AVUI = CType(FRMLEC.TXTN_LECT_ACTIVA_P4_LEL.Text, Double)
        LECT_ACTIVA_P5_AVUI = CType(FRMLEC.TXTN_LECT_ACTIVA_P5_LEL.Text, Double)
        LECT_ACTIVA_P6_AVUI = CType(FRMLEC.TXTN_LECT_ACTIVA_P6_LEL.Text, Double)
        'Captura de LECTURES_DATA REACTIVA
        LECT_REACTIVA_P1_AVUI = CType(FRMLEC.TXTN_LECT_REACTIVA_P1_LEL.Text, Double)
        LECT_REACTIVA_P2_AVUI = CType(FRMLEC.TXTN_LECT_REACTIVA_P2_LEL.Text, Double)
        LECT_REACTIVA_P3_AVUI = CType(FRMLEC.TXTN_LECT_REACTIVA_P3_LEL.Text, Double)
        LECT_REACTIVA_P4_AVUI = CType(FRMLEC.TXTN_LECT_REACTIVA_P4_LEL.Text, Double)
        LECT_REACTIVA_P5_AVUI = CType(FRMLEC.TXTN_LECT_REACTIVA_P5_LEL.Text, Double)
        LECT_REACTIVA_P6_AVUI = CType(FRMLEC.TXTN_LECT_REACTIVA_P6_LEL.Text, Double)
        'Captura de LECTURES_DATA ANTERIOR
        LECT_ACTIVA_P1_ANTERIOR = LECTURES_ANTERIORS(0)
        LECT_ACTIVA_P2_ANTERIOR = LECTURES_ANTERIORS(1)
        LECT_ACTIVA_P3_ANTERIOR = LECTURES_ANTERIORS(2)
        LECT_ACTIVA_P4_ANTERIOR = LECTURES_ANTERIORS(3)
        LECT_ACTIVA_P5_ANTERIOR = LECTURES_ANTERIORS(4)
        LECT_ACTIVA_P6_ANTERIOR = LECTURES_ANTERIORS(5)
        'Captura de LECTURES_DATA REACTIVA
        LECT_REACTIVA_P1_ANTERIOR = LECTURES_ANTERIORS(6)
        LECT_REACTIVA_P2_ANTERIOR = LECTURES_ANTERIORS(7)
        LECT_REACTIVA_P3_ANTERIOR = LECTURES_ANTERIORS(8)
        LECT_REACTIVA_P4_ANTERIOR = LECTURES_ANTERIORS(9)
        LECT_REACTIVA_P5_ANTERIOR = LECTURES_ANTERIORS(10)
        LECT_REACTIVA_P6_ANTERIOR = LECTURES_ANTERIORS(11)
        'Càlculs de CONSUMS
        Dim CONSUM_ACTIVA_P1 As Double = MelviTor.M_Importar.ConsumCalculat(ID_COMPTADOR, LECT_ACTIVA_P1_ANTERIOR, LECT_ACTIVA_P1_AVUI)
        Dim CONSUM_ACTIVA_P2 As Double = MelviTor.M_Importar.ConsumCalculat(ID_COMPTADOR, LECT_ACTIVA_P2_ANTERIOR, LECT_ACTIVA_P2_AVUI)
        Dim CONSUM_ACTIVA_P3 As Double = MelviTor.M_Importar.ConsumCalculat(ID_COMPTADOR, LECT_ACTIVA_P3_ANTERIOR, LECT_ACTIVA_P3_AVUI)
        Dim CONSUM_ACTIVA_P4 As Double = MelviTor.M_Importar.ConsumCalculat(ID_COMPTADOR, LECT_ACTIVA_P4_ANTERIOR, LECT_ACTIVA_P4_AVUI)
        Dim CONSUM_ACTIVA_P5 As Double = MelviTor.M_Importar.ConsumCalculat(ID_COMPTADOR, LECT_ACTIVA_P5_ANTERIOR, LECT_ACTIVA_P5_AVUI)
        Dim CONSUM_ACTIVA_P6 As Double = MelviTor.M_Importar.ConsumCalculat(ID_COMPTADOR, LECT_ACTIVA_P6_ANTERIOR, LECT_ACTIVA_P6_AVUI)
        Dim CONSUM_REACTIVA_P1 As Double = MelviTor.M_Importar.ConsumCalculat(ID_COMPTADOR, LECT_REACTIVA_P1_ANTERIOR, LECT_REACTIVA_P1_AVUI)
        Dim CONSUM_REACTIVA_P2 As Double = MelviTor.M_Importar.ConsumCalculat(ID_COMPTADOR, LECT_REACTIVA_P2_ANTERIOR, LECT_REACTIVA_P2_AVUI)
        Dim CONSUM_REACTIVA_P3 As Double = MelviTor.M_Importar.ConsumCalculat(ID_COMPTADOR, LECT_REACTIVA_P3_ANTERIOR, LECT_REACTIVA_P3_AVUI)
        Dim CONSUM_REACTIVA_P4 As Double = MelviTor.M_Importar.ConsumCalculat(ID_COMPTADOR, LECT_REACTIVA_P4_ANTERIOR, LECT_REACTIVA_P4_AVUI)
        Dim CONSUM_REACTIVA_P5 As Double = MelviTor.M_Importar.ConsumCalculat(ID_COMPTADOR, LECT_REACTIVA_P5_ANTERIOR, LECT_REACTIVA_P5_AVUI)
        Dim CONSUM_REACTIVA_P6 As Double = MelviTor.M_Importar.ConsumCalculat(ID_COMPTADOR, LECT_REACTIVA_P6_ANTERIOR, LECT_REACTIVA_P6_AVUI)

        'Calcul cosphi
        Dim COSPHI As Double
        ' These totals add the six consumptions computed above.
        Dim TOTAL_ACTIVA As Double = CONSUM_ACTIVA_P1 + CONSUM_ACTIVA_P2 + CONSUM_ACTIVA_P3 + CONSUM_ACTIVA_P4 + CONSUM_ACTIVA_P5 + CONSUM_ACTIVA_P6
        Dim TOTAL_REACTIVA As Double = CONSUM_REACTIVA_P1 + CONSUM_REACTIVA_P2 + CONSUM_REACTIVA_P3 + CONSUM_REACTIVA_P4 + CONSUM_REACTIVA_P5 + CONSUM_REACTIVA_P6
        ' Apparent energy is the hypotenuse of the two totals, and COSPHI is active over apparent.
        ' For example, totals of 30 active and 40 reactive give sqrt(900 + 1600) = 50, and 30 / 50
        ' = 0.6. When both totals are 0 the Double division is 0 / 0, which yields NaN rather than
        ' an exception, and that NaN is written out as text.
        Dim ENERGIA_APARENT As Double = Math.Sqrt((TOTAL_ACTIVA ^ 2) + (TOTAL_REACTIVA ^ 2))
        COSPHI = TOTAL_ACTIVA / ENERGIA_APARENT
        'TOTALS d'energia
        'Visualització de dades als camps
        MelviTor.M_Comuns.SetTextbox(FRMLEC.TXTN_CONSUM_ACTIVA_P1_LEL, CStr(CONSUM_ACTIVA_P1), FRMLEC.BS, "CONSUM_ACTIVA_P1_LEL")
        MelviTor.M_Comuns.SetTextbox(FRMLEC.TXTN_CONSUM_ACTIVA_P2_LEL, CStr(CONSUM_ACTIVA_P2), FRMLEC.BS, "CONSUM_ACTIVA_P2_LEL")
        MelviTor.M_Comuns.SetTextbox(FRMLEC.TXTN_CONSUM_ACTIVA_P3_LEL, CStr(CONSUM_ACTIVA_P3), FRMLEC.BS, "CONSUM_ACTIVA_P3_LEL")
        MelviTor.M_Comuns.SetTextbox(FRMLEC.TXTN_CONSUM_ACTIVA_P4_LEL, CStr(CONSUM_ACTIVA_P4), FRMLEC.BS, "CONSUM_ACTIVA_P4_LEL")
        MelviTor.M_Comuns.SetTextbox(FRMLEC.TXTN_CONSUM_ACTIVA_P5_LEL, CStr(CONSUM_ACTIVA_P5), FRMLEC.BS, "CONSUM_ACTIVA_P5_LEL")
        MelviTor.M_Comuns.SetTextbox(FRMLEC.TXTN_CONSUM_ACTIVA_P6_LEL, CStr(CONSUM_ACTIVA_P6), FRMLEC.BS, "CONSUM_ACTIVA_P6_LEL")
        MelviTor.M_Comuns.SetTextbox(FRMLEC.TXTN_CONSUM_REACTIVA_P1_LEL, CStr(CONSUM_REACTIVA_P1), FRMLEC.BS, "CONSUM_REACTIVA_P1_LEL")
        MelviTor.M_Comuns.SetTextbox(FRMLEC.TXTN_CONSUM_REACTIVA_P2_LEL, CStr(CONSUM_REACTIVA_P2), FRMLEC.BS, "CONSUM_REACTIVA_P2_LEL")
        MelviTor.M_Comuns.SetTextbox(FRMLEC.TXTN_CONSUM_REACTIVA_P3_LEL, CStr(CONSUM_REACTIVA_P3), FRMLEC.BS, "CONSUM_REACTIVA_P3_LEL")
        MelviTor.M_Comuns.SetTextbox(FRMLEC.TXTN_CONSUM_REACTIVA_P4_LEL, CStr(CONSUM_REACTIVA_P4), FRMLEC.BS, "CONSUM_REACTIVA_P4_LEL")
        MelviTor.M_Comuns.SetTextbox(FRMLEC.TXTN_CONSUM_REACTIVA_P5_LEL, CStr(CONSUM_REACTIVA_P5), FRMLEC.BS, "CONSUM_REACTIVA_P5_LEL")
        MelviTor.M_Comuns.SetTextbox(FRMLEC.TXTN_CONSUM_REACTIVA_P6_LEL, CStr(CONSUM_REACTIVA_P6), FRMLEC.BS, "CONSUM_REACTIVA_P6_LEL")
        ' The totals and the ratio are written from the variables computed above, not re-read from
        ' the per-period boxes just filled.
        MelviTor.M_Comuns.SetTextbox(FRMLEC.TXTN_TOTAL_CONSUM_ACTIVA_LEL, CStr(TOTAL_ACTIVA), FRMLEC.BS, "TOTAL_CONSUM_ACTIVA_LEL")
        MelviTor.M_Comuns.SetTextbox(FRMLEC.TXTN_TOTAL_ENERGIA_REACTIVA_LEL, CStr(TOTAL_REACTIVA), FRMLEC.BS, "TOTAL_ENERGIA_REACTIVA_LEL")
        MelviTor.M_Comuns.SetTextbox(FRMLEC.TXTN_TOTAL_CONSUMIT_LEL, CStr(ENERGIA_APARENT), FRMLEC.BS, "TOTAL_CONSUMIT_LEL")
        MelviTor.M_Comuns.SetTextbox(FRMLEC.TXTN_COSPHI_LEL, CStr(COSPHI), FRMLEC.BS, "COSPHI_LEL")
    End Sub
End Module
