Imports MelviTor
Imports System.Windows.Forms
Imports System.ComponentModel

''' <summary>
''' Builds a criteria-entry window at run time from the rows of FORM_CRITERIS_LIN whose CODI_FQL
''' equals Form_Criteris, and turns what the user enters into SQL filter strings for ExecutionForm.
''' On load, GenerarCamps reads the rows into two dictionaries, one by NOM_FQL and one by LIN_FQL,
''' and lays out one row of controls per line: text boxes, date pickers with check boxes, data-bound
''' combos or three-state check boxes, each named from a prefix, NOM_FQL and an index. When the user
''' clicks B_ENDAVANT, GenerarSQLCriteris walks the lines, puts the entered values into each line's
''' CAMP_FQL template and sorts each fragment into the WHERE, X, V, HAVING and instr-having strings,
''' using flags so that only the first fragment of each string opens with WHERE or HAVING. The
''' results go to ExecutionForm and M_Consultes before the window closes. B_Sortir blanks those
''' strings instead, Refrescar restores the defaults, and Finalitzar releases the dictionaries and
''' combo data on close.
''' </summary>
Public Class F_Cri_Dinamic

    Implements M_Interfaces.IForms

    ''' <summary>
    ''' Window that opened this one. FormClosing re-enables it and, when CalRefrescar is set,
    ''' requeries it. It must be set before the form closes, because if it is Nothing the closing
    ''' handler ends in its error branch and cancels the close.
    ''' </summary>
    Public MyCaller As Form = Nothing
    ''' <summary>
    ''' Receives the five SQL strings from both B_ENDAVANT and B_Sortir, so it must be assigned
    ''' before either button is used.
    ''' </summary>
    Public ExecutionForm As F_ConsultesExecMF
    ''' <summary>
    ''' When True, closing requeries MyCaller. A close that fails sets it to True, so the next close
    ''' attempt requeries.
    ''' </summary>
    Public CalRefrescar As Boolean = False
    ''' <summary>
    ''' AplicarPermisos compares this with a fixed constant. Any other value, including the default
    ''' 0, sends the form down the read-only branch.
    ''' </summary>
    Public AZ_5333883349634344 As Long

    Private _ControlToolTip As ToolTip

    ''' <summary>
    ''' Code matched against CODI_FQL when loading the criterion lines. It is also passed to
    ''' M_Criteris.SQLFixFormCriteris to get the fixed part of the criteria.
    ''' </summary>
    Public Form_Criteris As String
    Public Nom_Consulta_Agrup As String

    ''' <summary>
    ''' Line currently being processed. Assignar_Having_Criteri_X_V reads TAMBE_HAVING_FQL and
    ''' HAVING_FQL from it rather than taking a parameter, so callers must load the right line here
    ''' first.
    ''' </summary>
    Private CriteriaInfo As FQL_Info
    ''' <summary>
    ''' Keyed by NOM_FQL. Add throws on a repeated name, and GenerarCamps then stops loading at that
    ''' row.
    ''' </summary>
    Private Dict_CriteriaInfo As New Dictionary(Of String, FQL_Info)
    ''' <summary>
    ''' Keyed by LIN_FQL and filled in the ORDER BY LIN_FQL order of the loading query. Every later
    ''' loop walks this dictionary's keys, so line numbers must be unique.
    ''' </summary>
    Private Dict_CriteriaInfo_Lin As New Dictionary(Of Integer, FQL_Info)

    ''' <summary>
    ''' Top edge of the row being laid out. It starts at 140 and grows by POS_Y_INC for each
    ''' criterion line.
    ''' </summary>
    Private POS_Y As Integer
    ''' <summary>
    ''' Left edge of each prompt label. Labels are 200 wide, so they end at 260, just before POS_X2.
    ''' </summary>
    Private Const POS_X1 As Integer = 60
    ''' <summary>
    ''' Left edge of the first value control of a line, and of the only control for COMBO and CHECK
    ''' lines.
    ''' </summary>
    Private Const POS_X2 As Integer = 270
    ''' <summary>
    ''' Left edge of the second value control, used when VALORS_FQL is 2 on TEXT, CALCUL, DATE and
    ''' DATE2 lines.
    ''' </summary>
    Private Const POS_X3 As Integer = 480
    Private Const POS_Y_INC As Integer = 40

    'Combos
    Private DA_COMBO As OleDb.OleDbDataAdapter
    ''' <summary>
    ''' Six numbered slots, each with an OleDb adapter, an ODBC adapter and a table. GenerarCamps
    ''' gives each COMBO line the first free slot of the connection type in use. A seventh COMBO
    ''' line finds no free slot, and its list gets no data source.
    ''' </summary>
    Private DA_COMBO_O As Odbc.OdbcDataAdapter
    ''' <summary>
    ''' Slot tables are shared by the OleDb and ODBC adapters of the same number, whichever
    ''' connection type filled them.
    ''' </summary>
    Private DT_COMBO As DataTable
    Private DA_COMBO2 As OleDb.OleDbDataAdapter
    Private DA_COMBO2_O As Odbc.OdbcDataAdapter
    Private DT_COMBO2 As DataTable
    Private DA_COMBO3 As OleDb.OleDbDataAdapter
    Private DA_COMBO3_O As Odbc.OdbcDataAdapter
    Private DT_COMBO3 As DataTable
    Private DA_COMBO4 As OleDb.OleDbDataAdapter
    Private DA_COMBO4_O As Odbc.OdbcDataAdapter
    Private DT_COMBO4 As DataTable
    Private DA_COMBO5 As OleDb.OleDbDataAdapter
    Private DA_COMBO5_O As Odbc.OdbcDataAdapter
    Private DT_COMBO5 As DataTable
    Private DA_COMBO6 As OleDb.OleDbDataAdapter
    Private DA_COMBO6_O As Odbc.OdbcDataAdapter
    Private DT_COMBO6 As DataTable


    ''' <summary>
    ''' Filter fragment of the current line. Assignar_Having_Criteri_X_V later prefixes it with
    ''' WHERE or AND before it is appended to the main criteria.
    ''' </summary>
    Private CRITERI As String = ""
    ''' <summary>
    ''' Copies of the current fragment routed by the suffix lists. CRITERI_X and CRITERI_V are
    ''' appended to M_Consultes.Criteris_X and Criteris_V.
    ''' </summary>
    Private CRITERI_X As String = ""
    Private CRITERI_V As String = ""
    ''' <summary>
    ''' HAVING copy of the fragment for lines with TAMBE_HAVING_FQL. INSTR_HAVING holds the line's
    ''' HAVING_FQL template with its values filled in.
    ''' </summary>
    Private HAVING As String = ""
    Private INSTR_HAVING As String = ""

    ''' <summary>
    ''' Tokens split on commas from the M_Criteris suffix generators. A fragment goes to X when it
    ''' lacks at least one X token, and goes to V or HAVING when it contains at least one token of
    ''' that list.
    ''' </summary>
    Private SUFIXES_X() As String
    Private SUFIXES_V() As String
    Private SUFIXES_HAVING() As String
    Private SUFIXES_INSTR_HAVING() As String

    ''' <summary>
    ''' Each flag records whether its target string has already been opened with WHERE or HAVING, so
    ''' the next fragment is joined with AND instead.
    ''' </summary>
    Private HiHaWhere As Boolean = False
    Private HiHaWhereX As Boolean = False
    Private HiHaWhereV As Boolean = False
    Private HiHaHaving As Boolean = False
    Private HiHaHaving_Instr As Boolean = False

    Private Sub F_Cri_Dinamic_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Runs on every activation, not only the first.
        M_Forms.Carregar_Missatges(Me)
    End Sub


    Private Sub F_Cri_Dinamic_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Routine name used as the caption of the error box below.
            M_Forms.Rutina = "GalriVio: F_Cri_Dinamic"
            ' Gives control back to the caller, which is expected to be disabled while this window
            ' is open.
            If Not MyCaller.Enabled Then
                MyCaller.Enabled = True
                MyCaller.Select()
            End If
            If CalRefrescar Then
                M_Forms.Form_Requery(MyCaller)
            End If
            ' Disposes the form's resources. Anything that throws here also lands in the catch,
            ' which keeps the window open.
            Finalitzar()
        Catch ex As Exception
            MessageBox.Show(ex.Message, M_Forms.Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Forces a requery on the next close attempt, since this one is being cancelled.
            CalRefrescar = True
            e.Cancel = True
        End Try
    End Sub

    Private Sub F_Cri_Dinamic_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Wait cursor covers the criterion-line query and the combo fills done in GenerarCamps.
        Cursor.Current = Cursors.WaitCursor

        ' Runs before Carregar_Form, so the generated controls are already on the form when
        ' Carregar_Form receives it.
        GenerarCamps(Form_Criteris)

        M_Forms.Carregar_Form(Me, Me.TT)

        L_NOM_CONSULTA_AGRUP.Text = Nom_Consulta_Agrup

        Cursor.Current = Cursors.Default

    End Sub

    Private Sub B_Sortir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_Sortir.Click
        ' Blanks all five strings so that ExecutionForm runs with no criteria from this window,
        ' including none left over from an earlier run.
        ExecutionForm.SQL_CRITERIS = ""
        ExecutionForm.SQL_CRITERIS_X = ""
        ExecutionForm.SQL_CRITERIS_V = ""
        ExecutionForm.SQL_HAVING = ""
        ExecutionForm.SQL_INSTR_HAVING = ""
        Dim Missatge As String = ""
        ' If V_Language is none of these three values, Missatge stays empty and the box shows no
        ' text.
        Select Case M_Permisos.V_Language
            Case M_Comuns.Eidiomes.CATALA
                Missatge = "Execució abortada!"
            Case M_Comuns.Eidiomes.CASTELLA
                Missatge = "¡Ejecución abortada!"
            Case M_Comuns.Eidiomes.ANGLES
                Missatge = "Execution aborted!"
        End Select
        MsgBox(Missatge, MsgBoxStyle.Critical, "Zaltarex")
        Me.Close()
    End Sub

    ''' <summary>
    ''' Interface member with an empty body. The window saves no record.
    ''' </summary>
    Private Sub Guardar(ByVal registre As DataRow) Implements M_Interfaces.IForms.Guardar

    End Sub

    Private Sub B_Refrescar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_Refrescar.Click

        ' Puts every generated control back to its line's default values.
        Refrescar()

    End Sub

    ''' <summary>
    ''' Releases everything GenerarCamps created and then disposes the form. After this the
    ''' dictionaries are Nothing, so Refrescar and GenerarSQLCriteris can no longer run on this
    ''' instance.
    ''' </summary>
    Private Sub Finalitzar() Implements M_Interfaces.IForms.Finalitzar

        Dict_CriteriaInfo.Clear()
        Dict_CriteriaInfo = Nothing
        Dict_CriteriaInfo_Lin.Clear()
        Dict_CriteriaInfo_Lin = Nothing

        ' Each adapter and table is released only if its slot was used. Both adapter kinds are
        ' checked because either may have filled the shared table.
        If DA_COMBO IsNot Nothing Then
            DA_COMBO.Dispose()
            DA_COMBO = Nothing
        End If
        If DA_COMBO_O IsNot Nothing Then
            DA_COMBO_O.Dispose()
            DA_COMBO_O = Nothing
        End If
        If DT_COMBO IsNot Nothing Then
            DT_COMBO.Dispose()
            DT_COMBO = Nothing
        End If

        If DA_COMBO2 IsNot Nothing Then
            DA_COMBO2.Dispose()
            DA_COMBO2 = Nothing
        End If
        If DA_COMBO2_O IsNot Nothing Then
            DA_COMBO2_O.Dispose()
            DA_COMBO2_O = Nothing
        End If
        If DT_COMBO2 IsNot Nothing Then
            DT_COMBO2.Dispose()
            DT_COMBO2 = Nothing
        End If

        If DA_COMBO3 IsNot Nothing Then
            DA_COMBO3.Dispose()
            DA_COMBO3 = Nothing
        End If
        If DA_COMBO3_O IsNot Nothing Then
            DA_COMBO3_O.Dispose()
            DA_COMBO3_O = Nothing
        End If
        If DT_COMBO3 IsNot Nothing Then
            DT_COMBO3.Dispose()
            DT_COMBO3 = Nothing
        End If

        If DA_COMBO4 IsNot Nothing Then
            DA_COMBO4.Dispose()
            DA_COMBO4 = Nothing
        End If
        If DA_COMBO4_O IsNot Nothing Then
            DA_COMBO4_O.Dispose()
            DA_COMBO4_O = Nothing
        End If
        If DT_COMBO4 IsNot Nothing Then
            DT_COMBO4.Dispose()
            DT_COMBO4 = Nothing
        End If

        If DA_COMBO5 IsNot Nothing Then
            DA_COMBO5.Dispose()
            DA_COMBO5 = Nothing
        End If
        If DA_COMBO5_O IsNot Nothing Then
            DA_COMBO5_O.Dispose()
            DA_COMBO5_O = Nothing
        End If
        If DT_COMBO5 IsNot Nothing Then
            DT_COMBO5.Dispose()
            DT_COMBO5 = Nothing
        End If

        If DA_COMBO6 IsNot Nothing Then
            DA_COMBO6.Dispose()
            DA_COMBO6 = Nothing
        End If
        If DA_COMBO6_O IsNot Nothing Then
            DA_COMBO6_O.Dispose()
            DA_COMBO6_O = Nothing
        End If
        If DT_COMBO6 IsNot Nothing Then
            DT_COMBO6.Dispose()
            DT_COMBO6 = Nothing
        End If

        ' Disposes the form itself, last, after its own resources are released.
        Dispose()
    End Sub

    Private Sub AplicarPermisos() Implements M_Interfaces.IForms.AplicarPermisos

        Dim MyControl As Control
        Dim TABGroup As TabControl
        Dim TPage As TabPage
        Dim MyControlTab As Control

        ' Starts as write access and drops to read access unless the key check below matches.
        Dim Pemisos As String = "W"

        ' Only an exact match with this constant keeps "W". Every other value gives "R".
        If AZ_5333883349634344 <> 19620328L Then
            Pemisos = "R"
        End If

        Select Case Pemisos
            ' Leaves the three buttons untouched and disables the editable controls. Only the
            ' form's top-level controls are visited, plus the direct children of each tab page.
            Case "X", "R"

                For Each MyControl In Me.Controls

                    Select Case MyControl.Name.ToUpper

                        Case "B_REFRESCAR"

                        Case "B_SORTIR"

                        Case "B_ENDAVANT"

                        Case Else
                            If TypeOf MyControl Is TextBox Then
                                CType(MyControl, TextBox).ReadOnly = True
                                ' White background keeps the read-only boxes from looking greyed.
                                CType(MyControl, TextBox).BackColor = Color.White
                                CType(MyControl, TextBox).Enabled = False
                            ElseIf TypeOf MyControl Is ComboBox Then
                                CType(MyControl, ComboBox).Enabled = False
                            ElseIf TypeOf MyControl Is CheckBox Then
                                CType(MyControl, CheckBox).Enabled = False
                            ElseIf TypeOf MyControl Is Button Then
                                CType(MyControl, Button).Enabled = False
                            ElseIf TypeOf MyControl Is DateTimePicker Then
                                CType(MyControl, DateTimePicker).Enabled = False
                            ElseIf TypeOf MyControl Is TabControl Then
                                ' Every control on each page is disabled whatever its type, but
                                ' controls nested deeper inside those are not visited.
                                TABGroup = MyControl
                                For Each TPage In TABGroup.TabPages
                                    For Each MyControlTab In TPage.Controls
                                        MyControlTab.Enabled = False
                                    Next
                                Next
                            End If

                    End Select

                Next

            ' Enables every top-level control except the three buttons, which keep whatever state
            ' they already had.
            Case "W"

                For Each MyControl In Me.Controls

                    Select Case MyControl.Name.ToUpper

                        Case "B_REFRESCAR"

                        Case "B_SORTIR"

                        Case "B_ENDAVANT"

                        Case Else
                            MyControl.Enabled = True

                    End Select

                Next

        End Select

    End Sub

    ''' <summary>
    ''' Restores each line's controls to VALOR_DEFAULT1_FQL and VALOR_DEFAULT2_FQL, finding them by
    ''' the same names GenerarCamps gave them. A date default is an expression run through the
    ''' evaluator. It is applied only when the result is a date, otherwise that picker keeps its
    ''' current value and check state.
    ''' </summary>
    Private Sub Refrescar() Implements M_Interfaces.IForms.Refrescar

        ' Evaluator with VB syntax plus the FuncionsEvaluador functions, so a default may be an
        ' expression rather than a literal date.
        Dim V As Eval3.Evaluator = New Eval3.Evaluator(Eval3.eParserSyntax.Vb, False)
        V.AddEnvironmentFunctions(New FuncionsEvaluador)

        Dim NomControl As String
        Dim KeyLin As Integer
        Dim I_TEXT As Integer
        Dim I_DATE As Integer
        Dim I_COMBO As Integer
        Dim I_CHECK As Integer

        For Each KeyLin In Dict_CriteriaInfo_Lin.Keys

            CriteriaInfo = Dict_CriteriaInfo_Lin(KeyLin)

            Select Case CriteriaInfo.TIPUS_FQL

                Case "TEXT", "CALCUL"

                    ' VALORS_FQL is the number of boxes the line has. Only the first two have
                    ' defaults, and a value of 0 means the line has no boxes.
                    For I_TEXT = 1 To CriteriaInfo.VALORS_FQL
                        NomControl = "TXT_" & CriteriaInfo.NOM_FQL & "_" & CStr(I_TEXT)
                        ' Clears the box first, so a box numbered above 2, which has no default,
                        ' ends up empty.
                        Controls(NomControl).Text = ""
                        Select Case I_TEXT
                            Case 1
                                Controls(NomControl).Text = CriteriaInfo.VALOR_DEFAULT1_FQL
                            Case 2
                                Controls(NomControl).Text = CriteriaInfo.VALOR_DEFAULT2_FQL
                        End Select
                    Next

                Case "DATE", "DATE2"

                    For I_DATE = 1 To CriteriaInfo.VALORS_FQL
                        NomControl = "DT_" & CriteriaInfo.NOM_FQL & "_" & CStr(I_DATE)
                        Select Case I_DATE
                            Case 1
                                ' The default is parsed once to test it and again to assign it. A
                                ' default that does not evaluate to a date leaves the picker as it
                                ' was.
                                If IsDate(V.Parse(CriteriaInfo.VALOR_DEFAULT1_FQL).value) Then
                                    CType(Controls(NomControl), DateTimePicker).Value = V.Parse(CriteriaInfo.VALOR_DEFAULT1_FQL).value
                                    CType(Controls(NomControl), DateTimePicker).Checked = True
                                End If
                            Case 2
                                If IsDate(V.Parse(CriteriaInfo.VALOR_DEFAULT2_FQL).value) Then
                                    CType(Controls(NomControl), DateTimePicker).Value = V.Parse(CriteriaInfo.VALOR_DEFAULT2_FQL).value
                                    CType(Controls(NomControl), DateTimePicker).Checked = True
                                End If
                        End Select
                    Next

                Case "COMBO"
                    I_COMBO = 1
                    NomControl = "CMB_" & CriteriaInfo.NOM_FQL & "_" & CStr(I_COMBO)
                    CType(Controls(NomControl), ComboBox).Text = CriteriaInfo.VALOR_DEFAULT1_FQL
                    ' An empty default must clear the selection explicitly, for the same reason as
                    ' in GenerarCamps.
                    If CType(Controls(NomControl), ComboBox).Text = "" Then CType(Controls(NomControl), ComboBox).SelectedIndex = -1


                Case "CHECK"

                    I_CHECK = 1
                    NomControl = "CHK_" & CriteriaInfo.NOM_FQL & "_" & CStr(I_CHECK)
                    ' Uses the same encoding as GenerarCamps: "" gives indeterminate, which
                    ' GenerarSQLCriteris reads as no filter; "0" gives unchecked and "-1" gives
                    ' checked. Any other value leaves the box unchanged.
                    Select Case CriteriaInfo.VALOR_DEFAULT1_FQL
                        Case ""
                            CType(Controls(NomControl), CheckBox).CheckState = System.Windows.Forms.CheckState.Indeterminate
                        Case "0"
                            CType(Controls(NomControl), CheckBox).CheckState = System.Windows.Forms.CheckState.Unchecked
                        Case "-1"
                            CType(Controls(NomControl), CheckBox).CheckState = System.Windows.Forms.CheckState.Checked
                    End Select

            End Select

        Next

    End Sub

    Private Sub B_ENDAVANT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_ENDAVANT.Click
        ' GenerarSQLCriteris must run first, because it fills the M_Consultes fields read on the
        ' next four lines.
        ExecutionForm.SQL_CRITERIS = GenerarSQLCriteris(Form_Criteris)
        ExecutionForm.SQL_CRITERIS_X = M_Consultes.Criteris_X
        ExecutionForm.SQL_CRITERIS_V = M_Consultes.Criteris_V
        ExecutionForm.SQL_HAVING = M_Consultes.Having_Total
        ExecutionForm.SQL_INSTR_HAVING = M_Consultes.Instr_Having_Total
        ' The execution form is refreshed with the new strings before this window closes.
        ExecutionForm.Refrescar()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Builds the complete criteria text and, as side effects, M_Consultes.Criteris_X, Criteris_V,
    ''' Having_Total, Instr_Having_Total and Criteris_Total. It starts from the fixed criteria and
    ''' then adds one fragment per line in line order, each joined by WHERE or AND depending on the
    ''' flags. Brace expressions are evaluated only at the end.
    ''' </summary>
    Private Function GenerarSQLCriteris(ByVal FORMULARI_CRITERIS As String) As String

        Dim NomControlText As String = ""
        Dim NomControlText2 As String = ""
        Dim InStr_From As Integer
        Dim InStr_Where As Integer
        Dim InStr_Criteris As Integer
        Dim Criteris_SQL As String = ""
        Dim RecorteSQL As String
        Dim V As Eval3.Evaluator

        V = New Eval3.Evaluator(Eval3.eParserSyntax.Vb, False)
        V.AddEnvironmentFunctions(New FuncionsEvaluador)

        ' The arrays are cleared here and then replaced by fresh Split results further down.
        If Not IsNothing(SUFIXES_X) Then
            Array.Clear(SUFIXES_X, 0, SUFIXES_X.Length)
        End If
        If Not IsNothing(SUFIXES_V) Then
            Array.Clear(SUFIXES_V, 0, SUFIXES_V.Length)
        End If
        If Not IsNothing(SUFIXES_HAVING) Then
            Array.Clear(SUFIXES_HAVING, 0, SUFIXES_HAVING.Length)
        End If
        If Not IsNothing(SUFIXES_INSTR_HAVING) Then
            Array.Clear(SUFIXES_INSTR_HAVING, 0, SUFIXES_INSTR_HAVING.Length)
        End If

        CRITERI = ""

        CRITERI_X = ""
        CRITERI_V = ""

        ' Every flag starts false, so the first fragment of each string opens a new WHERE or
        ' HAVING clause.
        Me.HiHaWhere = False
        Me.HiHaWhereX = False
        Me.HiHaWhereV = False
        Me.HiHaHaving = False
        Me.HiHaHaving_Instr = False

        ' An empty generator result splits into a single empty token, which the Len checks below
        ' skip.
        SUFIXES_X = Split(M_Criteris.GenerarSufixes_X(), ",")
        SUFIXES_V = Split(M_Criteris.GenerarSufixes_V(), ",")
        SUFIXES_HAVING = Split(M_Criteris.GenerarSufixes_Having(), ",")
        SUFIXES_INSTR_HAVING = Split(M_Criteris.GenerarSufixes_Instr_Having(), ",")

        M_Consultes.Criteris_X = ""
        M_Consultes.Criteris_V = ""

        HAVING = ""
        INSTR_HAVING = ""

        M_Consultes.Having_Total = ""
        M_Consultes.Instr_Having_Total = ""

        ' Fixed criteria, which always come ahead of the per-line fragments.
        CRITERI = M_Criteris.SQLFixFormCriteris(FORMULARI_CRITERIS)

        InStr_Where = 0
        InStr_From = 0
        InStr_Criteris = 0
        RecorteSQL = ""

        ' Finds the [CRITERIS] placeholder in the query and keeps the text up to it. The loop then
        ' cuts away everything through each FROM in turn, so only the text after the last FROM
        ' before the placeholder is searched for WHERE. For "SELECT * FROM T WHERE A=1 [CRITERIS]"
        ' the remainder is " T WHERE A=1 [", so fragments start with AND. With no placeholder the
        ' remainder is empty, and the first fragment opens with WHERE.
        InStr_Criteris = InStr(M_Consultes.SQL_Consulta, "[CRITERIS]")
        RecorteSQL = Mid(M_Consultes.SQL_Consulta, 1, InStr_Criteris)
        InStr_From = InStr(RecorteSQL, "FROM")

        While InStr_From > 0
            RecorteSQL = Mid(RecorteSQL, InStr_From + 4)
            InStr_From = InStr(RecorteSQL, "FROM")
        End While

        InStr_Where = InStr(RecorteSQL, "WHERE")

        If InStr_Where > 0 Then
            HiHaWhere = True
        Else
            HiHaWhere = False
        End If

        Dim IX As Integer
        Dim IV As Integer

        ' The fixed criterion goes to the main string, to X if it lacks some non-blank X token,
        ' and to V if it contains some V token. It is not copied into any HAVING string.
        If CRITERI <> "" Then
            If HiHaWhere Then
                Criteris_SQL = " AND " & CRITERI & vbCrLf
            Else
                Criteris_SQL = " WHERE " & CRITERI & vbCrLf
            End If
            ' Set whether or not the query had a WHERE, because the branch above has just written
            ' one.
            HiHaWhere = True
            For IX = 0 To SUFIXES_X.Count - 1
                ' Stops at the first blank-free token that is absent from the criterion. So the
                ' criterion goes to X unless it contains every X token.
                If Len(SUFIXES_X(IX).Trim) > 0 AndAlso InStr(CRITERI, SUFIXES_X(IX).Trim) <= 0 Then
                    If HiHaWhereX Then
                        CRITERI_X = " AND " & CRITERI
                    Else
                        CRITERI_X = " WHERE " & CRITERI
                        HiHaWhereX = True
                    End If
                    Exit For
                End If
            Next
            For IV = 0 To SUFIXES_V.Count - 1
                ' The V rule is the reverse of X: a single token found in the criterion is enough.
                If Len(SUFIXES_V(IV).Trim) > 0 AndAlso InStr(CRITERI, SUFIXES_V(IV).Trim) > 0 Then
                    If HiHaWhereV Then
                        CRITERI_V = " AND " & CRITERI
                    Else
                        CRITERI_V = " WHERE " & CRITERI
                        HiHaWhereV = True
                    End If
                    Exit For
                End If
            Next
            M_Consultes.Criteris_X = CRITERI_X
            M_Consultes.Criteris_V = CRITERI_V
        End If

        '' Calcular els criters agrupació verticals
        Dim KeyLin As Integer
        Dim I_TEXT As Integer
        Dim I_DATE As Integer
        Dim Valor_De_Data_1 As Date
        Dim Text_Data_1 As String
        Dim Valor_De_Data_2 As Date
        Dim Text_Data_2 As String
        Dim Valor_De_Text_1 As String
        Dim Valor_De_Text_2 As String
        Dim IC As Integer
        Dim Check1 As Boolean
        Dim Check2 As Boolean
        Dim Value As Integer
        Dim Valor_De_Combo As String
        Dim Valor_De_Data_3 As Date
        Dim Text_Data_3 As String
        Dim Valor_De_Data_4 As Date
        Dim Text_Data_4 As String
        Dim STRRangs() As String
        Dim Valor_De_Check As String
        Dim Valor_De_Camp As System.Windows.Forms.CheckState
        Dim Valor_De_Text_3 As String
        Dim Valor_De_Text_4 As String

        ' Each pass starts with empty fragments. A line whose controls give no filter therefore
        ' adds nothing, except the unconditional appends below, which then add empty text.
        For Each KeyLin In Dict_CriteriaInfo_Lin.Keys

            CRITERI = ""
            CRITERI_X = ""
            CRITERI_V = ""
            HAVING = ""
            INSTR_HAVING = ""

            CriteriaInfo = Dict_CriteriaInfo_Lin(KeyLin)

            Select Case CriteriaInfo.TIPUS_FQL

                ' An empty box or a single "%" counts as no value. The line filters when either of
                ' its two boxes has something else.
                Case "TEXT"

                    Valor_De_Text_1 = ""
                    Valor_De_Text_2 = ""

                    For I_TEXT = 1 To CriteriaInfo.VALORS_FQL
                        Select Case I_TEXT
                            Case 1
                                NomControlText = "TXT_" & CriteriaInfo.NOM_FQL & "_" & CStr(I_TEXT)
                                Valor_De_Text_1 = Controls(NomControlText).Text
                            Case 2
                                NomControlText2 = "TXT_" & CriteriaInfo.NOM_FQL & "_" & CStr(I_TEXT)
                                Valor_De_Text_2 = Controls(NomControlText2).Text
                        End Select
                    Next

                    If (Valor_De_Text_1 <> "%" And Len(Valor_De_Text_1) > 0) Or (Valor_De_Text_2 <> "%" And Len(Valor_De_Text_2) > 0) Then

                        CRITERI = CriteriaInfo.CAMP_FQL

                        ' Single quotes are doubled so the typed value stays inside a quoted
                        ' literal in the template, so O'Neil becomes O''Neil.
                        CRITERI = Replace(CRITERI, "[VALOR1]", Replace(Valor_De_Text_1, "'", "''"))
                        CRITERI = Replace(CRITERI, "[VALOR2]", Replace(Valor_De_Text_2, "'", "''"))

                        CRITERI = ProcessarCalcul(CRITERI, CriteriaInfo, Valor_De_Text_1, Valor_De_Text_2)

                        ' Instr-having text is built from the raw values.
                        ' ProcessarCalcul_Instr_Having does its own quote doubling.
                        INSTR_HAVING = ProcessarCalcul_Instr_Having(CriteriaInfo, Valor_De_Text_1, Valor_De_Text_2)

                        Assignar_Having_Criteri_X_V()

                    End If


                Case "DATE"

                    Valor_De_Data_1 = Nothing
                    Valor_De_Data_2 = Nothing
                    Text_Data_1 = ""
                    Text_Data_2 = ""

                    ' Values are read from the pickers whether or not their check boxes are
                    ' ticked. The ticks are used below and inside CONDICIO_DATA.
                    For I_DATE = 1 To CriteriaInfo.VALORS_FQL
                        Select Case I_DATE
                            Case 1
                                NomControlText = "DT_" & CriteriaInfo.NOM_FQL & "_" & CStr(I_DATE)
                                Valor_De_Data_1 = CType(Controls(NomControlText), DateTimePicker).Value
                            Case 2
                                NomControlText2 = "DT_" & CriteriaInfo.NOM_FQL & "_" & CStr(I_DATE)
                                Valor_De_Data_2 = CType(Controls(NomControlText2), DateTimePicker).Value
                        End Select
                    Next

                    ' With GEN_SQL_CAMP_FQL, CAMP_FQL is a field name and CONDICIO_DATA builds the
                    ' condition from the two pickers. Otherwise CAMP_FQL is used as written.
                    If CriteriaInfo.GEN_SQL_CAMP_FQL Then
                        CRITERI = M_Comuns.CONDICIO_DATA(CriteriaInfo.CAMP_FQL, CType(Controls(NomControlText), DateTimePicker), CType(Controls(NomControlText2), DateTimePicker))
                    Else
                        CRITERI = CriteriaInfo.CAMP_FQL
                    End If

                    CRITERI = ProcessarCalcul(CRITERI, CriteriaInfo, Valor_De_Data_1, Valor_De_Data_2)

                    If Len(CRITERI) > 0 Then
                        Check1 = CType(Controls(NomControlText), DateTimePicker).Checked()
                        Check2 = CType(Controls(NomControlText2), DateTimePicker).Checked()
                        ' Bit mask of the two ticks: 1 for the first, 2 for the second. Only 3,
                        ' both bounds ticked, builds the instr-having text. For example, only the
                        ' first ticked gives 1, and no instr-having text.
                        IC = 0
                        If Check1 = True Then IC = IC + 1
                        If Check2 = True Then IC = IC + 2
                        Select Case IC
                            Case 0, 1, 2
                                INSTR_HAVING = ""
                            Case 3
                                INSTR_HAVING = ProcessarCalcul_Instr_Having(CriteriaInfo, Valor_De_Data_1, Valor_De_Data_2)
                        End Select

                        Assignar_Having_Criteri_X_V()
                    End If

                Case "COMBO"
                    Valor_De_Combo = ""
                    NomControlText = "CMB_" & CriteriaInfo.NOM_FQL & "_" & CStr(1)
                    ' The value is the CODI column of the selected row. It goes into the template
                    ' without quote doubling.
                    Valor_De_Combo = CType(Controls(NomControlText), ComboBox).SelectedValue
                    ' Filters only when the combo shows some text. An empty text, which is how an
                    ' unset default is left, adds nothing.
                    If Len(CType(Controls(NomControlText), ComboBox).Text) > 0 Then
                        CRITERI = CriteriaInfo.CAMP_FQL
                        CRITERI = Replace(CRITERI, "[VALOR1]", Valor_De_Combo)

                        CRITERI = ProcessarCalcul(CRITERI, CriteriaInfo, Valor_De_Combo, "")

                        INSTR_HAVING = ProcessarCalcul_Instr_Having(CriteriaInfo, Valor_De_Combo, "")

                        Assignar_Having_Criteri_X_V()
                    End If

                Case "DATE2"

                    Text_Data_3 = ""
                    Text_Data_4 = ""

                    For I_DATE = 1 To CriteriaInfo.VALORS_FQL
                        Select Case I_DATE
                            Case 1
                                NomControlText = "DT_" & CriteriaInfo.NOM_FQL & "_" & CStr(I_DATE)
                                Valor_De_Data_3 = CType(Controls(NomControlText), DateTimePicker).Value
                            Case 2
                                NomControlText2 = "DT_" & CriteriaInfo.NOM_FQL & "_" & CStr(I_DATE)
                                Valor_De_Data_4 = CType(Controls(NomControlText2), DateTimePicker).Value
                        End Select
                    Next

                    ' CAMP_FQL must hold exactly two field names separated by ";". Any other count
                    ' leaves CRITERI empty from the reset above, so the line adds no filter.
                    STRRangs = Split(CriteriaInfo.CAMP_FQL, ";")
                    If STRRangs.Count = 2 Then
                        CRITERI = M_Comuns.CONDICIO_DATA_PERIODE(STRRangs(0), STRRangs(1), CType(Controls(NomControlText), DateTimePicker), CType(Controls(NomControlText2), DateTimePicker))
                    End If

                    CRITERI = ProcessarCalcul(CRITERI, CriteriaInfo, Valor_De_Data_3, Valor_De_Data_4)

                    If Len(CRITERI) > 0 Then

                        Check1 = CType(Controls(NomControlText), DateTimePicker).Checked()
                        Check2 = CType(Controls(NomControlText2), DateTimePicker).Checked()
                        ' Same tick mask as DATE: both bounds ticked (1 + 2 = 3) is required for
                        ' the instr-having text.
                        Value = 0
                        If Check1 = True Then Value = Value + 1
                        If Check2 = True Then Value = Value + 2

                        Select Case Value
                            Case 0, 1, 2
                                INSTR_HAVING = ""
                            Case 3
                                INSTR_HAVING = ProcessarCalcul_Instr_Having(CriteriaInfo, Valor_De_Data_3, Valor_De_Data_4)
                        End Select

                        Assignar_Having_Criteri_X_V()

                    End If

                Case "CHECK"
                    Valor_De_Check = ""
                    NomControlText = "CHK_" & CriteriaInfo.NOM_FQL & "_" & CStr(1)
                    Valor_De_Camp = CType(Controls(NomControlText), CheckBox).CheckState
                    CRITERI = CriteriaInfo.CAMP_FQL
                    ' An indeterminate box empties the criterion, so the line adds no filter. The
                    ' other two states put -1 or 0 in place of [VALOR1].
                    Select Case Valor_De_Camp
                        Case Windows.Forms.CheckState.Checked
                            CRITERI = Replace(CRITERI, "[VALOR1]", "-1")
                            Valor_De_Check = "-1"
                        Case Windows.Forms.CheckState.Indeterminate
                            CRITERI = ""
                            Valor_De_Check = ""
                        Case Windows.Forms.CheckState.Unchecked
                            CRITERI = Replace(CRITERI, "[VALOR1]", "0")
                            Valor_De_Check = "0"
                    End Select

                    CRITERI = ProcessarCalcul(CRITERI, CriteriaInfo, Valor_De_Check, "")

                    If Len(CRITERI) > 0 Then

                        INSTR_HAVING = ProcessarCalcul_Instr_Having(CriteriaInfo, Valor_De_Check, "")

                        Assignar_Having_Criteri_X_V()
                    End If

                ' Handled like TEXT, but INSTR_HAVING stays empty from the reset, so these lines
                ' add nothing to the instr-having total.
                Case "CALCUL"
                    Valor_De_Text_3 = ""
                    Valor_De_Text_4 = ""

                    For I_TEXT = 1 To CriteriaInfo.VALORS_FQL
                        Select Case I_TEXT
                            Case 1
                                NomControlText = "TXT_" & CriteriaInfo.NOM_FQL & "_" & CStr(I_TEXT)
                                Valor_De_Text_3 = Controls(NomControlText).Text
                            Case 2
                                NomControlText2 = "TXT_" & CriteriaInfo.NOM_FQL & "_" & CStr(I_TEXT)
                                Valor_De_Text_4 = Controls(NomControlText2).Text
                        End Select
                    Next

                    If (Valor_De_Text_3 <> "%" And Len(Valor_De_Text_3) > 0) Or (Valor_De_Text_4 <> "%" And Len(Valor_De_Text_4) > 0) Then

                        CRITERI = CriteriaInfo.CAMP_FQL

                        CRITERI = Replace(CRITERI, "[VALOR1]", Replace(Valor_De_Text_3, "'", "''"))
                        CRITERI = Replace(CRITERI, "[VALOR2]", Replace(Valor_De_Text_4, "'", "''"))

                        CRITERI = ProcessarCalcul(CRITERI, CriteriaInfo, Valor_De_Text_3, Valor_De_Text_4)

                        Assignar_Having_Criteri_X_V()

                    End If

            End Select

            ' A line with CONDICIO_FQL is dependent: its fragment is appended to a total only if
            ' that total already contains the CONDICIO_FQL text. If the fragment was skipped but
            ' had opened a WHERE, the flag is reset so the next fragment opens WHERE itself.
            If Len(CriteriaInfo.CONDICIO_FQL) > 0 Then
                ' For example, with CONDICIO_FQL "CLIENT" the fragment is added only when an
                ' earlier fragment containing CLIENT is already in Criteris_SQL.
                If InStr(Criteris_SQL, CriteriaInfo.CONDICIO_FQL) > 0 Then
                    Criteris_SQL &= CRITERI & vbCrLf
                ElseIf CRITERI Like " WHERE *" Then
                    HiHaWhere = False
                End If
                If InStr(M_Consultes.Criteris_V, CriteriaInfo.CONDICIO_FQL) > 0 Then
                    M_Consultes.Criteris_V &= CRITERI_V
                ElseIf CRITERI_V Like " WHERE *" Then
                    HiHaWhereV = False
                End If

                If InStr(M_Consultes.Criteris_X, CriteriaInfo.CONDICIO_FQL) > 0 Then
                    M_Consultes.Criteris_X &= CRITERI_X
                ElseIf CRITERI_X Like " WHERE *" Then
                    HiHaWhereX = False
                End If

                If CriteriaInfo.TAMBE_HAVING_FQL Then
                    ' Here the condition text is searched for in the line's own HAVING fragment,
                    ' and the line's fragment is appended to Having_Total when it is found.
                    If InStr(HAVING, CriteriaInfo.CONDICIO_FQL) > 0 Then
                        M_Consultes.Having_Total &= HAVING
                    ElseIf HAVING Like " HAVING *" Then
                        HiHaHaving = False
                    End If
                End If

                If Len(CriteriaInfo.HAVING_FQL) > 0 Then
                    If InStr(INSTR_HAVING, CriteriaInfo.CONDICIO_FQL) > 0 Then
                        M_Consultes.Instr_Having_Total &= INSTR_HAVING
                    ElseIf INSTR_HAVING Like " HAVING *" Then
                        HiHaHaving_Instr = False
                    End If
                End If

            Else
                ' Lines without a condition append unconditionally. Empty fragments add nothing,
                ' and the main string gets no stray line break.
                If CRITERI <> "" Then
                    Criteris_SQL &= CRITERI & vbCrLf
                End If

                M_Consultes.Criteris_V &= CRITERI_V
                M_Consultes.Criteris_X &= CRITERI_X

                If CriteriaInfo.TAMBE_HAVING_FQL Then
                    M_Consultes.Having_Total &= HAVING
                End If

                If Len(CriteriaInfo.HAVING_FQL) > 0 Then
                    M_Consultes.Instr_Having_Total &= INSTR_HAVING
                End If
            End If

        Next

        ' Brace expressions are evaluated only once every fragment is in place, in each of the
        ' five strings.
        Criteris_SQL = EvalCriteris(Criteris_SQL)

        M_Consultes.Criteris_X = EvalCriteris(M_Consultes.Criteris_X)
        M_Consultes.Criteris_V = EvalCriteris(M_Consultes.Criteris_V)
        M_Consultes.Having_Total = EvalCriteris(M_Consultes.Having_Total)
        M_Consultes.Instr_Having_Total = EvalCriteris(M_Consultes.Instr_Having_Total)

        ' The main criteria are also kept in M_Consultes alongside the returned value.
        M_Consultes.Criteris_Total = Criteris_SQL
        Return Criteris_SQL
    End Function

    ''' <summary>
    ''' Routes the current CRITERI and INSTR_HAVING into the X, V, HAVING and instr-having
    ''' fragments, adding the WHERE, AND or HAVING prefix each target needs. It then prefixes
    ''' CRITERI itself. The copies are taken before that last step, so they hold the bare condition.
    ''' Moving the final step earlier would give doubled prefixes.
    ''' </summary>
    Private Sub Assignar_Having_Criteri_X_V()
        '' Assignem Having i CriterisX y V
        Dim IX As Integer
        Dim IV As Integer
        Dim IH As Integer
        Dim IIH As Integer
        Dim IX2 As Integer

        ' Same rule as the fixed criterion. With tokens "_X1,_X2" and CRITERI "A_X1 = 3", "_X1" is
        ' found and skipped, "_X2" is missing, so CRITERI_X becomes " WHERE A_X1 = 3".
        For IX = 0 To SUFIXES_X.Count - 1
            If Len(SUFIXES_X(IX).Trim) > 0 Then
                IX2 = InStr(CRITERI, SUFIXES_X(IX).Trim)
                If IX2 <= 0 Then
                    If HiHaWhereX Then
                        CRITERI_X = " AND " & CRITERI
                    Else
                        CRITERI_X = " WHERE " & CRITERI
                        HiHaWhereX = True
                    End If
                    Exit For
                End If
            End If
        Next
        For IV = 0 To SUFIXES_V.Count - 1
            If Len(SUFIXES_V(IV).Trim) > 0 Then
                IX2 = InStr(CRITERI, SUFIXES_V(IV).Trim)
                If IX2 > 0 Then
                    If HiHaWhereV Then
                        CRITERI_V = " AND " & CRITERI
                    Else
                        CRITERI_V = " WHERE " & CRITERI
                        HiHaWhereV = True
                    End If
                    Exit For
                End If
            End If
        Next
        ' Only lines marked TAMBE_HAVING_FQL are copied into HAVING, and only when they contain a
        ' HAVING token.
        If CriteriaInfo.TAMBE_HAVING_FQL Then
            For IH = 0 To SUFIXES_HAVING.Count - 1
                If Len(SUFIXES_HAVING(IH).Trim) > 0 Then
                    IX2 = InStr(CRITERI, SUFIXES_HAVING(IH).Trim)
                    If IX2 > 0 Then
                        If HiHaHaving Then
                            HAVING = " AND " & CRITERI
                        Else
                            HAVING = " HAVING " & CRITERI
                            HiHaHaving = True
                        End If
                        Exit For
                    End If
                End If
            Next
        End If
        ' This test looks at INSTR_HAVING itself, not CRITERI. If no token matches, INSTR_HAVING
        ' keeps its text without a prefix, and the caller still appends it.
        If Len(CriteriaInfo.HAVING_FQL) > 0 Then
            For IIH = 0 To SUFIXES_INSTR_HAVING.Count - 1
                If Len(SUFIXES_INSTR_HAVING(IIH).Trim) > 0 Then
                    IX2 = InStr(INSTR_HAVING, SUFIXES_INSTR_HAVING(IIH).Trim)
                    If IX2 > 0 Then
                        If HiHaHaving_Instr Then
                            INSTR_HAVING = " AND " & INSTR_HAVING
                        Else
                            INSTR_HAVING = " HAVING " & INSTR_HAVING
                            HiHaHaving_Instr = True
                        End If
                        Exit For
                    End If
                End If
            Next
        End If
        ' This prefix always applies, so every fragment reaching the main string starts with WHERE
        ' or AND.
        If HiHaWhere Then
            CRITERI = " AND " & CRITERI
        Else
            CRITERI = " WHERE " & CRITERI
            HiHaWhere = True
        End If
    End Sub

    ''' <summary>
    ''' Loads the criterion lines for FORMULARI_CRITERIS, then creates and positions one row of
    ''' controls per line in LIN_FQL order. Any exception is shown in a message box and ends
    ''' loading, so the form opens with whatever controls were already built.
    ''' </summary>
    Private Sub GenerarCamps(ByVal FORMULARI_CRITERIS As String)
        Dim MyCommand As OleDb.OleDbCommand
        Dim N As Integer
        Dim LblPromptText As Label
        Dim MyTextBox As TextBox
        Dim MyCheck As CheckBox
        Dim MyCombo As MelviTor.M_Class.MyCombo
        Dim MyDateIni As DateTimePickerBC
        Dim MyReader As OleDb.OleDbDataReader
        Dim V As Eval3.Evaluator = New Eval3.Evaluator(Eval3.eParserSyntax.Vb, False)
        Dim Consulta_SQL As String
        Dim KeyLin As Integer
        Dim I_TEXT As Integer
        Dim I_DATE As Integer
        Dim I_CHECK As Integer
        Dim COMBO_DataTable As String
        Dim aMyComm As OleDb.OleDbCommand
        Dim aMyCommODBC As Odbc.OdbcCommand
        Dim I_Y As Integer


        Try

            V.AddEnvironmentFunctions(New FuncionsEvaluador)

            ' The "?" is a positional OleDb parameter, so the name given to AddWithValue only
            ' labels it. A Nothing code is sent as an empty string.
            Consulta_SQL = "SELECT * FROM FORM_CRITERIS_LIN WHERE CODI_FQL = ? ORDER BY LIN_FQL"

            MyCommand = M_Connexio.BD.CreateCommand

            MyCommand.CommandText = Consulta_SQL
            MyCommand.Parameters.AddWithValue("@CODI_FQL", If(FORMULARI_CRITERIS, ""))

            ' Joins the shared connection's open transaction, if there is one.
            If Not M_Connexio.TR Is Nothing Then
                MyCommand.Transaction = M_Connexio.TR
            End If

            MyReader = MyCommand.ExecuteReader

            While (MyReader.Read() = True)

                ' M_Comuns.NN supplies the given default when a column is null.
                CriteriaInfo.LIN_FQL = M_Comuns.NN(MyReader("LIN_FQL"), 0)
                CriteriaInfo.NOM_FQL = M_Comuns.NN(MyReader("NOM_FQL"), "")
                CriteriaInfo.TEXT_FQL = M_Comuns.NN(MyReader("TEXT_FQL"), "")
                CriteriaInfo.CAMP_FQL = M_Comuns.NN(MyReader("CAMP_FQL"), "")
                CriteriaInfo.TIPUS_FQL = M_Comuns.NN(MyReader("TIPUS_FQL"), "")
                CriteriaInfo.DADES_FQL = M_Comuns.NN(MyReader("DADES_FQL"), "")
                CriteriaInfo.CONSULTA_FQL = M_Comuns.NN(MyReader("CONSULTA_FQL"), "")
                CriteriaInfo.VALORS_FQL = M_Comuns.NN(MyReader("VALORS_FQL"), 0)
                CriteriaInfo.TIPUS_VALORS_FQL = M_Comuns.NN(MyReader("TIPUS_VALORS_FQL"), "")
                CriteriaInfo.VALOR_DEFAULT1_FQL = M_Comuns.NN(MyReader("VALOR_DEFAULT1_FQL"), "")
                CriteriaInfo.VALOR_DEFAULT2_FQL = M_Comuns.NN(MyReader("VALOR_DEFAULT2_FQL"), "")
                CriteriaInfo.CONDICIO_FQL = M_Comuns.NN(MyReader("CONDICIO_FQL"), "")
                CriteriaInfo.TIPUS_CALCUL_FQL = M_Comuns.NN(MyReader("TIPUS_CALCUL_FQL"), "")
                CriteriaInfo.CALCUL_FQL = M_Comuns.NN(MyReader("CALCUL_FQL"), "")
                CriteriaInfo.GEN_SQL_CAMP_FQL = M_Comuns.NN(MyReader("GEN_SQL_CAMP_FQL"), False)
                CriteriaInfo.TAMBE_HAVING_FQL = M_Comuns.NN(MyReader("TAMBE_HAVING_FQL"), False)
                CriteriaInfo.HAVING_FQL = M_Comuns.NN(MyReader("HAVING_FQL"), "")

                ' The same line is stored in both dictionaries. A repeated NOM_FQL or LIN_FQL
                ' throws here and jumps to the catch.
                Dict_CriteriaInfo.Add(CriteriaInfo.NOM_FQL, CriteriaInfo)
                Dict_CriteriaInfo_Lin.Add(CriteriaInfo.LIN_FQL, CriteriaInfo)

            End While

            MyReader.Close()
            MyReader = Nothing

            MyCommand.Dispose()
            MyCommand = Nothing

            ' First row top. Each line then moves down 40 pixels.
            POS_Y = 140

            For Each KeyLin In Dict_CriteriaInfo_Lin.Keys

                CriteriaInfo = Dict_CriteriaInfo_Lin(KeyLin)

                LblPromptText = New Label

                With LblPromptText

                    .Name = "L_" & CriteriaInfo.NOM_FQL
                    .Location = New System.Drawing.Point(POS_X1, POS_Y)
                    .Size = New System.Drawing.Size(200, 20)
                    .Text = CriteriaInfo.TEXT_FQL
                    .TextAlign = System.Drawing.ContentAlignment.TopRight

                End With

                Controls.Add(LblPromptText)

                ' A single counter numbers labels and inputs in creation order, so the tab order
                ' follows the layout.
                N = N + 1

                Select Case CriteriaInfo.TIPUS_FQL

                    Case "TEXT", "CALCUL"

                        For I_TEXT = 1 To CriteriaInfo.VALORS_FQL

                            MyTextBox = New TextBox

                            With MyTextBox
                                ' This name pattern, TXT_ plus NOM_FQL plus the index, is how
                                ' Refrescar and GenerarSQLCriteris find the box again.
                                .Name = "TXT_" & CriteriaInfo.NOM_FQL & "_" & CStr(I_TEXT)
                                .Size = New System.Drawing.Size(200, 20)
                                .TabIndex = N
                                Select Case I_TEXT
                                    Case 1
                                        .Location = New System.Drawing.Point(POS_X2, POS_Y)
                                        .Text = CriteriaInfo.VALOR_DEFAULT1_FQL
                                    Case 2
                                        .Location = New System.Drawing.Point(POS_X3, POS_Y)
                                        .Text = CriteriaInfo.VALOR_DEFAULT2_FQL
                                End Select

                            End With

                            Controls.Add(MyTextBox)

                            N = N + 1

                        Next

                    Case "DATE", "DATE2"


                        For I_DATE = 1 To CriteriaInfo.VALORS_FQL

                            MyDateIni = New DateTimePickerBC
                            With MyDateIni
                                .Name = "DT_" & CriteriaInfo.NOM_FQL & "_" & CStr(I_DATE)
                                .Size = New System.Drawing.Size(200, 20)
                                .TabIndex = N
                                ' The picker's check box marks whether that bound is in use. Both
                                ' start ticked.
                                .ShowCheckBox = True
                                .Format = DateTimePickerFormat.Short
                                Select Case I_DATE
                                    Case 1
                                        .Location = New System.Drawing.Point(POS_X2, POS_Y)
                                        ' The default is an evaluator expression, applied only
                                        ' when it yields a date. Otherwise the picker keeps its
                                        ' initial value.
                                        If IsDate(V.Parse(CriteriaInfo.VALOR_DEFAULT1_FQL).value) Then
                                            .Value = V.Parse(CriteriaInfo.VALOR_DEFAULT1_FQL).value
                                        End If
                                    Case 2
                                        .Location = New System.Drawing.Point(POS_X3, POS_Y)
                                        If IsDate(V.Parse(CriteriaInfo.VALOR_DEFAULT2_FQL).value) Then
                                            .Value = V.Parse(CriteriaInfo.VALOR_DEFAULT2_FQL).value
                                        End If
                                End Select
                                .Checked = True

                            End With
                            Controls.Add(MyDateIni)

                            N = N + 1

                        Next

                    Case "COMBO"

                        ' Demanar camps
                        I_Y = 1
                        COMBO_DataTable = ""

                        MyCombo = New MelviTor.M_Class.MyCombo

                        ' M_Consultes.CON selects the OleDb path. When it is Nothing, the list is
                        ' filled through the ODBC connection CON_O.
                        If (M_Consultes.CON IsNot Nothing) Then


                            aMyComm = M_Consultes.CON.CreateCommand
                            aMyComm.CommandText = CriteriaInfo.CONSULTA_FQL

                            ' Uses the first empty OleDb slot. The slot's table is then bound to
                            ' this combo, and COMBO_DataTable records which one it was.
                            If DA_COMBO Is Nothing Then
                                DA_COMBO = New OleDb.OleDbDataAdapter
                                DT_COMBO = New DataTable
                                DA_COMBO.SelectCommand = aMyComm
                                DA_COMBO.Fill(DT_COMBO)
                                COMBO_DataTable = "DT_COMBO"

                            ElseIf DA_COMBO2 Is Nothing Then
                                DA_COMBO2 = New OleDb.OleDbDataAdapter
                                DT_COMBO2 = New DataTable
                                DA_COMBO2.SelectCommand = aMyComm
                                DA_COMBO2.Fill(DT_COMBO2)
                                COMBO_DataTable = "DT_COMBO2"

                            ElseIf DA_COMBO3 Is Nothing Then
                                DA_COMBO3 = New OleDb.OleDbDataAdapter
                                DT_COMBO3 = New DataTable
                                DA_COMBO3.SelectCommand = aMyComm
                                DA_COMBO3.Fill(DT_COMBO3)
                                COMBO_DataTable = "DT_COMBO3"
                            ElseIf DA_COMBO4 Is Nothing Then
                                DA_COMBO4 = New OleDb.OleDbDataAdapter
                                DT_COMBO4 = New DataTable
                                DA_COMBO4.SelectCommand = aMyComm
                                DA_COMBO4.Fill(DT_COMBO4)
                                COMBO_DataTable = "DT_COMBO4"
                            ElseIf DA_COMBO5 Is Nothing Then
                                DA_COMBO5 = New OleDb.OleDbDataAdapter
                                DT_COMBO5 = New DataTable
                                DA_COMBO5.SelectCommand = aMyComm
                                DA_COMBO5.Fill(DT_COMBO5)
                                COMBO_DataTable = "DT_COMBO5"
                            ElseIf DA_COMBO6 Is Nothing Then
                                DA_COMBO6 = New OleDb.OleDbDataAdapter
                                DT_COMBO6 = New DataTable
                                DA_COMBO6.SelectCommand = aMyComm
                                DA_COMBO6.Fill(DT_COMBO6)
                                COMBO_DataTable = "DT_COMBO6"
                            End If

                        Else

                            aMyCommODBC = M_Consultes.CON_O.CreateCommand
                            aMyCommODBC.CommandText = CriteriaInfo.CONSULTA_FQL


                            ' ODBC slots are tested separately from the OleDb ones but fill the
                            ' same numbered tables.
                            If DA_COMBO_O Is Nothing Then
                                DA_COMBO_O = New Odbc.OdbcDataAdapter
                                DT_COMBO = New DataTable
                                DA_COMBO_O.SelectCommand = aMyCommODBC
                                DA_COMBO_O.Fill(DT_COMBO)
                                COMBO_DataTable = "DT_COMBO"
                            ElseIf DA_COMBO2_O Is Nothing Then
                                DA_COMBO2_O = New Odbc.OdbcDataAdapter
                                DT_COMBO2 = New DataTable
                                DA_COMBO2_O.SelectCommand = aMyCommODBC
                                DA_COMBO2_O.Fill(DT_COMBO2)
                                COMBO_DataTable = "DT_COMBO2"
                            ElseIf DA_COMBO3_O Is Nothing Then
                                DA_COMBO3_O = New Odbc.OdbcDataAdapter
                                DT_COMBO3 = New DataTable
                                DA_COMBO3_O.SelectCommand = aMyCommODBC
                                DA_COMBO3_O.Fill(DT_COMBO3)
                                COMBO_DataTable = "DT_COMBO3"
                            ElseIf DA_COMBO4_O Is Nothing Then
                                DA_COMBO4_O = New Odbc.OdbcDataAdapter
                                DT_COMBO4 = New DataTable
                                DA_COMBO4_O.SelectCommand = aMyCommODBC
                                DA_COMBO4_O.Fill(DT_COMBO4)
                                COMBO_DataTable = "DT_COMBO4"
                            ElseIf DA_COMBO5_O Is Nothing Then
                                DA_COMBO5_O = New Odbc.OdbcDataAdapter
                                DT_COMBO5 = New DataTable
                                DA_COMBO5_O.SelectCommand = aMyCommODBC
                                DA_COMBO5_O.Fill(DT_COMBO5)
                                COMBO_DataTable = "DT_COMBO5"
                            ElseIf DA_COMBO6_O Is Nothing Then
                                DA_COMBO6_O = New Odbc.OdbcDataAdapter
                                DT_COMBO6 = New DataTable
                                DA_COMBO6_O.SelectCommand = aMyCommODBC
                                DA_COMBO6_O.Fill(DT_COMBO6)
                                COMBO_DataTable = "DT_COMBO6"
                            End If

                        End If

                        With MyCombo
                            .Name = "CMB_" & CriteriaInfo.NOM_FQL & "_" & CStr(I_Y)
                            .Size = New System.Drawing.Size(300, 20)
                            .TabIndex = N
                            .Location = New System.Drawing.Point(POS_X2, POS_Y)

                            .AutoCompleteMode = AutoCompleteMode.Suggest
                            .AutoCompleteSource = AutoCompleteSource.ListItems

                            ' CONSULTA_FQL must return columns named DESCRIPCIO for the shown text
                            ' and CODI for the value read by GenerarSQLCriteris.
                            .DisplayMember = "DESCRIPCIO"
                            .FormattingEnabled = True
                            .ValueMember = "CODI"

                            Select Case COMBO_DataTable
                                Case "DT_COMBO"
                                    .DataSource = Me.DT_COMBO
                                Case "DT_COMBO2"
                                    .DataSource = Me.DT_COMBO2
                                Case "DT_COMBO3"
                                    .DataSource = Me.DT_COMBO3
                                Case "DT_COMBO4"
                                    .DataSource = Me.DT_COMBO4
                                Case "DT_COMBO5"
                                    .DataSource = Me.DT_COMBO5
                                Case "DT_COMBO6"
                                    .DataSource = Me.DT_COMBO6

                            End Select

                        End With

                        Controls.Add(MyCombo)
                        ' Setting Text looks for a list item with that display text, after the
                        ' combo has joined the form with its data bound.
                        MyCombo.Text = CriteriaInfo.VALOR_DEFAULT1_FQL
                        ' An empty default chooses no item (Mono keeps the first one chosen under the empty
                        ' text, and choosing it then leaves the text empty).
                        If MyCombo.Text = "" Then MyCombo.SelectedIndex = -1

                        N = N + 1

                    Case "CHECK"

                        I_CHECK = 1

                        MyCheck = New CheckBox

                        With MyCheck
                            .Name = "CHK_" & CriteriaInfo.NOM_FQL & "_" & CStr(I_CHECK)
                            .Size = New System.Drawing.Size(200, 20)
                            .TabIndex = N
                            .Location = New System.Drawing.Point(POS_X2, POS_Y)
                            ' Three states allow "no filter" (indeterminate) as well as checked
                            ' and unchecked.
                            .ThreeState = True
                            Select Case CriteriaInfo.VALOR_DEFAULT1_FQL
                                Case ""
                                    MyCheck.CheckState = System.Windows.Forms.CheckState.Indeterminate
                                Case "0"
                                    MyCheck.CheckState = System.Windows.Forms.CheckState.Unchecked
                                Case "-1"
                                    MyCheck.CheckState = System.Windows.Forms.CheckState.Checked
                            End Select
                        End With
                        Controls.Add(MyCheck)

                        N = N + 1
                End Select
                ' The next line starts POS_Y_INC lower, whatever control type this line had.
                POS_Y = POS_Y + POS_Y_INC
            Next

        Catch ex As Exception
            ' Closes the reader if the failure happened while rows were still being read.
            If MyReader IsNot Nothing Then MyReader.Close()
            MessageBox.Show(ex.Message, "F_Cri_Dinamic.GenerarCamps", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Evaluates CALCUL_FQL, with the line's values put in place of [VALOR1] and [VALOR2], and
    ''' writes the result over every [CALCUL] in CRITERI. An empty CRITERI is returned unchanged and
    ''' the expression is not evaluated. Date values passed in arrive already converted to strings.
    ''' </summary>
    Private Function ProcessarCalcul(ByVal CRITERI As String, ByVal CriteriaInfo As FQL_Info, ByVal VALOR1 As String, ByVal VALOR2 As String) As String
        Dim V As Eval3.Evaluator
        Dim CriterioCalculSTR As String
        Dim CriteriResultat As String
        Dim CriterioCalculDATE As Date
        Dim CriterioCalculNUMBER As Double
        Dim CriterioCalculTEXT As String

        CriteriResultat = CRITERI
        V = New Eval3.Evaluator(Eval3.eParserSyntax.Vb, False)
        CriterioCalculTEXT = ""
        CriterioCalculSTR = CriteriaInfo.CALCUL_FQL

        If Len(CRITERI) > 0 Then

            Select Case CriteriaInfo.TIPUS_VALORS_FQL
                ' Number and text values have their quotes doubled, because the expression may
                ' place them inside string literals.
                Case "NUMBER", "TEXT"
                    CriterioCalculSTR = Replace(CriterioCalculSTR, "[VALOR1]", Replace(VALOR1, "'", "''"))
                    CriterioCalculSTR = Replace(CriterioCalculSTR, "[VALOR2]", Replace(VALOR2, "'", "''"))
                Case "DATE"
                    ' Date values are wrapped as CFecha('...') calls, so the evaluator converts
                    ' the text back into a date.
                    CriterioCalculSTR = Replace(CriterioCalculSTR, "[VALOR1]", "CFecha('" & VALOR1 & "')")
                    CriterioCalculSTR = Replace(CriterioCalculSTR, "[VALOR2]", "CFecha('" & VALOR2 & "')")
            End Select

            V.AddEnvironmentFunctions(New FuncionsEvaluador)

            If Len(CriteriResultat) > 0 Then

                If InStr(CriteriResultat, "[CALCUL]") > 0 Then

                    ' The expression is evaluated once, into the variable matching
                    ' TIPUS_CALCUL_FQL. That variable is then used for every placeholder.
                    Select Case CriteriaInfo.TIPUS_CALCUL_FQL

                        Case "NUMBER"
                            CriterioCalculNUMBER = V.Parse(CriterioCalculSTR).value

                        Case "DATE"
                            CriterioCalculDATE = V.Parse(CriterioCalculSTR).value

                        Case "TEXT"
                            CriterioCalculTEXT = V.Parse(CriterioCalculSTR).value

                    End Select

                    Do While InStr(CriteriResultat, "[CALCUL]") > 0

                        Select Case CriteriaInfo.TIPUS_CALCUL_FQL

                            Case "NUMBER"
                                ' The comma is swapped for a point so that a number written with a
                                ' comma decimal separator, such as 12,5, reaches the SQL as 12.5.
                                CriteriResultat = Replace(CriteriResultat, "[CALCUL]", Replace(CriterioCalculNUMBER, ",", "."))

                            Case "DATE"
                                CriteriResultat = Replace(CriteriResultat, "[CALCUL]", CriterioCalculDATE)

                            Case "TEXT"
                                CriteriResultat = Replace(CriteriResultat, "[CALCUL]", Replace(CriterioCalculTEXT, "'", "''"))

                            ' For an unknown TIPUS_CALCUL_FQL the loop ends and the [CALCUL]
                            ' placeholders remain in the result.
                            Case Else
                                Exit Do

                        End Select

                    Loop

                End If

            End If

        End If

        Return CriteriResultat

    End Function

    ''' <summary>
    ''' Fills HAVING_FQL with the line's two values and returns it. It returns an empty string when
    ''' the line has no HAVING_FQL.
    ''' </summary>
    Private Function ProcessarCalcul_Instr_Having(ByVal CriteriaInfo As FQL_Info, ByVal VALOR1 As String, ByVal VALOR2 As String) As String
        Dim V As Eval3.Evaluator
        Dim InstrHavingSTR As String
        Dim CriterioDATE_1 As Date
        Dim CriterioDATE_2 As Date
        Dim VALOR1_DATESTR As String
        Dim VALOR2_DATESTR As String
        Dim Criteri As String = ""

        V = New Eval3.Evaluator(Eval3.eParserSyntax.Vb, False)
        InstrHavingSTR = CriteriaInfo.HAVING_FQL

        If Len(InstrHavingSTR) > 0 Then

            Select Case CriteriaInfo.TIPUS_VALORS_FQL
                ' Text and number values are inserted with quotes doubled. Any other
                ' TIPUS_VALORS_FQL besides DATE leaves both placeholders in place.
                Case "NUMBER", "TEXT"
                    InstrHavingSTR = Replace(InstrHavingSTR, "[VALOR1]", Replace(VALOR1, "'", "''"))
                    InstrHavingSTR = Replace(InstrHavingSTR, "[VALOR2]", Replace(VALOR2, "'", "''"))

                Case "DATE"
                    ' Date strings are turned back into dates through CFecha and then written in
                    ' the form given by M_Comuns.DataSQL.
                    VALOR1_DATESTR = "CFecha('" & VALOR1 & "')"
                    VALOR2_DATESTR = "CFecha('" & VALOR2 & "')"

                    V.AddEnvironmentFunctions(New FuncionsEvaluador)

                    CriterioDATE_1 = V.Parse(VALOR1_DATESTR).value
                    CriterioDATE_2 = V.Parse(VALOR2_DATESTR).value

                    InstrHavingSTR = Replace(InstrHavingSTR, "[VALOR1]", M_Comuns.DataSQL(CriterioDATE_1))
                    InstrHavingSTR = Replace(InstrHavingSTR, "[VALOR2]", M_Comuns.DataSQL(CriterioDATE_2))
            End Select

            Criteri = InstrHavingSTR

        End If

        Return Criteri

    End Function


    ''' <summary>
    ''' Replaces each {expression} in the text with its value from the evaluator, working left to
    ''' right. Each pass rescans from the start, so a result that itself contains a brace is
    ''' processed again. For example, "WHERE F &gt; {1+1}" becomes "WHERE F &gt; 2".
    ''' </summary>
    Private Function EvalCriteris(ByVal CRITERI As String) As String
        Dim V As Eval3.Evaluator
        Dim INICI As String
        Dim MIG As String
        Dim FINAL As String
        Dim CriteriResultat As String
        Dim IN1 As Integer
        Dim IN2 As Integer

        CriteriResultat = CRITERI
        V = New Eval3.Evaluator(Eval3.eParserSyntax.Vb, False)

        INICI = ""
        MIG = ""
        FINAL = ""

        V.AddEnvironmentFunctions(New FuncionsEvaluador)

        If Len(CriteriResultat) > 0 Then

            IN2 = InStr(CriteriResultat, "{")

            While IN2 > 0
                ' The closing brace is searched for from the opening one. If there is none, the
                ' loop stops and the rest of the text is left as it is.
                IN1 = InStr(IN2, CriteriResultat, "}")
                If IN1 = 0 Then Exit While
                INICI = Strings.Left(CriteriResultat, IN2 - 1)
                MIG = Mid(CriteriResultat, IN2, IN1 - IN2 + 1)
                FINAL = Mid(CriteriResultat, IN1 + 1)
                MIG = Replace(MIG, "{", "")
                MIG = Replace(MIG, "}", "")
                ' The braces are stripped and only the inner text is evaluated, using the
                ' FuncionsEvaluador functions added above.
                MIG = V.Parse(MIG).value
                CriteriResultat = INICI & MIG & FINAL
                IN2 = InStr(CriteriResultat, "{")
            End While

        End If

        Return CriteriResultat

    End Function

    Private Sub B_SQL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_SQL.Click
        ' Shows the generated criteria for inspection. This call also rewrites the M_Consultes
        ' criteria fields, but does not pass anything to ExecutionForm.
        MessageBox.Show(GenerarSQLCriteris(Form_Criteris), "GalriVio", MessageBoxButtons.OK, MessageBoxIcon.Information)

    End Sub
End Class
