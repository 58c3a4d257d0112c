' Shows the query text held in SQL_Consulta in a read-only box and lets the user close it. On load
' it runs Carregar_Form with the form's tooltip and keeps that tooltip in ControlToolTip. Every
' way of closing goes through Finalitzar, which re-enables the calling form and disposes this one.
Imports System.IO.Path
Imports MelviTor.M_Forms
Imports MelviTor.M_Interfaces
Imports MelviTor.M_Connexio
Imports MelviTor.M_Comuns

Public Class F_SQL
Implements IForms
Implements IForms_TT

    Public AZ_5333883349634344 As Long
    ''' <summary>
    ''' Must be set before the form closes, because Finalitzar reads MyCaller.Name without checking
    ''' for Nothing.
    ''' </summary>
    Public MyCaller As Form = Nothing

    Private Sub F_SQL_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        'ACCIONS AL TANCAR EL FORMULARI
        Finalitzar()
    End Sub

    Private Sub F_SQL_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'INICIALITZACIO DELS CONTROLS DEL FORM
        TXT_SQL.Text = SQL_Consulta

        ' The wait cursor stays up only while Carregar_Form runs, and the default cursor is put
        ' back straight after.
        Cursor = Cursors.WaitCursor
        Carregar_Form(Me, TT)
        ControlToolTip = TT
        Cursor = Cursors.Default
    End Sub

    Public Sub AplicarPermisos() Implements MelviTor.M_Interfaces.IForms.AplicarPermisos
        ' ReadOnly together with Enabled lets the user select and scroll the query but not change
        ' it.
        TXT_SQL.ReadOnly = True
        TXT_SQL.Enabled = True
    End Sub

    Public Sub Finalitzar() Implements MelviTor.M_Interfaces.IForms.Finalitzar
        'Rehabilitem el formulari de captura de dades
        If FormulariObert(MyCaller.Name) Then
            MyCaller.Enabled = True
        End If
        'Alliberem recursos
        Dispose()
    End Sub

    Public Sub Guardar(ByVal Registre As DataRow) Implements MelviTor.M_Interfaces.IForms.Guardar
    End Sub

    Public Sub Refrescar() Implements MelviTor.M_Interfaces.IForms.Refrescar
    End Sub

    Public Property ControlToolTip As ToolTip Implements MelviTor.M_Interfaces.IForms_TT.ControlToolTip

    Private Sub B_Sortir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_Sortir.Click
        'ACCIONS BOTO SORTIR
        Close()
    End Sub

End Class
