Imports OleDb
Imports MelviTor
Imports Consums.M_Factures
Imports Ambits
Imports MelviTor.MD_Dades

Partial Public Class F_Consum
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent
    Implements MelviTor.M_Interfaces.IForms, MelviTor.M_Interfaces.IForms_TT


    ''' <summary>
    ''' Builds the adapter, loads the rows and binds every control to BS. Run it only once per form
    ''' instance: a second binding on the same control property throws an ArgumentException.
    ''' </summary>
    Private Sub Form_Bindings()

        ' cmb only generates the UPDATE. The generated command is kept in DA, so the builder stays
        ' a local.
        Dim cmb As OleDbCommandBuilder

        ' cmd becomes DA.SelectCommand and is used by both the Fill below and the builder.
        Dim cmd As OleDbCommand
        ' The command is created on the shared connection M_Connexio.BD, so the adapter reads and
        ' updates through it. Its text is the query returned by CFacturalin.
        cmd = M_Connexio.BD.CreateCommand
        ' Every column bound below has to be in this query's result. Otherwise binding to it
        ' fails.
        cmd.CommandText = CFacturalin()
        DA.SelectCommand = cmd
        ' The builder derives the UPDATE from the SELECT, so it must be created after
        ' SelectCommand is set. The query must read one table and return its key or a unique
        ' column, or GetUpdateCommand throws an InvalidOperationException.
        cmb = New OleDbCommandBuilder(DA)
        ' The generated UPDATE's WHERE compares the row's original values. If a row changed
        ' elsewhere, Update matches nothing and raises DBConcurrencyException.
        DA.UpdateCommand = cmb.GetUpdateCommand

        ' Fill runs before any binding so the controls show data as soon as they are bound. It
        ' opens the connection if it is closed and leaves it in its previous state afterwards.
        DA.Fill(DT)


        ' Every control binds through BS, so all of them share one current position. After the
        ' Fill that position is the first row of DT.
        BS.DataSource = DT


        ' With formattingEnabled True, each binding's FormatString is applied and DBNull is shown
        ' as an empty field. Conversion errors are reported through the BindingComplete event
        ' instead of being thrown.
        TXT_ID_FACTURA_FL.DataBindings.Add(New Binding("Text", BS, "ID_FACTURA_FL", True))
        ' The identifiers have no FormatString, so they are shown with the default conversion to
        ' text.
        TXT_ID_FULL_FL.DataBindings.Add(New Binding("Text", BS, "ID_FULL_FL", True))
        TXT_LINIA_FL.DataBindings.Add(New Binding("Text", BS, "LINIA_FL", True))
        ' C_CUPS_FL is the code that the policy lookups further down read from this text box.
        TXT_C_CUPS_FL.DataBindings.Add(New Binding("Text", BS, "C_CUPS_FL", True))
        ' MaxLength limits only what the user types. A longer value loaded from the column is
        ' still shown whole.
        TXT_C_CUPS_FL.MaxLength = 25

        Dim Bind_POT_CONTRACTADA_FL As Binding
        Bind_POT_CONTRACTADA_FL = New Binding("Text", BS, "POT_CONTRACTADA_FL", True)
        ' The separators come from the current culture, both for display and for parsing edits
        ' back. For example, 1234.5 shows as 1,234.500 with English settings and as 1.234,500 with
        ' Catalan or Spanish.
        Bind_POT_CONTRACTADA_FL.FormatString = "#,##0.000"
        TXTN_POT_CONTRACTADA_FL.DataBindings.Add(Bind_POT_CONTRACTADA_FL)
        ' Right alignment lines up the decimal places of the contracted powers shown one above
        ' another.
        TXTN_POT_CONTRACTADA_FL.TextAlign = HorizontalAlignment.Right

        ' Reusing the variable is fine: each New Binding is a separate object, and the earlier one
        ' stays attached to its own control.
        Bind_POT_CONTRACTADA_FL = New Binding("Text", BS, "POT_CONTRACTADA1_FL", True)
        ' Contracted power for period 1 uses the same three decimals, so 15 shows as 15.000.
        Bind_POT_CONTRACTADA_FL.FormatString = "#,##0.000"
        TXTN_POT_CONTRACTADA1_FL.DataBindings.Add(Bind_POT_CONTRACTADA_FL)
        TXTN_POT_CONTRACTADA1_FL.TextAlign = HorizontalAlignment.Right

        Bind_POT_CONTRACTADA_FL = New Binding("Text", BS, "POT_CONTRACTADA2_FL", True)
        Bind_POT_CONTRACTADA_FL.FormatString = "#,##0.000"
        ' Each control gets its own Binding. Adding one Binding object to a second control would
        ' throw.
        TXTN_POT_CONTRACTADA2_FL.DataBindings.Add(Bind_POT_CONTRACTADA_FL)
        TXTN_POT_CONTRACTADA2_FL.TextAlign = HorizontalAlignment.Right

        Bind_POT_CONTRACTADA_FL = New Binding("Text", BS, "POT_CONTRACTADA3_FL", True)
        Bind_POT_CONTRACTADA_FL.FormatString = "#,##0.000"
        ' Period 3 ends the first group of contracted powers. Periods 4 to 6 are bound at the end
        ' of the method with the same format.
        TXTN_POT_CONTRACTADA3_FL.DataBindings.Add(Bind_POT_CONTRACTADA_FL)
        TXTN_POT_CONTRACTADA3_FL.TextAlign = HorizontalAlignment.Right


        Dim Bind_LECTURA_MAX_P1_P6_FL As Binding
        Bind_LECTURA_MAX_P1_P6_FL = New Binding("Text", BS, "LECTURA_MAX_P1_P6_FL", True)
        ' No decimals here, so a reading of 1234.6 is shown rounded as 1,235.
        Bind_LECTURA_MAX_P1_P6_FL.FormatString = "#,##0"
        ' The control's DataBindings holds the binding, so the local variable is only used while
        ' building it.
        TXTN_LECTURA_MAX_P1_P6_FL.DataBindings.Add(Bind_LECTURA_MAX_P1_P6_FL)
        TXTN_LECTURA_MAX_P1_P6_FL.TextAlign = HorizontalAlignment.Right


        Dim Bind_POT_FACTURADA1_FL As Binding
        Bind_POT_FACTURADA1_FL = New Binding("Text", BS, "POT_FACTURADA1_FL", True)
        ' Billed power keeps three decimals like contracted power, so 9.8765 is shown rounded as
        ' 9.877.
        Bind_POT_FACTURADA1_FL.FormatString = "#,##0.000"
        TXTN_POT_FACTURADA1_FL.DataBindings.Add(Bind_POT_FACTURADA1_FL)
        TXTN_POT_FACTURADA1_FL.TextAlign = HorizontalAlignment.Right


        Dim Bind_POT_FACTURADA2_FL As Binding
        Bind_POT_FACTURADA2_FL = New Binding("Text", BS, "POT_FACTURADA2_FL", True)
        Bind_POT_FACTURADA2_FL.FormatString = "#,##0.000"
        TXTN_POT_FACTURADA2_FL.DataBindings.Add(Bind_POT_FACTURADA2_FL)
        ' Period 2 of billed power uses the same pattern as period 1.
        TXTN_POT_FACTURADA2_FL.TextAlign = HorizontalAlignment.Right


        Dim Bind_POT_FACTURADA3_FL As Binding
        Bind_POT_FACTURADA3_FL = New Binding("Text", BS, "POT_FACTURADA3_FL", True)
        Bind_POT_FACTURADA3_FL.FormatString = "#,##0.000"
        ' Periods 4 to 6 of billed power are bound at the end of the method, with the same format.
        TXTN_POT_FACTURADA3_FL.DataBindings.Add(Bind_POT_FACTURADA3_FL)
        TXTN_POT_FACTURADA3_FL.TextAlign = HorizontalAlignment.Right

        'Activa / Reactiva


        Dim Bind_ACTIVA1_FL As Binding
        ' Active energy by period has no decimals, so 1500.4 is shown as 1,500.
        Bind_ACTIVA1_FL = New Binding("Text", BS, "ACTIVA1_FL", True)
        Bind_ACTIVA1_FL.FormatString = "#,##0"
        TXTN_ACTIVA1_FL.DataBindings.Add(Bind_ACTIVA1_FL)
        TXTN_ACTIVA1_FL.TextAlign = HorizontalAlignment.Right

        Dim Bind_ACTIVA2_FL As Binding
        Bind_ACTIVA2_FL = New Binding("Text", BS, "ACTIVA2_FL", True)
        Bind_ACTIVA2_FL.FormatString = "#,##0"
        TXTN_ACTIVA2_FL.DataBindings.Add(Bind_ACTIVA2_FL)
        TXTN_ACTIVA2_FL.TextAlign = HorizontalAlignment.Right

        Dim Bind_ACTIVA3_FL As Binding
        Bind_ACTIVA3_FL = New Binding("Text", BS, "ACTIVA3_FL", True)
        Bind_ACTIVA3_FL.FormatString = "#,##0"
        TXTN_ACTIVA3_FL.DataBindings.Add(Bind_ACTIVA3_FL)
        ' Periods 1 to 6 of active energy all use "#,##0" and right alignment.
        TXTN_ACTIVA3_FL.TextAlign = HorizontalAlignment.Right

        Dim Bind_ACTIVA4_FL As Binding
        Bind_ACTIVA4_FL = New Binding("Text", BS, "ACTIVA4_FL", True)
        Bind_ACTIVA4_FL.FormatString = "#,##0"
        TXTN_ACTIVA4_FL.DataBindings.Add(Bind_ACTIVA4_FL)
        TXTN_ACTIVA4_FL.TextAlign = HorizontalAlignment.Right

        Dim Bind_ACTIVA5_FL As Binding
        Bind_ACTIVA5_FL = New Binding("Text", BS, "ACTIVA5_FL", True)
        Bind_ACTIVA5_FL.FormatString = "#,##0"
        TXTN_ACTIVA5_FL.DataBindings.Add(Bind_ACTIVA5_FL)
        TXTN_ACTIVA5_FL.TextAlign = HorizontalAlignment.Right

        Dim Bind_ACTIVA6_FL As Binding
        Bind_ACTIVA6_FL = New Binding("Text", BS, "ACTIVA6_FL", True)
        Bind_ACTIVA6_FL.FormatString = "#,##0"
        TXTN_ACTIVA6_FL.DataBindings.Add(Bind_ACTIVA6_FL)
        ' Period 6 ends the per-period active energy. The totals follow with the same whole-number
        ' format.
        TXTN_ACTIVA6_FL.TextAlign = HorizontalAlignment.Right

        Dim Bind_TOTAL_CONSUM_ACTIVA_FL As Binding
        ' The total active consumption has no decimals, like the per-period values.
        Bind_TOTAL_CONSUM_ACTIVA_FL = New Binding("Text", BS, "TOTAL_CONSUM_ACTIVA_FL", True)
        Bind_TOTAL_CONSUM_ACTIVA_FL.FormatString = "#,##0"
        TXTN_TOTAL_CONSUM_ACTIVA_FL.DataBindings.Add(Bind_TOTAL_CONSUM_ACTIVA_FL)
        TXTN_TOTAL_CONSUM_ACTIVA_FL.TextAlign = HorizontalAlignment.Right

        Dim Bind_TOTAL_ENERGIA_REACTIVA_FL As Binding
        ' The reactive energy totals also use whole numbers with group separators.
        Bind_TOTAL_ENERGIA_REACTIVA_FL = New Binding("Text", BS, "TOTAL_ENERGIA_REACTIVA_FL", True)
        Bind_TOTAL_ENERGIA_REACTIVA_FL.FormatString = "#,##0"
        TXTN_TOTAL_ENERGIA_REACTIVA_FL.DataBindings.Add(Bind_TOTAL_ENERGIA_REACTIVA_FL)
        TXTN_TOTAL_ENERGIA_REACTIVA_FL.TextAlign = HorizontalAlignment.Right

        Dim Bind_TOTAL_ENERGIA_REACTIVA_FACT_FL As Binding
        ' The billed reactive total follows the same format as the measured one.
        Bind_TOTAL_ENERGIA_REACTIVA_FACT_FL = New Binding("Text", BS, "TOTAL_ENERGIA_REACTIVA_FACT_FL", True)
        Bind_TOTAL_ENERGIA_REACTIVA_FACT_FL.FormatString = "#,##0"
        TXTN_TOTAL_ENERGIA_REACTIVA_FACT_FL.DataBindings.Add(Bind_TOTAL_ENERGIA_REACTIVA_FACT_FL)
        TXTN_TOTAL_ENERGIA_REACTIVA_FACT_FL.TextAlign = HorizontalAlignment.Right

        'COST

        Dim Bind_COST_POTENCIA_FL As Binding
        ' Cost fields use two decimals, so 1234.567 is shown as 1,234.57.
        Bind_COST_POTENCIA_FL = New Binding("Text", BS, "COST_POTENCIA_FL", True)
        Bind_COST_POTENCIA_FL.FormatString = "#,##0.00"
        TXTN_COST_POTENCIA_FL.DataBindings.Add(Bind_COST_POTENCIA_FL)
        TXTN_COST_POTENCIA_FL.TextAlign = HorizontalAlignment.Right

        Dim Bind_COST_ENERGIA_ACTIVA_FL As Binding
        Bind_COST_ENERGIA_ACTIVA_FL = New Binding("Text", BS, "COST_ENERGIA_ACTIVA_FL", True)
        Bind_COST_ENERGIA_ACTIVA_FL.FormatString = "#,##0.00"
        TXTN_COST_ENERGIA_ACTIVA_FL.DataBindings.Add(Bind_COST_ENERGIA_ACTIVA_FL)
        ' The active and reactive energy costs share the cost format.
        TXTN_COST_ENERGIA_ACTIVA_FL.TextAlign = HorizontalAlignment.Right

        Dim Bind_COST_ENERGIA_REACTIVA_FL As Binding
        Bind_COST_ENERGIA_REACTIVA_FL = New Binding("Text", BS, "COST_ENERGIA_REACTIVA_FL", True)
        Bind_COST_ENERGIA_REACTIVA_FL.FormatString = "#,##0.00"
        TXTN_COST_ENERGIA_REACTIVA_FL.DataBindings.Add(Bind_COST_ENERGIA_REACTIVA_FL)
        TXTN_COST_ENERGIA_REACTIVA_FL.TextAlign = HorizontalAlignment.Right

        Dim Bind_COST_LLOGUER_EQUIPS_FL As Binding
        Bind_COST_LLOGUER_EQUIPS_FL = New Binding("Text", BS, "COST_LLOGUER_EQUIPS_FL", True)
        Bind_COST_LLOGUER_EQUIPS_FL.FormatString = "#,##0.00"
        TXTN_COST_LLOGUER_EQUIPS_FL.DataBindings.Add(Bind_COST_LLOGUER_EQUIPS_FL)
        ' The equipment rental cost uses the same two-decimal format.
        TXTN_COST_LLOGUER_EQUIPS_FL.TextAlign = HorizontalAlignment.Right

        Dim Bind_COST_IMPOSTOS_ELECTRICS_FL As Binding
        Bind_COST_IMPOSTOS_ELECTRICS_FL = New Binding("Text", BS, "COST_IMPOSTOS_ELECTRICS_FL", True)
        Bind_COST_IMPOSTOS_ELECTRICS_FL.FormatString = "#,##0.00"
        TXTN_COST_IMPOSTOS_ELECTRICS_FL.DataBindings.Add(Bind_COST_IMPOSTOS_ELECTRICS_FL)
        ' The electricity tax cost also uses two decimals.
        TXTN_COST_IMPOSTOS_ELECTRICS_FL.TextAlign = HorizontalAlignment.Right

        Dim Bind_COST_IVA_FL As Binding
        Bind_COST_IVA_FL = New Binding("Text", BS, "COST_IVA_FL", True)
        Bind_COST_IVA_FL.FormatString = "#,##0.00"
        TXTN_COST_IVA_FL.DataBindings.Add(Bind_COST_IVA_FL)
        ' The VAT cost is formatted like the other cost fields.
        TXTN_COST_IVA_FL.TextAlign = HorizontalAlignment.Right

        Dim Bind_COST_TOTAL_MENSUAL_FL As Binding
        Bind_COST_TOTAL_MENSUAL_FL = New Binding("Text", BS, "COST_TOTAL_MENSUAL_FL", True)
        Bind_COST_TOTAL_MENSUAL_FL.FormatString = "#,##0.00"
        TXTN_COST_TOTAL_MENSUAL_FL.DataBindings.Add(Bind_COST_TOTAL_MENSUAL_FL)
        ' The monthly total is shown with the same two decimals as the costs it sums up.
        TXTN_COST_TOTAL_MENSUAL_FL.TextAlign = HorizontalAlignment.Right

        'Càlculs

        Dim Bind_COST_UNITARI_MENSUAL_ACTIVA_FL As Binding
        Bind_COST_UNITARI_MENSUAL_ACTIVA_FL = New Binding("Text", BS, "COST_UNITARI_MENSUAL_ACTIVA_FL", True)
        ' Unit prices keep six decimals, so 0.1234567 is shown as 0.123457.
        Bind_COST_UNITARI_MENSUAL_ACTIVA_FL.FormatString = "#,##0.000000"
        ' Six decimals keep small unit prices readable: 0.5 is shown as 0.500000.
        TXTN_COST_UNITARI_MENSUAL_ACTIVA_FL.DataBindings.Add(Bind_COST_UNITARI_MENSUAL_ACTIVA_FL)
        TXTN_COST_UNITARI_MENSUAL_ACTIVA_FL.TextAlign = HorizontalAlignment.Right


        Dim Bind_TERME_ENERGIA_FL As Binding
        Bind_TERME_ENERGIA_FL = New Binding("Text", BS, "TERME_ENERGIA_FL", True)
        Bind_TERME_ENERGIA_FL.FormatString = "#,##0.000000"
        ' The energy term is shown with six decimals, like the unit price.
        TXTN_TERME_ENERGIA_FL.DataBindings.Add(Bind_TERME_ENERGIA_FL)
        TXTN_TERME_ENERGIA_FL.TextAlign = HorizontalAlignment.Right

        Dim Bind_TERME_POTENCIA_FL As Binding
        Bind_TERME_POTENCIA_FL = New Binding("Text", BS, "TERME_POTENCIA_FL", True)
        Bind_TERME_POTENCIA_FL.FormatString = "#,##0.000000"
        ' The power term is shown with six decimals.
        TXTN_TERME_POTENCIA_FL.DataBindings.Add(Bind_TERME_POTENCIA_FL)
        TXTN_TERME_POTENCIA_FL.TextAlign = HorizontalAlignment.Right

        Dim Bind_CONSUM_PER_KW_CONTRACTAT_FL As Binding
        Bind_CONSUM_PER_KW_CONTRACTAT_FL = New Binding("Text", BS, "CONSUM_PER_KW_CONTRACTAT_FL", True)
        Bind_CONSUM_PER_KW_CONTRACTAT_FL.FormatString = "#,##0.000000"
        ' Consumption per contracted kW is shown with six decimals as well.
        TXTN_CONSUM_PER_KW_CONTRACTAT_FL.DataBindings.Add(Bind_CONSUM_PER_KW_CONTRACTAT_FL)
        TXTN_CONSUM_PER_KW_CONTRACTAT_FL.TextAlign = HorizontalAlignment.Right

        'Dates - Rang de dates
        DT_DATA_FACTURA_FL.DataBindings.Add(New Binding("Value", BS, "DATA_FACTURA_FL", True))
        ' The custom format changes only what is displayed. The bound value keeps its time of day.
        DT_DATA_FACTURA_FL.Format = DateTimePickerFormat.Custom
        ' The picker shows the day first, then the month, each with two digits, and a four-digit
        ' year.
        DT_DATA_FACTURA_FL.CustomFormat = "dd/MM/yyyy"

        ' CONSUM_DESDE_FL and CONSUM_FINS_FL mark the start and end of the consumption period and
        ' use the same display format.
        DT_CONSUM_DESDE_FL.DataBindings.Add(New Binding("Value", BS, "CONSUM_DESDE_FL", True))
        DT_CONSUM_DESDE_FL.Format = DateTimePickerFormat.Custom
        DT_CONSUM_DESDE_FL.CustomFormat = "dd/MM/yyyy"

        DT_CONSUM_FINS_FL.DataBindings.Add(New Binding("Value", BS, "CONSUM_FINS_FL", True))
        DT_CONSUM_FINS_FL.Format = DateTimePickerFormat.Custom
        ' All three pickers show dates only, although they bind to the same Value property.
        DT_CONSUM_FINS_FL.CustomFormat = "dd/MM/yyyy"

        'checkbox
        ' Bound to Checked: Mono's Binding converts no Boolean to CheckState, and both Yes/No
        ' columns are never Null.
        CHK_INHABIL_FL.DataBindings.Add(New Binding("Checked", BS, "INHABIL_FL", True))
        ' The alert flag is bound to Checked in the same way as INHABIL_FL.
        CHK_EN_ALERTA_FL.DataBindings.Add(New Binding("Checked", BS, "EN_ALERTA_FL", True))


        'Estat
        TXT_EST_FL.DataBindings.Add(New Binding("Text", BS, "EST_FL", True))
        ' The state is edited as a single character.
        TXT_EST_FL.MaxLength = 1

        ' The alert code accepts at most 25 typed characters, the same limit as the CUPS code.
        TXT_CODI_ALERTA_FL.DataBindings.Add(New Binding("Text", BS, "CODI_ALERTA_FL", True))
        TXT_CODI_ALERTA_FL.MaxLength = 25

        'Validat
        Dim Validat As New List(Of MelviTor.M_Comuns.Tipus)
        ' GenerarLlistaValidat fills the list before it becomes the combo's DataSource. Each
        ' item's Descripcio is shown and its Valor is what goes to VALIDAT_FL.
        M_Factures.GenerarLlistaValidat(Validat)
        ' Suggest with ListItems proposes matching descriptions while typing. It does not restrict
        ' the text to them.
        CMB_VALIDAT_FL.AutoCompleteMode = AutoCompleteMode.Suggest
        ' The suggestions come from the combo's own items, that is, the Descripcio of each item in
        ' Validat.
        CMB_VALIDAT_FL.AutoCompleteSource = AutoCompleteSource.ListItems
        ' FormattingEnabled lets the item text be formatted when it is displayed.
        CMB_VALIDAT_FL.FormattingEnabled = True
        ' DataSource, DisplayMember and ValueMember are all set before the SelectedValue binding
        ' below. Binding SelectedValue while ValueMember is empty fails, because the list then has
        ' no property to compare against.
        CMB_VALIDAT_FL.DataSource = Validat
        ' Descripcio is the property shown for each item.
        CMB_VALIDAT_FL.DisplayMember = "Descripcio"
        ' Valor is the property compared against VALIDAT_FL and written back to it.
        CMB_VALIDAT_FL.ValueMember = "Valor"
        ' VALIDAT_FL has to equal the Valor of one item in the list, in both value and type. If it
        ' matches none, no item is selected.
        CMB_VALIDAT_FL.DataBindings.Add(New Binding("SelectedValue", BS, "VALIDAT_FL", True))


        'Càlculs Cosphi
        Dim Bind_COSPHI_FL As Binding
        ' COSPHI_FL is shown with six decimals, so 0.95 is shown as 0.950000.
        Bind_COSPHI_FL = New Binding("Text", BS, "COSPHI_FL", True)
        Bind_COSPHI_FL.FormatString = "#,##0.000000"
        TXTN_COSPHI_FL.DataBindings.Add(Bind_COSPHI_FL)
        TXTN_COSPHI_FL.TextAlign = HorizontalAlignment.Right


        ' The observations field has no FormatString, so its text is shown as stored.
        TXT_OBSR_FL.DataBindings.Add(New Binding("Text", BS, "OBSR_FL", True))
        ' Observations are limited to 255 typed characters. As with the other limits, values
        ' longer than this loaded from the database are not cut.
        TXT_OBSR_FL.MaxLength = 255

        ' LECT_HASTA_MAX_1_FL to LECT_HASTA_MAX_6_FL are whole-number readings, one per period, in
        ' order.
        Dim Bind_LECT_HASTA_MAX_1_FL As Binding

        Bind_LECT_HASTA_MAX_1_FL = New Binding("Text", BS, "LECT_HASTA_MAX_1_FL", True)
        Bind_LECT_HASTA_MAX_1_FL.FormatString = "#,##0"
        TXTN_LECT_HASTA_MAX_1_FL.DataBindings.Add(Bind_LECT_HASTA_MAX_1_FL)
        TXTN_LECT_HASTA_MAX_1_FL.TextAlign = HorizontalAlignment.Right

        Dim Bind_LECT_HASTA_MAX_2_FL As Binding
        Bind_LECT_HASTA_MAX_2_FL = New Binding("Text", BS, "LECT_HASTA_MAX_2_FL", True)
        Bind_LECT_HASTA_MAX_2_FL.FormatString = "#,##0"
        TXTN_LECT_HASTA_MAX_2_FL.DataBindings.Add(Bind_LECT_HASTA_MAX_2_FL)
        TXTN_LECT_HASTA_MAX_2_FL.TextAlign = HorizontalAlignment.Right

        Dim Bind_LECT_HASTA_MAX_3_FL As Binding
        Bind_LECT_HASTA_MAX_3_FL = New Binding("Text", BS, "LECT_HASTA_MAX_3_FL", True)
        Bind_LECT_HASTA_MAX_3_FL.FormatString = "#,##0"
        TXTN_LECT_HASTA_MAX_3_FL.DataBindings.Add(Bind_LECT_HASTA_MAX_3_FL)
        ' Period 3 of the maximum readings uses the same format as the others.
        TXTN_LECT_HASTA_MAX_3_FL.TextAlign = HorizontalAlignment.Right

        Dim Bind_LECT_HASTA_MAX_4_FL As Binding
        Bind_LECT_HASTA_MAX_4_FL = New Binding("Text", BS, "LECT_HASTA_MAX_4_FL", True)
        Bind_LECT_HASTA_MAX_4_FL.FormatString = "#,##0"
        TXTN_LECT_HASTA_MAX_4_FL.DataBindings.Add(Bind_LECT_HASTA_MAX_4_FL)
        TXTN_LECT_HASTA_MAX_4_FL.TextAlign = HorizontalAlignment.Right

        Dim Bind_LECT_HASTA_MAX_5_FL As Binding
        Bind_LECT_HASTA_MAX_5_FL = New Binding("Text", BS, "LECT_HASTA_MAX_5_FL", True)
        Bind_LECT_HASTA_MAX_5_FL.FormatString = "#,##0"
        TXTN_LECT_HASTA_MAX_5_FL.DataBindings.Add(Bind_LECT_HASTA_MAX_5_FL)
        TXTN_LECT_HASTA_MAX_5_FL.TextAlign = HorizontalAlignment.Right

        Dim Bind_LECT_HASTA_MAX_6_FL As Binding
        Bind_LECT_HASTA_MAX_6_FL = New Binding("Text", BS, "LECT_HASTA_MAX_6_FL", True)
        Bind_LECT_HASTA_MAX_6_FL.FormatString = "#,##0"
        TXTN_LECT_HASTA_MAX_6_FL.DataBindings.Add(Bind_LECT_HASTA_MAX_6_FL)
        ' Period 6 ends the maximum readings.
        TXTN_LECT_HASTA_MAX_6_FL.TextAlign = HorizontalAlignment.Right

        ' Active readings come in pairs for each period: the DESDE value, then the HASTA value,
        ' both without decimals.
        Dim Bind_LECT_DESDE_ACTIVA_P1_FL As Binding
        Bind_LECT_DESDE_ACTIVA_P1_FL = New Binding("Text", BS, "LECT_DESDE_ACTIVA_P1_FL", True)
        Bind_LECT_DESDE_ACTIVA_P1_FL.FormatString = "#,##0"
        TXTN_LECT_DESDE_ACTIVA_P1_FL.DataBindings.Add(Bind_LECT_DESDE_ACTIVA_P1_FL)
        TXTN_LECT_DESDE_ACTIVA_P1_FL.TextAlign = HorizontalAlignment.Right

        Dim Bind_LECT_HASTA_ACTIVA_P1_FL As Binding
        Bind_LECT_HASTA_ACTIVA_P1_FL = New Binding("Text", BS, "LECT_HASTA_ACTIVA_P1_FL", True)
        Bind_LECT_HASTA_ACTIVA_P1_FL.FormatString = "#,##0"
        TXTN_LECT_HASTA_ACTIVA_P1_FL.DataBindings.Add(Bind_LECT_HASTA_ACTIVA_P1_FL)
        ' The HASTA reading of period 1 is formatted like its DESDE reading, so the two are easy
        ' to compare.
        TXTN_LECT_HASTA_ACTIVA_P1_FL.TextAlign = HorizontalAlignment.Right


        Dim Bind_LECT_DESDE_ACTIVA_P2_FL As Binding
        Bind_LECT_DESDE_ACTIVA_P2_FL = New Binding("Text", BS, "LECT_DESDE_ACTIVA_P2_FL", True)
        Bind_LECT_DESDE_ACTIVA_P2_FL.FormatString = "#,##0"
        TXTN_LECT_DESDE_ACTIVA_P2_FL.DataBindings.Add(Bind_LECT_DESDE_ACTIVA_P2_FL)
        TXTN_LECT_DESDE_ACTIVA_P2_FL.TextAlign = HorizontalAlignment.Right


        Dim Bind_LECT_HASTA_ACTIVA_P2_FL As Binding
        Bind_LECT_HASTA_ACTIVA_P2_FL = New Binding("Text", BS, "LECT_HASTA_ACTIVA_P2_FL", True)
        Bind_LECT_HASTA_ACTIVA_P2_FL.FormatString = "#,##0"
        TXTN_LECT_HASTA_ACTIVA_P2_FL.DataBindings.Add(Bind_LECT_HASTA_ACTIVA_P2_FL)
        TXTN_LECT_HASTA_ACTIVA_P2_FL.TextAlign = HorizontalAlignment.Right


        Dim Bind_LECT_DESDE_ACTIVA_P3_FL As Binding
        Bind_LECT_DESDE_ACTIVA_P3_FL = New Binding("Text", BS, "LECT_DESDE_ACTIVA_P3_FL", True)
        Bind_LECT_DESDE_ACTIVA_P3_FL.FormatString = "#,##0"
        TXTN_LECT_DESDE_ACTIVA_P3_FL.DataBindings.Add(Bind_LECT_DESDE_ACTIVA_P3_FL)
        ' The period 3 pair follows the same layout as periods 1 and 2.
        TXTN_LECT_DESDE_ACTIVA_P3_FL.TextAlign = HorizontalAlignment.Right

        Dim Bind_LECT_HASTA_ACTIVA_P3_FL As Binding
        Bind_LECT_HASTA_ACTIVA_P3_FL = New Binding("Text", BS, "LECT_HASTA_ACTIVA_P3_FL", True)
        Bind_LECT_HASTA_ACTIVA_P3_FL.FormatString = "#,##0"
        TXTN_LECT_HASTA_ACTIVA_P3_FL.DataBindings.Add(Bind_LECT_HASTA_ACTIVA_P3_FL)
        TXTN_LECT_HASTA_ACTIVA_P3_FL.TextAlign = HorizontalAlignment.Right

        Dim Bind_LECT_DESDE_ACTIVA_P4_FL As Binding
        Bind_LECT_DESDE_ACTIVA_P4_FL = New Binding("Text", BS, "LECT_DESDE_ACTIVA_P4_FL", True)
        Bind_LECT_DESDE_ACTIVA_P4_FL.FormatString = "#,##0"
        TXTN_LECT_DESDE_ACTIVA_P4_FL.DataBindings.Add(Bind_LECT_DESDE_ACTIVA_P4_FL)
        TXTN_LECT_DESDE_ACTIVA_P4_FL.TextAlign = HorizontalAlignment.Right

        Dim Bind_LECT_HASTA_ACTIVA_P4_FL As Binding
        Bind_LECT_HASTA_ACTIVA_P4_FL = New Binding("Text", BS, "LECT_HASTA_ACTIVA_P4_FL", True)
        Bind_LECT_HASTA_ACTIVA_P4_FL.FormatString = "#,##0"
        TXTN_LECT_HASTA_ACTIVA_P4_FL.DataBindings.Add(Bind_LECT_HASTA_ACTIVA_P4_FL)
        TXTN_LECT_HASTA_ACTIVA_P4_FL.TextAlign = HorizontalAlignment.Right

        Dim Bind_LECT_DESDE_ACTIVA_P5_FL As Binding
        Bind_LECT_DESDE_ACTIVA_P5_FL = New Binding("Text", BS, "LECT_DESDE_ACTIVA_P5_FL", True)
        Bind_LECT_DESDE_ACTIVA_P5_FL.FormatString = "#,##0"
        TXTN_LECT_DESDE_ACTIVA_P5_FL.DataBindings.Add(Bind_LECT_DESDE_ACTIVA_P5_FL)
        ' The period 5 pair is bound in the same order as the earlier periods.
        TXTN_LECT_DESDE_ACTIVA_P5_FL.TextAlign = HorizontalAlignment.Right

        Dim Bind_LECT_HASTA_ACTIVA_P5_FL As Binding
        Bind_LECT_HASTA_ACTIVA_P5_FL = New Binding("Text", BS, "LECT_HASTA_ACTIVA_P5_FL", True)
        Bind_LECT_HASTA_ACTIVA_P5_FL.FormatString = "#,##0"
        TXTN_LECT_HASTA_ACTIVA_P5_FL.DataBindings.Add(Bind_LECT_HASTA_ACTIVA_P5_FL)
        TXTN_LECT_HASTA_ACTIVA_P5_FL.TextAlign = HorizontalAlignment.Right

        Dim Bind_LECT_DESDE_ACTIVA_P6_FL As Binding
        Bind_LECT_DESDE_ACTIVA_P6_FL = New Binding("Text", BS, "LECT_DESDE_ACTIVA_P6_FL", True)
        Bind_LECT_DESDE_ACTIVA_P6_FL.FormatString = "#,##0"
        TXTN_LECT_DESDE_ACTIVA_P6_FL.DataBindings.Add(Bind_LECT_DESDE_ACTIVA_P6_FL)
        TXTN_LECT_DESDE_ACTIVA_P6_FL.TextAlign = HorizontalAlignment.Right

        Dim Bind_LECT_HASTA_ACTIVA_P6_FL As Binding
        Bind_LECT_HASTA_ACTIVA_P6_FL = New Binding("Text", BS, "LECT_HASTA_ACTIVA_P6_FL", True)
        Bind_LECT_HASTA_ACTIVA_P6_FL.FormatString = "#,##0"
        TXTN_LECT_HASTA_ACTIVA_P6_FL.DataBindings.Add(Bind_LECT_HASTA_ACTIVA_P6_FL)
        ' The HASTA reading of period 6 ends the per-period active readings.
        TXTN_LECT_HASTA_ACTIVA_P6_FL.TextAlign = HorizontalAlignment.Right

        Dim Bind_LECT_DESDE_TOT_REACTIVA_FL As Binding
        Bind_LECT_DESDE_TOT_REACTIVA_FL = New Binding("Text", BS, "LECT_DESDE_TOT_REACTIVA_FL", True)
        Bind_LECT_DESDE_TOT_REACTIVA_FL.FormatString = "#,##0"
        TXTN_LECT_DESDE_TOT_REACTIVA_FL.DataBindings.Add(Bind_LECT_DESDE_TOT_REACTIVA_FL)
        ' The reactive total readings start and end the same way as the active pairs.
        TXTN_LECT_DESDE_TOT_REACTIVA_FL.TextAlign = HorizontalAlignment.Right


        Dim Bind_LECT_HASTA_TOT_REACTIVA_FL As Binding
        Bind_LECT_HASTA_TOT_REACTIVA_FL = New Binding("Text", BS, "LECT_HASTA_TOT_REACTIVA_FL", True)
        Bind_LECT_HASTA_TOT_REACTIVA_FL.FormatString = "#,##0"
        TXTN_LECT_HASTA_TOT_REACTIVA_FL.DataBindings.Add(Bind_LECT_HASTA_TOT_REACTIVA_FL)
        TXTN_LECT_HASTA_TOT_REACTIVA_FL.TextAlign = HorizontalAlignment.Right

        Dim Bind_REACTIVA_FACTURAR1_FL As Binding
        Bind_REACTIVA_FACTURAR1_FL = New Binding("Text", BS, "REACTIVA_FACTURAR1_FL", True)
        Bind_REACTIVA_FACTURAR1_FL.FormatString = "#,##0"
        TXTN_REACTIVA_FACTURAR1_FL.DataBindings.Add(Bind_REACTIVA_FACTURAR1_FL)
        ' Reactive energy to bill for periods 1 to 3 is shown without decimals, so 812.7 is shown
        ' as 813.
        TXTN_REACTIVA_FACTURAR1_FL.TextAlign = HorizontalAlignment.Right

        Dim Bind_REACTIVA_FACTURAR2_FL As Binding
        Bind_REACTIVA_FACTURAR2_FL = New Binding("Text", BS, "REACTIVA_FACTURAR2_FL", True)
        Bind_REACTIVA_FACTURAR2_FL.FormatString = "#,##0"
        TXTN_REACTIVA_FACTURAR2_FL.DataBindings.Add(Bind_REACTIVA_FACTURAR2_FL)
        TXTN_REACTIVA_FACTURAR2_FL.TextAlign = HorizontalAlignment.Right

        Dim Bind_REACTIVA_FACTURAR3_FL As Binding
        Bind_REACTIVA_FACTURAR3_FL = New Binding("Text", BS, "REACTIVA_FACTURAR3_FL", True)
        Bind_REACTIVA_FACTURAR3_FL.FormatString = "#,##0"
        TXTN_REACTIVA_FACTURAR3_FL.DataBindings.Add(Bind_REACTIVA_FACTURAR3_FL)
        TXTN_REACTIVA_FACTURAR3_FL.TextAlign = HorizontalAlignment.Right

        Dim Bind_LECT_DESDE_TOT_ACTIVA_FL As Binding
        Bind_LECT_DESDE_TOT_ACTIVA_FL = New Binding("Text", BS, "LECT_DESDE_TOT_ACTIVA_FL", True)
        Bind_LECT_DESDE_TOT_ACTIVA_FL.FormatString = "#,##0"
        TXTN_LECT_DESDE_TOT_ACTIVA_FL.DataBindings.Add(Bind_LECT_DESDE_TOT_ACTIVA_FL)
        ' The active total readings form a DESDE and HASTA pair like the per-period ones.
        TXTN_LECT_DESDE_TOT_ACTIVA_FL.TextAlign = HorizontalAlignment.Right

        Dim Bind_LECT_HASTA_TOT_ACTIVA_FL As Binding
        Bind_LECT_HASTA_TOT_ACTIVA_FL = New Binding("Text", BS, "LECT_HASTA_TOT_ACTIVA_FL", True)
        Bind_LECT_HASTA_TOT_ACTIVA_FL.FormatString = "#,##0"
        TXTN_LECT_HASTA_TOT_ACTIVA_FL.DataBindings.Add(Bind_LECT_HASTA_TOT_ACTIVA_FL)
        ' The HASTA active total reading is the last binding before the policy fields.
        TXTN_LECT_HASTA_TOT_ACTIVA_FL.TextAlign = HorizontalAlignment.Right


        ' These three fields are filled once, from the code shown in TXT_C_CUPS_FL, so the Fill
        ' and the binding above must run first. They are not refreshed if BS moves to another row
        ' or the code is edited.
        NTXT_NOM_PO.Text = M_Polisses.Nom_Polissa(TXT_C_CUPS_FL.Text)
        ' The address lookup reads the same CUPS text as the name lookup above it.
        NTXT_ADREÇA_PO.Text = M_Polisses.Adreça_Polissa(TXT_C_CUPS_FL.Text)
        ' The contract type lookup also uses the CUPS text as it stood when the form was built.
        NTXT_CONTRACTE_BT_MT_PO.Text = M_Polisses.Polissa_BT_MT(TXT_C_CUPS_FL.Text)


        Dim Bind_POT_DEMANDADA1_FL As Binding
        Bind_POT_DEMANDADA1_FL = New Binding("Text", BS, "POT_DEMANDADA1_FL", True)
        ' Demanded power is shown without decimals, while contracted and billed power keep three.
        ' For example, 12.345 shows as 12.
        Bind_POT_DEMANDADA1_FL.FormatString = "#,##0"
        ' Demanded power for periods 1 to 3 is all shown as whole numbers.
        TXTN_POT_DEMANDADA1_FL.DataBindings.Add(Bind_POT_DEMANDADA1_FL)
        TXTN_POT_DEMANDADA1_FL.TextAlign = HorizontalAlignment.Right


        Dim Bind_POT_DEMANDADA2_FL As Binding
        Bind_POT_DEMANDADA2_FL = New Binding("Text", BS, "POT_DEMANDADA2_FL", True)
        Bind_POT_DEMANDADA2_FL.FormatString = "#,##0"
        TXTN_POT_DEMANDADA2_FL.DataBindings.Add(Bind_POT_DEMANDADA2_FL)
        TXTN_POT_DEMANDADA2_FL.TextAlign = HorizontalAlignment.Right

        Dim Bind_POT_DEMANDADA3_FL As Binding
        Bind_POT_DEMANDADA3_FL = New Binding("Text", BS, "POT_DEMANDADA3_FL", True)
        Bind_POT_DEMANDADA3_FL.FormatString = "#,##0"
        TXTN_POT_DEMANDADA3_FL.DataBindings.Add(Bind_POT_DEMANDADA3_FL)
        ' Period 3 ends the demanded powers bound here.
        TXTN_POT_DEMANDADA3_FL.TextAlign = HorizontalAlignment.Right

        Dim Bind_PREU_MIG_KW_FL As Binding
        Bind_PREU_MIG_KW_FL = New Binding("Text", BS, "PREU_MIG_KW_FL", True)
        ' This pattern has no group separator. So 1234.5 shows as 1234.500000 here, while the
        ' other prices show 1,234.500000.
        Bind_PREU_MIG_KW_FL.FormatString = "0.000000"
        ' Like the other prices, it is shown with six decimals.
        TXTN_PREU_MIG_KW_FL.DataBindings.Add(Bind_PREU_MIG_KW_FL)
        TXTN_PREU_MIG_KW_FL.TextAlign = HorizontalAlignment.Right

        Dim Bind_LECT_DESDE_REACTIVA_P1_FL As Binding
        Bind_LECT_DESDE_REACTIVA_P1_FL = New Binding("Text", BS, "LECT_DESDE_REACTIVA_P1_FL", True)
        Bind_LECT_DESDE_REACTIVA_P1_FL.FormatString = "#,##0"
        TXTN_LECT_DESDE_REACTIVA_P1_FL.DataBindings.Add(Bind_LECT_DESDE_REACTIVA_P1_FL)
        ' Reactive readings by period come in DESDE and HASTA pairs, laid out like the active
        ' pairs.
        TXTN_LECT_DESDE_REACTIVA_P1_FL.TextAlign = HorizontalAlignment.Right


        Dim Bind_LECT_HASTA_REACTIVA_P1_FL As Binding
        Bind_LECT_HASTA_REACTIVA_P1_FL = New Binding("Text", BS, "LECT_HASTA_REACTIVA_P1_FL", True)
        Bind_LECT_HASTA_REACTIVA_P1_FL.FormatString = "#,##0"
        TXTN_LECT_HASTA_REACTIVA_P1_FL.DataBindings.Add(Bind_LECT_HASTA_REACTIVA_P1_FL)
        TXTN_LECT_HASTA_REACTIVA_P1_FL.TextAlign = HorizontalAlignment.Right


        Dim Bind_LECT_DESDE_REACTIVA_P2_FL As Binding
        Bind_LECT_DESDE_REACTIVA_P2_FL = New Binding("Text", BS, "LECT_DESDE_REACTIVA_P2_FL", True)
        Bind_LECT_DESDE_REACTIVA_P2_FL.FormatString = "#,##0"
        TXTN_LECT_DESDE_REACTIVA_P2_FL.DataBindings.Add(Bind_LECT_DESDE_REACTIVA_P2_FL)
        TXTN_LECT_DESDE_REACTIVA_P2_FL.TextAlign = HorizontalAlignment.Right


        Dim Bind_LECT_HASTA_REACTIVA_P2_FL As Binding
        Bind_LECT_HASTA_REACTIVA_P2_FL = New Binding("Text", BS, "LECT_HASTA_REACTIVA_P2_FL", True)
        Bind_LECT_HASTA_REACTIVA_P2_FL.FormatString = "#,##0"
        TXTN_LECT_HASTA_REACTIVA_P2_FL.DataBindings.Add(Bind_LECT_HASTA_REACTIVA_P2_FL)
        ' The period 2 pair uses the same whole-number format.
        TXTN_LECT_HASTA_REACTIVA_P2_FL.TextAlign = HorizontalAlignment.Right


        Dim Bind_LECT_DESDE_REACTIVA_P3_FL As Binding
        Bind_LECT_DESDE_REACTIVA_P3_FL = New Binding("Text", BS, "LECT_DESDE_REACTIVA_P3_FL", True)
        Bind_LECT_DESDE_REACTIVA_P3_FL.FormatString = "#,##0"
        TXTN_LECT_DESDE_REACTIVA_P3_FL.DataBindings.Add(Bind_LECT_DESDE_REACTIVA_P3_FL)
        TXTN_LECT_DESDE_REACTIVA_P3_FL.TextAlign = HorizontalAlignment.Right


        Dim Bind_LECT_HASTA_REACTIVA_P3_FL As Binding
        Bind_LECT_HASTA_REACTIVA_P3_FL = New Binding("Text", BS, "LECT_HASTA_REACTIVA_P3_FL", True)
        Bind_LECT_HASTA_REACTIVA_P3_FL.FormatString = "#,##0"
        TXTN_LECT_HASTA_REACTIVA_P3_FL.DataBindings.Add(Bind_LECT_HASTA_REACTIVA_P3_FL)
        TXTN_LECT_HASTA_REACTIVA_P3_FL.TextAlign = HorizontalAlignment.Right


        Dim Bind_LECT_DESDE_REACTIVA_P4_FL As Binding
        Bind_LECT_DESDE_REACTIVA_P4_FL = New Binding("Text", BS, "LECT_DESDE_REACTIVA_P4_FL", True)
        Bind_LECT_DESDE_REACTIVA_P4_FL.FormatString = "#,##0"
        TXTN_LECT_DESDE_REACTIVA_P4_FL.DataBindings.Add(Bind_LECT_DESDE_REACTIVA_P4_FL)
        ' The period 4 pair is formatted like the periods before it.
        TXTN_LECT_DESDE_REACTIVA_P4_FL.TextAlign = HorizontalAlignment.Right


        Dim Bind_LECT_HASTA_REACTIVA_P4_FL As Binding
        Bind_LECT_HASTA_REACTIVA_P4_FL = New Binding("Text", BS, "LECT_HASTA_REACTIVA_P4_FL", True)
        Bind_LECT_HASTA_REACTIVA_P4_FL.FormatString = "#,##0"
        TXTN_LECT_HASTA_REACTIVA_P4_FL.DataBindings.Add(Bind_LECT_HASTA_REACTIVA_P4_FL)
        TXTN_LECT_HASTA_REACTIVA_P4_FL.TextAlign = HorizontalAlignment.Right


        Dim Bind_LECT_DESDE_REACTIVA_P5_FL As Binding
        Bind_LECT_DESDE_REACTIVA_P5_FL = New Binding("Text", BS, "LECT_DESDE_REACTIVA_P5_FL", True)
        Bind_LECT_DESDE_REACTIVA_P5_FL.FormatString = "#,##0"
        TXTN_LECT_DESDE_REACTIVA_P5_FL.DataBindings.Add(Bind_LECT_DESDE_REACTIVA_P5_FL)
        TXTN_LECT_DESDE_REACTIVA_P5_FL.TextAlign = HorizontalAlignment.Right


        Dim Bind_LECT_HASTA_REACTIVA_P5_FL As Binding
        Bind_LECT_HASTA_REACTIVA_P5_FL = New Binding("Text", BS, "LECT_HASTA_REACTIVA_P5_FL", True)
        Bind_LECT_HASTA_REACTIVA_P5_FL.FormatString = "#,##0"
        TXTN_LECT_HASTA_REACTIVA_P5_FL.DataBindings.Add(Bind_LECT_HASTA_REACTIVA_P5_FL)
        ' The period 5 pair follows the same pattern.
        TXTN_LECT_HASTA_REACTIVA_P5_FL.TextAlign = HorizontalAlignment.Right


        Dim Bind_LECT_DESDE_REACTIVA_P6_FL As Binding
        Bind_LECT_DESDE_REACTIVA_P6_FL = New Binding("Text", BS, "LECT_DESDE_REACTIVA_P6_FL", True)
        Bind_LECT_DESDE_REACTIVA_P6_FL.FormatString = "#,##0"
        TXTN_LECT_DESDE_REACTIVA_P6_FL.DataBindings.Add(Bind_LECT_DESDE_REACTIVA_P6_FL)
        TXTN_LECT_DESDE_REACTIVA_P6_FL.TextAlign = HorizontalAlignment.Right


        Dim Bind_LECT_HASTA_REACTIVA_P6_FL As Binding
        Bind_LECT_HASTA_REACTIVA_P6_FL = New Binding("Text", BS, "LECT_HASTA_REACTIVA_P6_FL", True)
        Bind_LECT_HASTA_REACTIVA_P6_FL.FormatString = "#,##0"
        TXTN_LECT_HASTA_REACTIVA_P6_FL.DataBindings.Add(Bind_LECT_HASTA_REACTIVA_P6_FL)
        ' The HASTA reactive reading of period 6 ends the per-period pairs.
        TXTN_LECT_HASTA_REACTIVA_P6_FL.TextAlign = HorizontalAlignment.Right


        'Darrers camps de taules


        Dim Bind_POT_CONTRACTADA4_FL As Binding
        ' Contracted power for periods 4 to 6 keeps three decimals, matching periods 1 to 3.
        Bind_POT_CONTRACTADA4_FL = New Binding("Text", BS, "POT_CONTRACTADA4_FL", True)
        Bind_POT_CONTRACTADA4_FL.FormatString = "#,##0.000"
        TXTN_POT_CONTRACTADA4_FL.DataBindings.Add(Bind_POT_CONTRACTADA4_FL)
        TXTN_POT_CONTRACTADA4_FL.TextAlign = HorizontalAlignment.Right

        Dim Bind_POT_CONTRACTADA5_FL As Binding
        Bind_POT_CONTRACTADA5_FL = New Binding("Text", BS, "POT_CONTRACTADA5_FL", True)
        Bind_POT_CONTRACTADA5_FL.FormatString = "#,##0.000"
        TXTN_POT_CONTRACTADA5_FL.DataBindings.Add(Bind_POT_CONTRACTADA5_FL)
        TXTN_POT_CONTRACTADA5_FL.TextAlign = HorizontalAlignment.Right

        Dim Bind_POT_CONTRACTADA6_FL As Binding
        Bind_POT_CONTRACTADA6_FL = New Binding("Text", BS, "POT_CONTRACTADA6_FL", True)
        Bind_POT_CONTRACTADA6_FL.FormatString = "#,##0.000"
        TXTN_POT_CONTRACTADA6_FL.DataBindings.Add(Bind_POT_CONTRACTADA6_FL)
        ' Period 6 ends the contracted powers.
        TXTN_POT_CONTRACTADA6_FL.TextAlign = HorizontalAlignment.Right

        Dim Bind_POT_FACTURADA4_FL As Binding
        Bind_POT_FACTURADA4_FL = New Binding("Text", BS, "POT_FACTURADA4_FL", True)
        Bind_POT_FACTURADA4_FL.FormatString = "#,##0.000"
        TXTN_POT_FACTURADA4_FL.DataBindings.Add(Bind_POT_FACTURADA4_FL)
        ' Billed power for periods 4 to 6 uses the same three-decimal format as periods 1 to 3.
        TXTN_POT_FACTURADA4_FL.TextAlign = HorizontalAlignment.Right

        Dim Bind_POT_FACTURADA5_FL As Binding
        Bind_POT_FACTURADA5_FL = New Binding("Text", BS, "POT_FACTURADA5_FL", True)
        Bind_POT_FACTURADA5_FL.FormatString = "#,##0.000"
        TXTN_POT_FACTURADA5_FL.DataBindings.Add(Bind_POT_FACTURADA5_FL)
        TXTN_POT_FACTURADA5_FL.TextAlign = HorizontalAlignment.Right

        Dim Bind_POT_FACTURADA6_FL As Binding
        Bind_POT_FACTURADA6_FL = New Binding("Text", BS, "POT_FACTURADA6_FL", True)
        Bind_POT_FACTURADA6_FL.FormatString = "#,##0.000"
        TXTN_POT_FACTURADA6_FL.DataBindings.Add(Bind_POT_FACTURADA6_FL)
        ' Period 6 ends the billed powers.
        TXTN_POT_FACTURADA6_FL.TextAlign = HorizontalAlignment.Right

        Dim Bind_COST_EXCES_POTENCIA_FL As Binding
        Bind_COST_EXCES_POTENCIA_FL = New Binding("Text", BS, "COST_EXCES_POTENCIA_FL", True)
        Bind_COST_EXCES_POTENCIA_FL.FormatString = "#,##0.00"
        TXTN_COST_EXCES_POTENCIA_FL.DataBindings.Add(Bind_COST_EXCES_POTENCIA_FL)
        ' The excess power cost is formatted like the other costs, so 45.678 is shown as 45.68.
        TXTN_COST_EXCES_POTENCIA_FL.TextAlign = HorizontalAlignment.Right


        Dim Bind_REACTIVA_FACTURAR4_FL As Binding
        Bind_REACTIVA_FACTURAR4_FL = New Binding("Text", BS, "REACTIVA_FACTURAR4_FL", True)
        ' Periods 4 to 6 of reactive energy to bill are shown with two decimals, while periods 1
        ' to 3 are shown with none.
        Bind_REACTIVA_FACTURAR4_FL.FormatString = "#,##0.00"
        TXTN_REACTIVA_FACTURAR4_FL.DataBindings.Add(Bind_REACTIVA_FACTURAR4_FL)
        ' With two decimals, 812.7 is shown as 812.70 here, while a period 1 to 3 field shows it
        ' as 813.
        TXTN_REACTIVA_FACTURAR4_FL.TextAlign = HorizontalAlignment.Right

        Dim Bind_REACTIVA_FACTURAR5_FL As Binding
        Bind_REACTIVA_FACTURAR5_FL = New Binding("Text", BS, "REACTIVA_FACTURAR5_FL", True)
        Bind_REACTIVA_FACTURAR5_FL.FormatString = "#,##0.00"
        TXTN_REACTIVA_FACTURAR5_FL.DataBindings.Add(Bind_REACTIVA_FACTURAR5_FL)
        ' Period 5 uses the same two-decimal format as period 4.
        TXTN_REACTIVA_FACTURAR5_FL.TextAlign = HorizontalAlignment.Right

        Dim Bind_REACTIVA_FACTURAR6_FL As Binding
        Bind_REACTIVA_FACTURAR6_FL = New Binding("Text", BS, "REACTIVA_FACTURAR6_FL", True)
        Bind_REACTIVA_FACTURAR6_FL.FormatString = "#,##0.00"
        TXTN_REACTIVA_FACTURAR6_FL.DataBindings.Add(Bind_REACTIVA_FACTURAR6_FL)
        ' Period 6 is the last binding. Nothing below depends on its order.
        TXTN_REACTIVA_FACTURAR6_FL.TextAlign = HorizontalAlignment.Right

    End Sub


End Class
