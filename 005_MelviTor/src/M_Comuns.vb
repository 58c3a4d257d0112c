' Shared helpers for the forms. They find the next free record code in a table through the shared
' connection BD and transaction TR, read a user's permission flag, and build date filter clauses
' from pairs of DateTimePicker controls. They also convert spreadsheet column letters to numbers
' and back, and write edited values into the current row of a BindingSource. The database helpers
' need BD to be open and TR to be Nothing or a live transaction on BD. They set the global Rutina
' so that any error message box shows which routine failed.
Imports System.Drawing
Imports System.Data.SqlClient
Imports System.IO
Imports System.Text.RegularExpressions

Public Module M_Comuns
    ''' <summary>
    ''' Fourteen separate lists of value/description pairs, each created empty at start-up;
    ''' GenerarLlista refills whichever one it is given.
    ''' </summary>
    Public LLista1, LLista2, LLista3, LLista4, LLista5, LLista6, LLista7, Llista8, Llista9, Llista10, Llista11, Llista12, Llista13, Llista14 As New List(Of Tipus)

    ''' <summary>
    ''' Value/description pair: Valor holds a code such as R, W or X in GenerarLlista, and
    ''' Descripcio holds its display text.
    ''' </summary>
    Public Class Tipus
        Property Valor As String
        Property Descripcio As String
    End Class

    ''' <summary>
    ''' Finds the lowest unused code in one of the listed tables by walking its codes in ascending
    ''' order from 1 and stopping at the first gap. For example, with a width of 4, the codes 0001,
    ''' 0002, 0004 give 0003, and 0001, 0002 give 0003 once the loop runs out. The result is the
    ''' number left-padded with zeros to the column's width, or -1 after the error is shown. A table
    ''' not listed leaves the column name empty, so the query fails and -1 is returned.
    ''' </summary>
    Public Function Nou_Codi(ByVal TAULA As String)
        Dim N_NOU As Boolean = True
        Dim N_CAMP As String = ""
        Dim CMD As OleDb.OleDbCommand
        Dim RD As OleDb.OleDbDataReader
        Dim N_ACTUAL As Long
        Dim LONGITUD As Int16
        Dim FLAG_NOU As Boolean = False
        LONGITUD = 0
        Dim SQL As String = ""
        N_ACTUAL = 1

        Try
            Rutina = "GalriVio: Nou Codi"
            ' Each case gives the code column and its fixed width; the width sets both the padding
            ' of the result and the string of zeros in the WHERE clause.
            Select Case TAULA.ToUpper
                Case "AGRUPACAP"
                    N_CAMP = "CODI_ACAP"
                    FLAG_NOU = False
                    LONGITUD = 50
                Case "COMPTADORSELEC"
                    N_CAMP = "C_COMPTAEL_COMP"
                    FLAG_NOU = False
                    LONGITUD = 12
                Case "CONNEXIONS"
                    N_CAMP = "CODI_BD"
                    FLAG_NOU = False
                    LONGITUD = 50
                Case "CONSULTES_SQL"
                    N_CAMP = "CODI_SQL"
                    FLAG_NOU = False
                    LONGITUD = 50
                Case "FORM_CRITERIS"
                    N_CAMP = "CODI_FQ"
                    FLAG_NOU = False
                    LONGITUD = 50
                Case "INSTALACIONS"
                    N_CAMP = "CODI_INST"
                    FLAG_NOU = False
                    LONGITUD = 20
                Case "PERFILSCAP"
                    N_CAMP = "CODI_PERC"
                    FLAG_NOU = False
                    LONGITUD = 30
                Case "POLISSES"
                    N_CAMP = "C_CUPS_PO"
                    FLAG_NOU = False
                    LONGITUD = 25
                Case "USUARIS"
                    N_CAMP = "CODI_USU"
                    FLAG_NOU = False
                    LONGITUD = 10
            End Select

            If Not (FLAG_NOU) Then
                Dim dataString As String = ""
                ' Codes are compared as text, so zero padding keeps text order equal to numeric
                ' order, and the lower bound of LONGITUD zeros leaves out an all-zero code.
                SQL = "SELECT " & N_CAMP & " AS CODI FROM " & TAULA & " WHERE " & N_CAMP & " > '" & dataString.PadLeft(LONGITUD, "0") & "' ORDER BY " & N_CAMP
            ElseIf FLAG_NOU = True Then
                SQL = "SELECT " & N_CAMP & " AS CODI FROM " & TAULA & " WHERE " & N_CAMP & " > 0 ORDER BY " & N_CAMP
            End If

            CMD = BD.CreateCommand
            CMD.Transaction = TR
            CMD.CommandText = SQL
            RD = CMD.ExecuteReader
            Do While (RD.Read)
                If FLAG_NOU Then
                    ' Val reads the leading number of the code text, so the first code whose value
                    ' is not the expected next number ends the search with that number.
                    If Val(RD("CODI")) = N_ACTUAL Then
                        N_ACTUAL = N_ACTUAL + 1
                    Else
                        RD.Close()
                        Return N_ACTUAL
                    End If
                Else
                    If Val(RD("CODI")) = N_ACTUAL Then
                        N_ACTUAL = N_ACTUAL + 1
                    Else
                        RD.Close()
                        Return N_ACTUAL.ToString.PadLeft(LONGITUD, "0")
                    End If
                End If
            Loop

            ' Reaching here means codes 1 to N_ACTUAL-1 are all taken, so the number after the
            ' highest is returned, or 1 for a table with no codes.
            RD.Close()
            RD = Nothing
            If FLAG_NOU Then
                Return N_ACTUAL
            Else
                Return N_ACTUAL.ToString.PadLeft(LONGITUD, "0")
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Returns one more than the highest positive value of CAMP in TAULA, so a maximum of 41 gives
    ''' 42. When no row has a positive value, MAX yields NULL and the result is 1. Errors show a
    ''' message and give -1.
    ''' </summary>
    Public Function Nou_Codi_Num_Ultim(ByVal TAULA As String, ByVal CAMP As String)
        Dim CMD As OleDb.OleDbCommand = Nothing
        Dim RD As OleDb.OleDbDataReader = Nothing
        Dim SQL As String = ""

        Try
            Rutina = "GalriVio: Nou Codi Últim"
            SQL = "SELECT MAX(" & CAMP & ") AS CODI FROM " & TAULA & " WHERE " & CAMP & " > 0"
            CMD = BD.CreateCommand
            CMD.Transaction = TR
            CMD.CommandText = SQL
            RD = CMD.ExecuteReader
            If Not (RD.HasRows) Then
                Return 1
            End If
            If RD.Read Then
                If IsDBNull(RD("CODI")) Then
                    Return 1
                Else
                    Return CInt(RD("CODI")) + 1
                End If
            Else
                Return -1
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        Finally
            If Not (RD Is Nothing) Then
                RD.Close()
                RD = Nothing
            End If
            If Not (CMD Is Nothing) Then
                CMD.Dispose()
                CMD = Nothing
            End If
        End Try
    End Function

    ''' <summary>
    ''' Reads one boolean permission column for the user whose code is Usuari. Only P_ALBARANS is
    ''' mapped to a column, so any other name leaves the column empty, the query fails, and False is
    ''' returned after the error message.
    ''' </summary>
    Public Function Valor_Permis(ByVal Permis As String, ByVal Usuari As Int16) As Boolean
        Dim CMD As OleDb.OleDbCommand
        Dim RD As OleDb.OleDbDataReader
        Dim SQL As String = ""
        Dim N_CAMP As String = ""
        Dim Valor_Camp_1 As Boolean = False

        Try
            Rutina = "GalriVio: Valor_Permis"
            Select Case Permis.ToUpper
                Case "P_ALBARANS"
                    N_CAMP = "P_ALBARANS"
            End Select

            SQL = "SELECT " & N_CAMP & " AS PERMIS FROM USUARIS WHERE CODI_USU = " & CStr(Usuari)
            CMD = BD.CreateCommand
            CMD.Transaction = TR
            CMD.CommandText = SQL
            RD = CMD.ExecuteReader
            ' If several rows match, the last one decides; when no row matches, the result stays
            ' False.
            Do While RD.Read
                Valor_Camp_1 = CBool(RD("PERMIS"))
            Loop

            RD.Close()
            RD = Nothing
            Return Valor_Camp_1
        Catch ex As Exception
            If RD IsNot Nothing Then RD.Close()
            MessageBox.Show(ex.Message, Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Substitutes OBJNN for a database null so that field values can be used without checking for
    ''' DBNull first; any other value is returned as it is.
    ''' </summary>
    Public Function NN(ByVal OBJ As Object, ByVal OBJNN As Object) As Object
        If IsDBNull(OBJ) Then
            Return OBJNN
        End If
        Return OBJ
    End Function

    ''' <summary>
    ''' Returns DEST when ORI is empty or Nothing, since Len of Nothing is 0; otherwise returns ORI
    ''' unchanged.
    ''' </summary>
    Public Function NBlanc(ByVal ORI As String, ByVal DEST As String) As String
        If IsDBNull(ORI) Or Len(ORI) = 0 Then
            Return DEST
        End If
        Return ORI
    End Function

    ''' <summary>
    ''' Builds a date condition on CAMP from two optional pickers. A checked first picker sets opcio
    ''' to 2 and a checked second picker adds 1. So 0 gives no condition, 1 only an upper bound, 2
    ''' only a lower bound, and 3 a BETWEEN range. For example, with only DAT2 checked the result is
    ''' CAMP &lt;= #MM-dd-yyyy#.
    ''' </summary>
    Public Function CONDICIO_DATA(ByVal CAMP As String, ByVal DAT1 As DateTimePicker, ByVal DAT2 As DateTimePicker) As String
        Dim DTA1, DTA2 As DateTime
        Dim Z As String = ""
        Dim opcio As Int32

        If DAT1.Checked Then
            opcio = 2
            DTA1 = DAT1.Value
        End If

        If DAT2.Checked Then
            opcio += 1
            DTA2 = DAT2.Value
        End If

        Select Case opcio
            Case 0
                Z = ""
            Case 1
                Z = CAMP & " <= " & DataSQL(DTA2)
            Case 2
                Z = CAMP & " >= " & DataSQL(DTA1)
            Case 3
                Z = CAMP & " BETWEEN " & DataSQL(DTA1) & " AND " & DataSQL(DTA2)
        End Select

        Return Z
    End Function

    ''' <summary>
    ''' Chooses cases the same way as CONDICIO_DATA, but over a period held in two columns. CAMP1 is
    ''' tested against the end picker and CAMP2 against the start picker, so with both checked a row
    ''' matches when its CAMP1-to-CAMP2 span overlaps the picked range.
    ''' </summary>
    Public Function CONDICIO_DATA_PERIODE(ByVal CAMP1 As String, ByVal CAMP2 As String, ByVal DAT1 As DateTimePicker, ByVal DAT2 As DateTimePicker) As String
        Dim DTA1, DTA2 As DateTime
        Dim Z As String = ""
        Dim opcio As Int32

        If DAT1.Checked Then
            opcio = 2
            DTA1 = DAT1.Value
        End If

        If DAT2.Checked Then
            opcio += 1
            DTA2 = DAT2.Value
        End If

        Select Case opcio
            Case 0
                Z = ""
            Case 1
                Z = CAMP1 & " <= " & DataSQL(DTA2)
            Case 2
                Z = CAMP2 & " >= " & DataSQL(DTA1)
            Case 3
                Z = CAMP1 & " <= " & DataSQL(DTA2) & " AND " & CAMP2 & " >= " & DataSQL(DTA1)
        End Select

        Return Z
    End Function

    ''' <summary>
    ''' Chooses cases the same way as CONDICIO_DATA, but the dates are joined using VB's default
    ''' string conversion of DateTime. That gives text in the current culture's format with no #
    ''' delimiters, rather than a SQL date literal.
    ''' </summary>
    Public Function CONDICIO_DATA_NOSQL(ByVal CAMP As String, ByVal DAT1 As DateTimePicker, ByVal DAT2 As DateTimePicker) As String
        Dim DTA1, DTA2 As DateTime
        Dim Z As String
        Z = ""
        Dim opcio As Int32

        If DAT1.Checked Then
            opcio = 2
            DTA1 = DAT1.Value
        End If

        If DAT2.Checked Then
            opcio += 1
            DTA2 = DAT2.Value
        End If

        Select Case opcio
            Case 0
                Z = ""
            Case 1
                Z = CAMP & " <= " & DTA2
            Case 2
                Z = CAMP & " >= " & DTA1
            Case 3
                Z = CAMP & " BETWEEN " & DTA1 & " AND " & DTA2
        End Select

        Return Z
    End Function

    Public Function DataSQL(ByVal DATA As DateTime) As String
        ' The # delimiters and the fixed month-day-year order form a Jet/ACE SQL date literal; the
        ' time part of the value is dropped.
        Return "#" & Format(DATA, "MM-dd-yyyy") & "#"
    End Function

    ''' <summary>
    ''' Searches an array indexed as (column, record), using indexes from 1, for the first record
    ''' whose columns 1 to Columnes all equal the matching entries of Objecte_Valors; index 0 in
    ''' both dimensions is ignored. Returns that record number, or 0 when none matches or Columnes
    ''' is 0.
    ''' </summary>
    Public Function Index_Valor_Matriu(ByVal Objecte_Original(,) As String, ByVal Objecte_Valors() As String, ByVal Columnes As Int32, ByVal Registres As Int32) As Int32
        Dim MateixRegistre As Boolean
        Dim Registre, Columna As Int32

        For Registre = 1 To Registres
            MateixRegistre = False
            For Columna = 1 To Columnes
                If Objecte_Original(Columna, Registre) = Objecte_Valors(Columna) Then
                    MateixRegistre = True
                Else
                    MateixRegistre = False
                    ' The first differing column rules the record out, so later columns are not
                    ' compared.
                    Exit For
                End If
            Next Columna
            If MateixRegistre Then
                Return Registre
            End If
        Next Registre

        Return 0
    End Function

    Public Function ColRef(ByVal Col As String) As Int32
        'CONVERTIM UNA SEQÜÈNCIA ALFABÈTICA (per exemple A, o bé AB o BGH) EN UN VALOR NUMÈRIC
        'L'abast de columnes estarà entre A i IV No hi ha una forma especialment bonica de fer-ho, però es pot
        'solucionar amb tres instruccions IF
        Dim PrimLlet As String, SegonLlet As String
        Dim ValPrim As Int32, ValSeg As Int32

        Col = UCase$(Col)
        ' One letter maps to 1 to 26, and two letters map to first*26 + second, so AB = 26 + 2 =
        ' 28 and IV = 9*26 + 22 = 256. Three or more letters leave ValSeg at 0.
        If Len(Col) = 1 Then
            ValSeg = Asc(Col) - 64
        ElseIf Len(Col) = 2 Then
            PrimLlet = Left$(Col, 1)
            ValPrim = (Asc(PrimLlet) - 64) * 26
            SegonLlet = Right$(Col, 1)
            ValSeg = ValPrim + (Asc(SegonLlet) - 64)
        End If
        ' Anything past 256, such as IW = 257, returns -1.
        If ValSeg > 256 Then ValSeg = -1
        ColRef = ValSeg
    End Function

    ''' <summary>
    ''' Turns a number back into one or two column letters. d1 counts the whole blocks of 26 and d2
    ''' is the remainder, from 1 to 26. Subtracting 1 before dividing keeps multiples of 26 in the
    ''' lower block: 28 gives d1 = 1, d2 = 2, so AB, and 52 gives d1 = 1, d2 = 26, so AZ. Values of
    ''' 0 or less yield an empty string.
    ''' </summary>
    Public Function ConvertToLetter(ByVal iCol As Integer) As String
        Dim d1, d2 As Integer
        Dim s As String = ""
        d1 = (iCol - 1) \ 26
        d2 = iCol - (d1 * 26)
        If d1 > 0 Then
            s = Chr(d1 + 64)
        End If
        If d2 > 0 Then
            s = s & Chr(d2 + 64)
        End If
        Return s
    End Function

    Public Function TextSenseAccents(ByVal CADENA As String) As String
        ' FormD splits each accented letter into a base letter and a combining mark, so the regex
        ' can drop the mark and keep the letter; for example, Càrrega becomes Carrega.
        Dim Normalitzat = CADENA.Normalize(System.Text.NormalizationForm.FormD)
        ' Inside the class, ,-/ is a range from comma to slash, so comma, hyphen, full stop and
        ' slash are kept along with ASCII letters, digits and spaces; every other character is
        ' removed.
        Dim expr As New System.Text.RegularExpressions.Regex("[^a-zA-Z0-9 .,-/]")
        Return expr.Replace(Normalitzat, "")
    End Function

    ''' <summary>
    ''' Refills the given list with the three fixed codes R, W and X, with their texts taken from
    ''' MSG(2) to MSG(4); clearing first means repeated calls do not duplicate entries.
    ''' </summary>
    Public Sub GenerarLlista(ByVal QuinaLlista As List(Of Tipus))
        Dim TAU As Tipus
        QuinaLlista.Clear()

        TAU = New Tipus
        TAU.Valor = "R"
        TAU.Descripcio = MSG(2)
        QuinaLlista.Add(TAU)

        TAU = New Tipus
        TAU.Valor = "W"
        TAU.Descripcio = MSG(3)
        QuinaLlista.Add(TAU)

        TAU = New Tipus
        TAU.Valor = "X"
        TAU.Descripcio = MSG(4)
        QuinaLlista.Add(TAU)
    End Sub

    ''' <summary>
    ''' Returns the temp folder under RutaLocal, with a trailing backslash, and creates it if it
    ''' does not exist yet.
    ''' </summary>
    Public Function AssignarDirTemp() As String
        Dim RutaTemp As String
        Dim dr As IO.DirectoryInfo
        RutaTemp = RutaLocal & "temp\"
        dr = New IO.DirectoryInfo(RutaTemp)
        If (dr.Exists = False) Then
            dr.Create()
        End If

        Return RutaTemp
    End Function

    ''' <summary>
    ''' Counts plain occurrences of FROM in the uppercased text. Splitting yields one more piece
    ''' than there are matches, so more than one FROM is taken as a subquery. Matching is not
    ''' limited to whole words, so FROM inside another identifier also counts.
    ''' </summary>
    Public Function HiHaSubqueries(ByVal CADENA As String) As Boolean
        Dim QV As String() = System.Text.RegularExpressions.Regex.Split(UCase(CADENA), "FROM")
        Dim Quants As Integer
        Quants = QV.Length - 1
        If Quants > 1 Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Writes VALOR into column CAMP of the BindingSource's current row, storing DBNull for an
    ''' empty string, then shows the same text in the box. Current must be a DataRowView, so a
    ''' current row must exist.
    ''' </summary>
    Public Sub SetTextbox(ByVal CTRL As TextBox, ByVal VALOR As String, ByVal BINDING As BindingSource, ByVal CAMP As String)
        Dim d As DataRowView = BINDING.Current
        If VALOR = "" Then
            d.Item(CAMP) = System.DBNull.Value
        Else
            d.Item(CAMP) = VALOR
        End If
        CTRL.Text = VALOR
    End Sub

    Public Sub CarregarComboFiltreGrid(ByVal CMB_FILTRE As ComboBox)
        Dim T_And As String = ""
        Dim T_Or As String = ""
        Dim T_Off As String = ""
        Dim T_Res As String = ""
        CMB_FILTRE.Items.Clear()
        ' Any other language value adds four empty items.
        Select Case V_Language
            Case Eidiomes.CATALA
                T_And = "And: Tots els criteris"
                T_Or = "Or: Algun dels criteris"
                T_Off = "Off: Desactivar filtre"
                T_Res = "Reset: Netejar criteris"
            Case Eidiomes.CASTELLA
                T_And = "And: Todos los criterios"
                T_Or = "Or: Alguno de los criterios"
                T_Off = "Off: Desactivar filtro"
                T_Res = "Reset: Limpiar criterios"
            Case Eidiomes.ANGLES
                T_And = "And: All criteria"
                T_Or = "Or: Some of the criteria"
                T_Off = "Off: Disable filter"
                T_Res = "Reset: Reset criteria"
        End Select
        ' Items are added in the order And, Or, Off, Reset, and the combo starts showing the Off
        ' text.
        With CMB_FILTRE
            .Items.Add(T_And)
            .Items.Add(T_Or)
            .Items.Add(T_Off)
            .Items.Add(T_Res)
        End With
        CMB_FILTRE.Text = T_Off
    End Sub

    Public Sub Hourglass(ByVal Formulario As Form, ByVal ENGEGAT As Boolean)

        Select Case ENGEGAT
            Case True
                Formulario.Cursor = Cursors.WaitCursor
            Case False
                Formulario.Cursor = Cursors.Default
        End Select
        ' DoEvents lets the form repaint, so the new cursor shows before the caller's long work
        ' blocks the UI thread.
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' PARAULA is used as a regular-expression pattern, so characters such as . or ( keep their
    ''' regex meaning; matching is case-sensitive and matches do not overlap.
    ''' </summary>
    Public Function QuantesParaules(ByVal CADENA As String, ByVal PARAULA As String) As Int32
        Return Regex.Matches(CADENA, PARAULA).Count
    End Function

    ''' <summary>
    ''' Works like SetTextbox, but the stored value and the shown text differ: VALOR goes into
    ''' CAMP_VALOR of the current row, and DESCRIPCIO is shown in the combo.
    ''' </summary>
    Public Sub SetCombobox(ByVal CTRL As ComboBox, ByVal VALOR As String, ByVal DESCRIPCIO As String, ByVal BINDING As BindingSource, ByVal CAMP_VALOR As String)
        Dim d As DataRowView = BINDING.Current
        If VALOR = "" Then
            d.Item(CAMP_VALOR) = System.DBNull.Value
        Else
            d.Item(CAMP_VALOR) = VALOR
        End If
        CTRL.Text = DESCRIPCIO
    End Sub

    ''' <summary>
    ''' Gives the text box a cursor drawn as a 16-by-16 red filled circle; the graphics object and
    ''' bitmap are disposed once GetHicon has made the icon handle for the cursor.
    ''' </summary>
    Public Sub CursorMouseEspecial_Textbox(ByVal CAMP As TextBox)
        Dim b = New Bitmap(16, 16)
        Dim g = Graphics.FromImage(b)
        g.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
        g.FillEllipse(Brushes.Red, New Rectangle(0, 0, 15, 15))
        g.Dispose()
        CAMP.Cursor = New Cursor(b.GetHicon)
        b.Dispose()
    End Sub
    ' Valors de M_Permisos.V_Language
    Public Enum Eidiomes
        CATALA = 0
        CASTELLA = 1
        ANGLES = 2
    End Enum

End Module
