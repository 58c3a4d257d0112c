' Declares a dockable window, derived from DockContent and implementing IForms and IForms_TT,
' whose numeric text boxes hold per-period reactive readings (P1 to P6) along with contracted
' power, billed power, reactive energy to bill, excess-power cost and average price. Each instance
' owns its own OleDb adapter, DataTable and BindingSource. Construction runs InitializeComponent,
' and disposal releases the designer components before the base form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class F_Consum
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent
    Implements MelviTor.M_Interfaces.IForms, MelviTor.M_Interfaces.IForms_TT

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets any handler declared with Handles on these boxes attach as soon as the field
    ''' is assigned.
    ''' </summary>
    Friend WithEvents TXTN_PREU_MIG_KW_FL As MelviTor.NumericTextBox
    Friend WithEvents TXTN_LECT_HASTA_REACTIVA_P6_FL As MelviTor.NumericTextBox
    Friend WithEvents TXTN_LECT_DESDE_REACTIVA_P6_FL As MelviTor.NumericTextBox
    Friend WithEvents TXTN_LECT_HASTA_REACTIVA_P5_FL As MelviTor.NumericTextBox
    Friend WithEvents TXTN_LECT_DESDE_REACTIVA_P5_FL As MelviTor.NumericTextBox
    Friend WithEvents TXTN_LECT_HASTA_REACTIVA_P4_FL As MelviTor.NumericTextBox
    Friend WithEvents TXTN_LECT_DESDE_REACTIVA_P4_FL As MelviTor.NumericTextBox
    Friend WithEvents TXTN_LECT_HASTA_REACTIVA_P3_FL As MelviTor.NumericTextBox
    Friend WithEvents TXTN_LECT_DESDE_REACTIVA_P3_FL As MelviTor.NumericTextBox
    Friend WithEvents TXTN_LECT_HASTA_REACTIVA_P2_FL As MelviTor.NumericTextBox
    Friend WithEvents TXTN_LECT_DESDE_REACTIVA_P2_FL As MelviTor.NumericTextBox
    Friend WithEvents TXTN_LECT_HASTA_REACTIVA_P1_FL As MelviTor.NumericTextBox
    Friend WithEvents TXTN_LECT_DESDE_REACTIVA_P1_FL As MelviTor.NumericTextBox
    Friend WithEvents TP_MT As System.Windows.Forms.TabPage
    Friend WithEvents TXTN_POT_CONTRACTADA6_FL As MelviTor.NumericTextBox
    Friend WithEvents TXTN_POT_CONTRACTADA5_FL As MelviTor.NumericTextBox
    Friend WithEvents TXTN_POT_CONTRACTADA4_FL As MelviTor.NumericTextBox
    Friend WithEvents TXTN_POT_FACTURADA6_FL As MelviTor.NumericTextBox
    Friend WithEvents TXTN_POT_FACTURADA5_FL As MelviTor.NumericTextBox
    Friend WithEvents TXTN_POT_FACTURADA4_FL As MelviTor.NumericTextBox
    Friend WithEvents TXTN_REACTIVA_FACTURAR6_FL As MelviTor.NumericTextBox
    Friend WithEvents TXTN_REACTIVA_FACTURAR5_FL As MelviTor.NumericTextBox
    Friend WithEvents TXTN_REACTIVA_FACTURAR4_FL As MelviTor.NumericTextBox
    Friend WithEvents TXTN_COST_EXCES_POTENCIA_FL As MelviTor.NumericTextBox
    ''' <summary>
    ''' This is a plain TextBox rather than a NumericTextBox like its neighbours.
    ''' </summary>
    Friend WithEvents NTXT_CONTRACTE_BT_MT_PO As System.Windows.Forms.TextBox

    ''' <summary>
    ''' These are created per form instance, so two open windows never share an adapter, table or
    ''' binding source.
    ''' </summary>
    Dim DA As New OleDb.OleDbDataAdapter
    Dim DT As New DataTable
    Dim BS As New BindingSource
    ''' <summary>
    ''' It stays Nothing unless a caller assigns it, so any use must check for Nothing first.
    ''' </summary>
    Public MyCaller As Form = Nothing


    Dim CalRefrescar As Boolean = False
    Dim Rutina As String
#Region "Interficie"
#End Region

    Public AZ_5333883349634344 As Long

    ''' <summary>
    ''' InitializeComponent must run first, because every control field is Nothing until it does.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar invalida anulada seguro de substituir un formulario
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' When disposing is False the call comes from finalization, so managed components are left
        ' alone, and the Nothing check covers a container that was never created.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base form is disposed in both cases, after the components.
        MyBase.Dispose(disposing)
    End Sub
End Class
