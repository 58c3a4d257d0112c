' Shared WinForms helpers that translate a form's captions, grid headers, menus, tooltips and
' numbered messages from the TEXTS table, and give input controls common keyboard and focus
' behaviour. Carregar_Form is the entry point and the order it follows matters: it attaches the
' handlers, loads the tab-page texts, then the form texts, the tooltips and the messages, then
' tags extra open instances, applies permissions through IForms and changes the font. Each loader
' queries DL for rows matching the form's upper-cased Name and M_Permisos.V_Language, and finds
' controls by name. On any exception a loader shows the message under the caption held in the
' shared Rutina field.
Imports System.Drawing.Font
Imports WeifenLuo.WinFormsUI.Docking
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Reflection

Public Module M_Forms

    ' Versió del Programa de Gestió
    Public Const ProductId As String = "885B119A-DA77-4605-ABCC-F59F07460065"
    Public Const VERSIO As String = "GalriVio by ZALTAREX 1.23"
    Public Const Programari_REST As String = "GalriVio"
    Public Const Versio_REST As String = "1.23"
    ' Opció de Menú. Per controlar els errors de la ràtina ON ERROR
    Public Rutina As String
    ''' <summary>
    ''' Shared by every form: Carregar_Missatges writes only the slots it finds rows for and never
    ''' clears the array, so a slot missing for the current form keeps the text an earlier form
    ''' loaded.
    ''' </summary>
    Public MSG(0 To 99) As String
    ''' <summary>
    ''' Read once, when the module is first used, so a later change of screen resolution is not seen
    ''' by Maximitzar.
    ''' </summary>
    Public AmpladaPantalla As Integer = Screen.PrimaryScreen.Bounds.Width
    Public AlcadaPantalla As Integer = Screen.PrimaryScreen.Bounds.Height

    ''' <summary>
    ''' Fills MSG from TEXTS rows named MSG.n for this form and language. Each row writes its own
    ''' slot, so row order only matters for two rows with the same number; the later one wins.
    ''' </summary>
    Public Sub Carregar_Missatges(i_form As Form)

        Dim CTRL As String
        Dim OBJ As String
        Dim rs As OleDb.OleDbDataReader
        Dim cmdDB As OleDb.OleDbCommand
        Dim num_msg As Short
        Dim missatge As String
        Try
            ' Set before any query so the Catch can use it as the caption of the error box.
            Rutina = "GalriVio: Messages"
            ' Guardar Nom del Formulari en majuscules
            OBJ = i_form.Name.ToUpper
            ' Carrega de Messages
            cmdDB = DL.CreateCommand
            cmdDB.CommandText = "SELECT F_CONTROL, F_TEXT FROM TEXTS WHERE F_OBJECT = ? AND F_CONTROL LIKE 'MSG.%' AND F_LANGUAGE = ? ORDER BY F_CONTROL"
            ' OleDb parameters are positional: the "?" names are ignored and the values must be
            ' added in the same order as the placeholders in the SQL.
            cmdDB.Parameters.AddWithValue("?", OBJ)
            cmdDB.Parameters.AddWithValue("?", M_Permisos.V_Language)
            rs = cmdDB.ExecuteReader
            While rs.Read()
                CTRL = rs("F_CONTROL").ToString.ToUpper
                missatge = rs("F_TEXT").ToString
                ' The suffix is converted to Short implicitly, so "MSG.12" fills MSG(12). A
                ' non-numeric suffix or a number outside 0-99 throws. The Catch then closes the
                ' reader, shows the error and the rest of the rows are not loaded.
                num_msg = Replace(CTRL, "MSG.", "")
                ' Omplir Array de Missatges
                MSG(num_msg) = missatge
            End While
            rs.Close()
            rs = Nothing
            cmdDB = Nothing
        Catch ex As Exception
            ' rs is still Nothing if the command or ExecuteReader failed, hence the test.
            If rs IsNot Nothing Then rs.Close()
            MessageBox.Show(ex.Message, Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Sizes the form to the primary screen captured at startup, whatever screen the form is on.
    ''' </summary>
    Public Sub Maximitzar(ByVal i_form As Form)

        i_form.Width = AmpladaPantalla
        i_form.Height = AlcadaPantalla
        '' Posicio
        i_form.Location = New Point(0, 0)

    End Sub

    ''' <summary>
    ''' Makes the first visible cell of row registre current. Row 0 and negative indexes do nothing,
    ''' and a hidden row is left alone. An index past the end, e.g. 5 in a 3-row grid, or a row with
    ''' no visible cell, throws, and the Catch moves to the first visible cell of the last row
    ''' instead.
    ''' </summary>
    Public Sub Posicio(ByVal DGV As DataGridView, ByVal registre As Integer)

        Dim x As Integer = 0
        Try
            If registre > 0 Then
                ' Assegura que està descombregut
                If DGV.Rows(registre).Visible Then
                    ' Obtenir la primera columna visible 
                    While (Not DGV.Rows(registre).Cells(x).Visible)
                        x += 1
                    End While
                    DGV.CurrentCell = DGV.Rows(registre).Cells(x)
                End If
            End If
        Catch ex As Exception
            ' An empty grid has no last row, so its current cell stays as it is.
            If DGV.Rows.Count = 0 Then Exit Sub
            ' de vegades col·locar DGV.CurrentRow i ens cau el programa
            ' per estar a una fila no vàlida, per exemple ... 
            ' el cas de "Nou registre a GridView"
            ' Llavors el que farem és ...
            ' Obtenir la primera columna visible 
            While (Not DGV.Rows(DGV.Rows.Count - 1).Cells(x).Visible)
                x += 1
            End While
            DGV.CurrentCell = DGV.Rows(DGV.Rows.Count - 1).Cells(x)
        End Try

    End Sub

    ''' <summary>
    ''' Prepares a form for use and can be run again after a language change. Only direct children
    ''' of the form and direct children of its tab pages are handled: controls inside panels or
    ''' other containers get no focus or key handlers.
    ''' </summary>
    Public Sub Carregar_Form(i_form As Form, O_TT As ToolTip)

        ' Altura dels Text de Captura de dades
        Dim TextHeight = 18
        For Each ctl As Control In i_form.Controls

            If TypeOf ctl Is TextBox Or TypeOf ctl Is ComboBox _
                Or TypeOf ctl Is CheckBox _
                Or TypeOf ctl Is MaskedTextBox Or TypeOf ctl Is DateTimePickerBC _
                Or TypeOf ctl Is NullableDateTimePicker Then
                ' Carregar_Form runs again on a language change: each handler is removed before
                ' it is added, so it is attached once.
                RemoveHandler ctl.GotFocus, AddressOf Control_GotFocus
                ' The focus handlers swap the background colour (the text colour for a CheckBox)
                ' and select the contents.
                AddHandler ctl.GotFocus, AddressOf Control_GotFocus
                RemoveHandler ctl.LostFocus, AddressOf Control_LostFocus
                AddHandler ctl.LostFocus, AddressOf Control_LostFocus
            End If
            ' Teclat Intro per a comboBox i treure comportament que el salta
            If TypeOf ctl Is ComboBox Then
                RemoveHandler DirectCast(ctl, ComboBox).KeyDown, AddressOf TeclatCombo
                AddHandler DirectCast(ctl, ComboBox).KeyDown, AddressOf TeclatCombo
            End If
            '' Reducció de la mida dels controls Label 
            If TypeOf ctl Is Label Then
                ' Labels get a fixed height of 18.
                DirectCast(ctl, Label).Height = TextHeight
            End If
            If TypeOf ctl Is Button Then
                ' A caption too long for the button is cut short with an ellipsis instead of
                ' overflowing.
                DirectCast(ctl, Button).AutoEllipsis = True
            End If
            '' Actualitzar els Tab
            If TypeOf ctl Is TabControl Then
                Dim TC = DirectCast(ctl, TabControl)
                ' Tab texts are loaded here, page by page, before Carregar_Texts_Form, which skips
                ' the T_ rows.
                For Each TP As TabPage In TC.TabPages
                    ' Carregar Texts del Tab al control
                    Carregar_Texts_TabControl_Form(i_form, TC, TP)
                    For Each ctlT As Control In TP.Controls
                        If TypeOf ctlT Is TextBox Or TypeOf ctlT Is ComboBox _
                            Or TypeOf ctlT Is CheckBox _
                            Or TypeOf ctlT Is MaskedTextBox Or TypeOf ctlT Is DateTimePickerBC _
                            Or TypeOf ctlT Is NullableDateTimePicker Then
                            RemoveHandler ctlT.GotFocus, AddressOf Control_GotFocus
                            AddHandler ctlT.GotFocus, AddressOf Control_GotFocus
                            RemoveHandler ctlT.LostFocus, AddressOf Control_LostFocus
                            AddHandler ctlT.LostFocus, AddressOf Control_LostFocus
                        End If
                        ' Teclat Intro per a comboBox i treure comportament que el salta
                        If TypeOf ctlT Is ComboBox Then
                            RemoveHandler DirectCast(ctlT, ComboBox).KeyDown, AddressOf TeclatCombo
                            AddHandler DirectCast(ctlT, ComboBox).KeyDown, AddressOf TeclatCombo
                        End If
                        If TypeOf ctlT Is Label Then
                            DirectCast(ctlT, Label).Height = TextHeight
                        End If
                        If TypeOf ctlT Is Button Then
                            DirectCast(ctlT, Button).AutoEllipsis = True
                        End If

                    Next
                Next
            End If
        Next

        ' Programar el control de Tecles per a tots els formularis
        RemoveHandler i_form.KeyPress, AddressOf Teclat
        ' A form-level KeyPress only sees keys typed into child controls when the form's
        ' KeyPreview is set.
        AddHandler i_form.KeyPress, AddressOf Teclat
        Carregar_Texts_Form(i_form)
        If O_TT IsNot Nothing Then
            Carregar_ToolTip(i_form, O_TT)
        End If

        ' Missatges del Formulari
        Carregar_Missatges(i_form)

        ' Actualitzar el Text del Formulari si ja està obert!
        Dim Numero_de_Forms = NumInstanciesForm(i_form)
        ' With several open forms of the same name the count is appended, e.g. a third one titled
        ' "Clients" becomes "Clients (3)".
        If Numero_de_Forms > 1 Then
            i_form.Text = i_form.Text & " (" & Numero_de_Forms & ")"
        End If

        ' Aplicar Permisos
        Dim Form_Permisos As M_Interfaces.IForms = i_form
        ' The form must implement IForms or this conversion throws; it is not inside a Try.
        Form_Permisos.AplicarPermisos()

        ' Posar el tipus de lletra que hi ha en el fitxer de l'aplicació
        ChangeFontName(i_form, MyFont)

    End Sub

    ''' <summary>
    ''' Clears every tooltip on O_TT first, so a reload keeps none from the previous language, then
    ''' sets one per TOOLTIP row with non-empty text. Rows with empty text leave that control
    ''' without a tooltip.
    ''' </summary>
    Public Sub Carregar_ToolTip(i_form As Form, O_TT As ToolTip)
        ' Sol per al TextChanged
        Dim CTRL As String
        Dim OBJ As String
        Dim rs As OleDb.OleDbDataReader
        Dim cmdDB As OleDb.OleDbCommand
        Dim missatge As String
        Dim Cont As Control
        Try
            Rutina = "GalriVio: Textes ToolTip Idiomes"
            ' Guardar Nom del Formulari en majuscules
            If O_TT IsNot Nothing Then O_TT.RemoveAll()
            OBJ = i_form.Name.ToUpper
            ' Carrega de Texts
            cmdDB = DL.CreateCommand
            cmdDB.CommandText = "SELECT F_CONTROL, F_TEXT FROM TEXTS WHERE F_OBJECT = ? AND F_LANGUAGE = ? AND F_PROPERTY = 'TOOLTIP'"
            cmdDB.Parameters.AddWithValue("?", OBJ)
            cmdDB.Parameters.AddWithValue("?", M_Permisos.V_Language)
            rs = cmdDB.ExecuteReader
            While rs.Read()
                CTRL = rs("F_CONTROL").ToString.ToUpper
                missatge = rs("F_TEXT").ToString
                If Len(missatge) > 0 Then
                    ' A T_ name addresses a control inside a tab page as tab control, page, then
                    ' control: "T_MAIN.TP1.TXTNOM" gives TXT "T_MAIN", TP "TP1" and CTRL "TXTNOM".
                    ' The upper-cased names still match because the Controls and TabPages name
                    ' lookups ignore case.
                    If CTRL Like "T_*" Then
                        Dim i As Integer = CTRL.IndexOf(".")
                        Dim TXT As String = CTRL.Substring(0, i)
                        Dim TC As TabControl = i_form.Controls(TXT)
                        CTRL = Replace(CTRL, TXT & ".", "")
                        i = CTRL.IndexOf(".")
                        Dim TP As String = CTRL.Substring(0, i)
                        Dim Tpage As TabPage = TC.TabPages(TP)
                        CTRL = Replace(CTRL, TP & ".", "")
                        Cont = Tpage.Controls(CTRL)
                    Else
                        Cont = i_form.Controls(CTRL)
                    End If
                    O_TT.SetToolTip(Cont, Nothing)
                    O_TT.SetToolTip(Cont, missatge)
                End If
            End While
            rs.Close()
            rs = Nothing
        Catch ex As Exception
            If rs IsNot Nothing Then rs.Close()
            MessageBox.Show(ex.Message, Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' The separate If blocks never overlap for the standard types, since MaskedTextBox does not
    ''' derive from TextBox. Selecting all the contents makes the first key typed replace the old
    ''' value.
    ''' </summary>
    Friend Sub Control_GotFocus(sender As Object, e As EventArgs)
        Dim v_textbox As TextBox = Nothing
        Dim v_combo As ComboBox = Nothing
        Dim v_checkbox As CheckBox = Nothing
        Dim v_maskedcontrol As MaskedTextBox = Nothing
        Dim v_nullabledtp As NullableDateTimePicker = Nothing
        Dim v_dtp As MelviTor.DateTimePickerBC = Nothing

        If TypeOf (sender) Is TextBox Then
            v_textbox = CType(sender, TextBox)
            With v_textbox
                .SelectAll()
                .BackColor = Color.PaleVioletRed
            End With
        End If

        If TypeOf (sender) Is MaskedTextBox Then
            v_maskedcontrol = CType(sender, MaskedTextBox)
            With v_maskedcontrol
                .SelectAll()
                .BackColor = Color.PaleVioletRed
            End With
        End If

        If TypeOf (sender) Is ComboBox Then
            v_combo = CType(sender, ComboBox)
            With v_combo
                .SelectAll()
                .BackColor = Color.PaleVioletRed
            End With
        End If

        ' A CheckBox shows the highlight on its text colour, not its background.
        If TypeOf (sender) Is CheckBox Then
            v_checkbox = CType(sender, CheckBox)
            With v_checkbox
                .ForeColor = Color.PaleVioletRed
            End With
        End If

        If TypeOf (sender) Is NullableDateTimePicker Then
            v_nullabledtp = CType(sender, NullableDateTimePicker)
            With v_nullabledtp
                .BackColor = Color.PaleVioletRed
            End With
        End If

        If TypeOf (sender) Is DateTimePickerBC Then
            v_dtp = CType(sender, DateTimePickerBC)
            With v_dtp
                .BackColor = Color.PaleVioletRed
            End With
        End If

    End Sub

    ''' <summary>
    ''' Restores fixed colours, white background or black text, not the colours the control had
    ''' before it got focus.
    ''' </summary>
    Friend Sub Control_LostFocus(sender As Object, e As EventArgs)
        Dim v_control As Control = CType(sender, Control)
        If TypeOf (sender) Is CheckBox Then
            v_control.ForeColor = Color.Black
        Else
            v_control.BackColor = Color.White
        End If

    End Sub

    ''' <summary>
    ''' Form-wide KeyPress handler: Enter moves to the next control, Escape undoes a TextBox edit,
    ''' and TextBoxes whose names start with TXTN accept only numeric input.
    ''' </summary>
    Friend Sub Teclat(SENDER As Object, e As KeyPressEventArgs)
        ' Trobant TextBox + ValidadorNumeric = TextBoxValidator
        ' Control on hi ha el focus
        Dim v_control As Control = DirectCast(SENDER, Form).ActiveControl

        ' Si es apreta la tecla INTRO el comportament
        ' ha de ser com el TAB
        If e.KeyChar.ToString = vbCr Then
            ' A multiline box that accepts Return keeps Enter as a new line unless some text is
            ' selected. RichTextBox and the grids fall into empty branches, so they keep Enter for
            ' themselves.
            If TypeOf (v_control) Is TextBox Then
                If DirectCast(v_control, TextBox).AcceptsReturn = True Then
                    If DirectCast(v_control, TextBox).SelectionLength > 0 Then
                        e.Handled = True
                        SendKeys.Send("{TAB}")
                    End If
                Else
                    ' Marking the key handled stops the Enter character from reaching the control
                    ' before the queued Tab moves focus.
                    e.Handled = True
                    SendKeys.Send("{TAB}")
                End If
            ElseIf TypeOf (v_control) Is MaskedTextBox Then
                e.Handled = True
                SendKeys.Send("{TAB}")
            ElseIf TypeOf (v_control) Is RichTextBox Then
            ElseIf TypeOf (v_control) Is NumericDataGridView Then
            ElseIf TypeOf (v_control) Is DataGridView Then
            ElseIf TypeOf (v_control) Is DateTimePicker Then
                e.Handled = True
                SendKeys.Send("{TAB}")
            ElseIf TypeOf (v_control) Is CheckBox Then
                ' Here Enter is not marked handled; only the Tab is queued.
                SendKeys.Send("{TAB}")
            ElseIf TypeOf (v_control) Is DateTimePickerBC Then
                e.Handled = True
                SendKeys.Send("{TAB}")
            End If
        End If
        ' Si es fa un Esc es fa un Undo
        If e.KeyChar = ChrW(Keys.Escape) Then
            ' KeyChar for Escape is character 27, which is the value of Keys.Escape.
            If TypeOf (v_control) Is TextBox Then
                CType(v_control, TextBox).Undo()
            End If
        End If
        ' Validador de dades Numèriques que pot ser per a la
        ' Part Positiva de la Taula: TXTND
        ' Part decimal de la Taula: TXTNP i TXTNI
        ' Clau Primària: TXTNC
        ' Casa decimal de matricula: TXTNM
        ' REX no tinc cap dada positiva de moment tot és numèric.
        If v_control.Name Like "TXTN*" Then
            ' DirectCast requires a TXTN control to be a TextBox; any other control type with such
            ' a name throws here.
            Dim XX As TextBox = DirectCast(v_control, TextBox)
            ' A digit is accepted only if the current text with the digit added at the end still
            ' parses as a number. "12%" plus "3" gives "12%3", which is rejected.
            If IsNumeric(e.KeyChar) And e.KeyChar <> "-"c Then
                e.Handled = Not IsNumeric(XX.Text + e.KeyChar)
            ElseIf e.KeyChar = ","c Then
                ' A comma passes when it replaces a selected comma or when the text with a comma
                ' added is still numeric.
                If Not (XX.SelectedText = "," Or IsNumeric(XX.Text + e.KeyChar)) Then
                    e.Handled = True
                End If
            ElseIf e.KeyChar = "-"c Then
                ' A minus sign is allowed only with the caret at position 0 and no minus already
                ' at the start.
                If XX.SelectionStart <> 0 Or Left(XX.Text, 1) = "-" Then
                    e.Handled = True
                End If
            ElseIf e.KeyChar = "%"c Then
                ' A percent sign is allowed only once, and only with the caret at the end of the
                ' text.
                If Right(XX.Text, 1) = "%" Or XX.SelectionStart <> Len(XX.Text) Then
                    e.Handled = True
                End If
            ElseIf Not Char.IsControl(e.KeyChar) Then
                ' Other printable characters are blocked; control characters such as Backspace
                ' pass through.
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter is turned into a Tab on KeyDown. Teclat has no ComboBox branch, so focus moves only
    ''' once.
    ''' </summary>
    Friend Sub TeclatCombo(SENDER As Object, e As KeyEventArgs)
        If e.KeyData = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    ''' <summary>
    ''' e is typed as Object so the same handler can be wired to a grid's KeyDown or KeyPress event.
    ''' </summary>
    Public Sub TeclatGrid(sender As Object, e As Object)

        If (TypeOf e Is KeyEventArgs) Then
            If DirectCast(e, KeyEventArgs).KeyData = Keys.Enter Then
                ' The queued Up offsets the grid's own move down on Enter, so the net effect is
                ' Tab to the next cell in the same row.
                SendKeys.Send("{UP}")
                SendKeys.Send("{TAB}")
            End If
        ElseIf TypeOf e Is KeyPressEventArgs Then
            If DirectCast(e, KeyPressEventArgs).KeyChar.ToString = vbCr Then
                SendKeys.Send("{UP}")
                SendKeys.Send("{TAB}")
            End If

        End If

    End Sub

    ''' <summary>
    ''' Loads the texts of one tab page. The row names start with "TABCONTROL.TABPAGE." and that
    ''' prefix is stripped. An empty remainder is the page caption; the rest name a grid column, a
    ''' control in a panel, or a control on the page.
    ''' </summary>
    Public Sub Carregar_Texts_TabControl_Form(i_form As Form, tc As TabControl, tp As TabPage)

        Dim CTRL As String
        Dim OBJ, F_TabControl, F_TabPage, F_Control As String
        Dim rs As OleDb.OleDbDataReader
        Dim cmdDB As OleDb.OleDbCommand
        Dim num_columna As Short
        Dim Descripcio As String
        Dim v_column As DataGridViewColumn
        Dim PanelSup As Panel
        Try
            Rutina = "GalriVio: Textes Idiomes"
            ' Guardar Nom del Formulari en majuscules
            OBJ = i_form.Name.ToUpper
            ' Info per a TabPage 
            F_TabControl = tc.Name.ToUpper
            F_TabPage = tp.Name.ToUpper
            ' E.g. tab control T_MAIN and page TP1 give the prefix "T_MAIN.TP1.", and the LIKE
            ' value becomes "T_MAIN.TP1.%".
            F_Control = F_TabControl + "." + F_TabPage + "."
            ' Carrega de Texts
            cmdDB = DL.CreateCommand
            cmdDB.CommandText = "SELECT F_CONTROL, F_TEXT FROM TEXTS WHERE F_OBJECT = ? AND F_CONTROL LIKE ? AND F_LANGUAGE = ? AND F_PROPERTY <> 'TOOLTIP'"
            cmdDB.Parameters.AddWithValue("?", OBJ)
            cmdDB.Parameters.AddWithValue("?", F_Control & "%")
            cmdDB.Parameters.AddWithValue("?", M_Permisos.V_Language)
            rs = cmdDB.ExecuteReader
            While rs.Read()
                CTRL = rs("F_CONTROL").ToString.ToUpper
                CTRL = Replace(CTRL, F_Control, "")
                Descripcio = rs("F_TEXT").ToString
                If CTRL = "" Then
                    tp.Text = Descripcio
                Else
                    ' Control de DataGrid
                    If CTRL Like "G_*.*" Then
                        ' "G_LINIES.2" sets the header of column 2, counted from zero, of grid
                        ' G_LINIES. CTRL then holds only the grid name, so the Else below also
                        ' sets the grid's own Text to the same caption.
                        Dim G As String = CTRL
                        ' Needs a dot after the grid name. A G_ name without one is a control
                        ' whose text is set below.
                        CTRL = Left(G, InStr(1, G, ".") - 1) ' Agafarà del DG1.2 el DG1
                        num_columna = Mid(G, InStr(1, G, ".") + 1) ' Agafarà del DG1.2 el 2
                        v_column = CType(tp.Controls(CTRL), DataGridView).Columns(num_columna)
                        v_column.HeaderText = Descripcio
                    End If
                    ' Control de PANELS DINS DEL TABPAGE
                    ' EX: Panel 
                    If CTRL Like "P_*" Then
                        Dim G As String = CTRL
                        ' Only one panel level is handled: "P_DADES.T_NOM" sets the text of T_NOM
                        ' inside panel P_DADES. A P_ name with no dot makes Left get a length of
                        ' -1, which throws and ends the load in the Catch.
                        Dim PN As String = Left(G, InStr(1, G, ".") - 1) ' Agafarà del P_DESCRIPCIO1 el P_DESCRIPCIO1
                        CTRL = Mid(G, InStr(1, G, ".") + 1) ' Agafarà del P_DESCRIPCIO1.T_DESCRIPCIO1 el T_DESCRIPCIO1
                        PanelSup = CType(tp.Controls(PN), Panel)
                        PanelSup.Controls(CTRL).Text = Descripcio
                    Else
                        tp.Controls(CTRL).Text = Descripcio
                    End If
                End If
            End While
            rs.Close()
            rs = Nothing
        Catch ex As Exception
            If rs IsNot Nothing Then rs.Close()
            MessageBox.Show(ex.Message, Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Sets the texts of DockContent children hosted on the form, from rows named DOCK_x.y.
    ''' Carregar_Form does not call it.
    ''' </summary>
    Public Sub Carregar_Texts_Docks_Form(i_form As Form)
        Try
            Rutina = "GalriVio: Carregar_Texts_Docks_Form"
            Dim texte, OBJ, F_Control, F_Dock, Text As String
            Dim rs As OleDb.OleDbDataReader
            Dim cmdDB As OleDb.OleDbCommand
            ' Guardar Nom del Formulari en majuscules
            OBJ = i_form.Name.ToUpper
            ' Carrega de Texts
            cmdDB = DL.CreateCommand
            cmdDB.CommandText = "SELECT F_CONTROL, F_TEXT FROM TEXTS WHERE F_OBJECT = ? AND F_CONTROL LIKE 'DOCK_%' AND F_LANGUAGE = ?"
            cmdDB.Parameters.AddWithValue("?", OBJ)
            cmdDB.Parameters.AddWithValue("?", M_Permisos.V_Language)
            rs = cmdDB.ExecuteReader
            While rs.Read()
                F_Control = rs("F_CONTROL").ToString.ToUpper
                ' Dock_Gestio.ConteGestio
                Dim pos As Integer = InStr(F_Control, ".")
                ' The name needs a dot: "DOCK_GESTIO." sets the tab text of DOCK_GESTIO, and
                ' "DOCK_GESTIO.LBL1" sets the Text of LBL1 inside it. With no dot, pos is 0, Mid
                ' gets a length of -1 and throws.
                F_Dock = Mid(F_Control, 1, pos - 1)
                texte = Mid(F_Control, pos + 1)            ' TabPage al que es vol accedir
                Text = rs("F_TEXT").ToString
                ' Dock_Gestio.ConteGestio
                If texte = "" Then
                    ' The control named by the first part must be a DockContent, or the CType
                    ' throws.
                    CType(i_form.Controls(F_Dock), DockContent).TabText = Text
                Else
                    Dim DK As Control = CType(i_form.Controls(F_Dock), DockContent).Controls(texte)
                    DK.Text = Text
                End If

            End While
            rs.Close()
            rs = Nothing

        Catch ex As Exception
            MessageBox.Show(ex.Message, Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Applies every non-tooltip row for the form, routing each one by the prefix of its name. The
    ''' first failing row, e.g. a control name not on the form, stops the loop, and the error box
    ''' shows that row's name.
    ''' </summary>
    Public Sub Carregar_Texts_Form(i_form As Form)


        ' Starts empty so the error text is well formed even if the query fails before the first
        ' row.
        Dim CTRL As String = ""
        Dim OBJ As String
        Dim rs As OleDb.OleDbDataReader
        Dim cmdDB As OleDb.OleDbCommand
        Dim num_columna As Short
        Dim Descripcio As String
        Dim v_column As DataGridViewColumn
        Dim v_menu As MenuStrip
        Dim v_itemMenu As ToolStripItem

        Try
            Rutina = "GalriVio: Language"
            ' Guardar Nom del Formulari en majuscules
            OBJ = i_form.Name.ToUpper
            ' Carrega de Texts
            cmdDB = DL.CreateCommand
            cmdDB.CommandText = "SELECT F_CONTROL, F_TEXT FROM TEXTS WHERE F_OBJECT = ? AND F_LANGUAGE = ? AND F_PROPERTY <> 'TOOLTIP'"
            cmdDB.Parameters.AddWithValue("?", OBJ)
            cmdDB.Parameters.AddWithValue("?", M_Permisos.V_Language)
            rs = cmdDB.ExecuteReader
            While rs.Read()
                CTRL = rs("F_CONTROL").ToString.ToUpper
                ' MSG and T_ rows are left to their own loaders. An F_ row is the title only when
                ' it equals the form's name, F_DOCK ones setting the DockContent tab text. An F_
                ' row with another name goes on to the later branches and is treated as a control
                ' name.
                Descripcio = rs("F_TEXT").ToString
                ' Sistema de Missatges de Carregar_Missatges
                If CTRL Like "MSG.*" Then
                    ' Control de Messages: Els Formularis Carregar_Missatges
                ElseIf CTRL Like "T_*" Then
                    ' Textes ja carregats Carregar_Texts_TabControl_Form
                ElseIf CTRL Like "F_*" AndAlso OBJ = CTRL Then
                    ' Dock_Gestio.ConteGestio
                    If CTRL Like "F_DOCK*" Then
                        CType(i_form, DockContent).TabText = Descripcio
                    Else
                        ' Control de Formulari
                        i_form.Text = Descripcio
                    End If
                ElseIf CTRL Like "M_*" Then
                    ' Control de Menú
                    v_menu = i_form.MainMenuStrip
                    ' Returns Nothing for an item deeper than four menu levels or not found at
                    ' all, and the next line then throws.
                    v_itemMenu = Ref_ToolStripMenuItem(CTRL, v_menu)
                    v_itemMenu.Text = Descripcio
                ElseIf CTRL Like "G*.*" Then
                    ' Control de DataGrid
                    Dim G As String = CTRL
                    ' Unlike the tab-page version the pattern here is "G*.*", so any name starting
                    ' with G and containing a dot is read as grid.column: "GRID1.0" sets the
                    ' header of column 0 of GRID1.
                    CTRL = Left(G, InStr(1, G, ".") - 1) ' Agafarà del DG1.2 el DG1
                    num_columna = Mid(G, InStr(1, G, ".") + 1) ' Agafarà del DG1.2 el 2
                    v_column = CType(i_form.Controls(CTRL), DataGridView).Columns(num_columna)
                    v_column.HeaderText = Descripcio
                Else
                    ' Control de Objecte
                    i_form.Controls(CTRL).Text = Descripcio
                End If

            End While
            rs.Close()
            rs = Nothing

        Catch ex As Exception
            If rs IsNot Nothing Then rs.Close()
            MessageBox.Show(ex.Message & " " & CTRL, Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Depth-first search of up to four levels: top items, their drop-downs, and two levels below
    ''' that. CTRL must already be upper case, since only the item names are upper-cased.
    ''' </summary>
    Friend Function Ref_ToolStripMenuItem(ByVal CTRL As String, M As MenuStrip) As ToolStripItem

        For Each X As ToolStripItem In M.Items
            If X.Name.ToUpper = CTRL Then Return X
            ' The exact type test means subclasses of ToolStripMenuItem are not searched into.
            If X.GetType Is GetType(ToolStripMenuItem) Then
                For Each Y As ToolStripItem In CType(X, ToolStripMenuItem).DropDownItems
                    If Y.Name.ToUpper = CTRL Then Return Y
                    If Y.GetType Is GetType(ToolStripMenuItem) Then
                        For Each Z As ToolStripItem In CType(Y, ToolStripMenuItem).DropDownItems
                            If Z.Name.ToUpper = CTRL Then Return Z
                            If Z.GetType Is GetType(ToolStripMenuItem) Then
                                For Each A As ToolStripItem In CType(Z, ToolStripMenuItem).DropDownItems
                                    If A.Name.ToUpper = CTRL Then Return A
                                Next
                            End If
                        Next
                    End If
                Next
            End If
        Next
        '' No trobat
        Return Nothing

    End Function

    ''' <summary>
    ''' Matches by Name, ignoring case, on the first open form found.
    ''' </summary>
    Public Function FormulariObert(formulari As String) As Boolean
        FormulariObert = False
        For Each form As Form In Application.OpenForms
            If UCase(form.Name) = UCase(formulari) Then
                FormulariObert = True
                Exit Function
            End If
        Next
    End Function

    ''' <summary>
    ''' Drops everything up to and including the first space, so "12 Clients" looks for the caption
    ''' "Clients"; with no space InStr gives 0 and the whole string is used. A second instance
    ''' titled "Clients (2)" by Carregar_Form does not match.
    ''' </summary>
    Public Function Quin_Formulari_Caption(texte As String) As Form
        For Each form As Form In Application.OpenForms
            ' Primer capturar el codi i el text
            Dim TextForm As String
            Dim x = InStr(texte, " ")
            TextForm = Mid(texte, x + 1)
            If UCase(form.Text) = UCase(TextForm) Then
                Return form
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Asks each MDI child to close; a child that cancels its closing stays open.
    ''' </summary>
    Public Sub TancarFormularis(FRM As Form)
        For Each form As Form In FRM.MdiChildren
            form.Close()
        Next
    End Sub

    ''' <summary>
    ''' The listed forms get no tooltip object. Any other form must implement IForms_TT; when the
    ''' cast fails the Catch also returns Nothing.
    ''' </summary>
    Function Ref_Tooltip(i_form As Form) As ToolTip

        Try
            Dim Formulari As String = i_form.Name.ToUpper
            Select Case Formulari
                Case "F_CONNEXIOSEL"
                    Return Nothing
                Case "F_DOCK_GESTIO"
                    Return Nothing
                Case "F_DOCK_MESTRES"
                    Return Nothing
                Case "F_EMPRESA_SEL"
                    Return Nothing
                Case "F_HELP"
                    Return Nothing
                Case "F_REPORT_SC"
                    Return Nothing
                Case "F_SUBINICI"
                    Return Nothing
                Case Else
                    Return CType(i_form, M_Interfaces.IForms_TT).ControlToolTip
            End Select
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' sender must implement IForms or the conversion throws.
    ''' </summary>
    Public Sub Form_Requery(sender As Object)
        Dim Form_Child As M_Interfaces.IForms = sender
        Form_Child.Refrescar()
    End Sub

    ''' <summary>
    ''' Returns the report's P_ texts for the given language, keyed by the upper-cased control name.
    ''' Any error returns Nothing, not a partial dictionary.
    ''' </summary>
    Public Function Carregar_Parametres_Report(Report As String, Idioma As Short) As Dictionary(Of String, String)
        Dim cmdDB As OleDb.OleDbCommand
        Dim CTRL As String
        Dim rs As OleDb.OleDbDataReader
        Dim OBJ As String
        Dim dict1 = New Dictionary(Of String, String)()
        Dim texte As String

        Try
            Rutina = "GalriVio: Carregar_Parametres_Report"
            ' Guardar Nom del Formulari en majuscules
            OBJ = Report.ToUpper
            ' Carrega de Texts
            cmdDB = DL.CreateCommand
            ' A command on a connection with a pending transaction must be enlisted in it, so the
            ' shared TR is attached when one exists.
            If Not TR Is Nothing Then cmdDB.Transaction = TR
            cmdDB.CommandText = "SELECT F_CONTROL, F_TEXT FROM TEXTS WHERE F_OBJECT = ? AND F_CONTROL LIKE 'P_%' AND F_LANGUAGE = ? ORDER BY F_CONTROL"
            cmdDB.Parameters.AddWithValue("?", OBJ)
            ' The language comes from the caller, not from M_Permisos.V_Language as in the form
            ' loaders.
            cmdDB.Parameters.AddWithValue("?", CInt(Idioma))
            rs = cmdDB.ExecuteReader
            While rs.Read()
                CTRL = rs("F_CONTROL").ToString.ToUpper
                ' Two rows whose names differ only in case give the same upper-cased key; Add then
                ' throws and the function returns Nothing.
                texte = rs("F_TEXT").ToString

                ' Captura de la Data
                dict1.Add(CTRL, texte)
            End While
            rs.Close()
            rs = Nothing
            cmdDB = Nothing
            Return dict1
        Catch ex As Exception
            MessageBox.Show(ex.Message, Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End Try

    End Function

    Public Function NumInstanciesForm(formulari As Form) As Integer
        ' Nothing for an Integer is 0, the starting count.
        NumInstanciesForm = Nothing
        Dim n As String = UCase(formulari.Name)
        For Each form As Form In Application.OpenForms
            If UCase(form.Name) = n Then NumInstanciesForm = NumInstanciesForm + 1
        Next

    End Function

    ' Funcions auxliliars que tracten de manera recursiva 
    ' tots els controls de un formulari, sigui un node al aplicar
    ' el canvi de font i de tamany de la mateixa.
    Public Sub ChangeFontName(aForm As Form, aFont As Font)

        ' Each call on a child resolves to the private Control overload. For an MDI container the
        ' controls of every child form are restyled too, while the forms' own Font property is not
        ' changed.
        If aForm.HasChildren Then
            For Each cntr As Control In aForm.Controls
                ChangeFontName(cntr, aFont)
            Next
        End If
        If aForm.IsMdiContainer Then
            For Each formularichild In aForm.MdiChildren
                If formularichild.HasChildren Then
                    For Each cntr As Control In formularichild.Controls
                        ChangeFontName(cntr, aFont)
                    Next
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Only the children of a container get a new font, in the loop, so a top-level container
    ''' passed from the Form overload keeps its font while everything below it changes.
    ''' </summary>
    Private Sub ChangeFontName(aControl As Control, aFont As Font)
        If aControl.HasChildren Then
            For Each aCnt2 As Control In aControl.Controls
                ' Family and size come from aFont; style, unit and character set are kept, so a
                ' bold label stays bold in the new family and size.
                aCnt2.Font = New Font(aFont.Name, aFont.Size, aCnt2.Font.Style, aCnt2.Font.Unit, aCnt2.Font.GdiCharSet, aCnt2.Font.GdiVerticalFont)
                ChangeFontName(aCnt2, aFont)
            Next
        Else
            aControl.Font = New Font(aFont.Name, aFont.Size, aControl.Font.Style, aControl.Font.Unit, aControl.Font.GdiCharSet, aControl.Font.GdiVerticalFont)
        End If
    End Sub

End Module
