''' <summary>
''' DataGridView the designers create with the form's components container.
''' </summary>
Public Class dgvExtended
    Inherits DataGridView

    ' Under Mono (mono/mono#12017) a bound grid adds a list item whenever its current cell lands on the
    ' blank last row, a reload too, takes the new row for finished after its first cell and adds a
    ' second grid row when the item is committed: typing a new row crashes, blank rows appear. Here, as
    ' on .NET, the item is added when the user moves to the blank row or starts typing on it and is
    ' cancelled when left empty, and the grid keeps one row per item with the blank row last.
    Private Shared ReadOnly EnMono As Boolean = Type.GetType("Mono.Runtime") IsNot Nothing
    Private Llista As CurrencyManager
    Private Afegit As Object
    Private PerUsuari, Afegint As Boolean

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        MyClass.New()
        If container IsNot Nothing Then container.Add(Me)
    End Sub

    Private ReadOnly Property Lligat As Boolean
        Get
            Return EnMono AndAlso Not Afegint AndAlso DataSource IsNot Nothing AndAlso Llista IsNot Nothing
        End Get
    End Property

    Protected Overrides Sub OnDataBindingComplete(ByVal e As DataGridViewBindingCompleteEventArgs)
        If EnMono Then
            If Llista IsNot Nothing Then RemoveHandler Llista.ListChanged, AddressOf Llista_ListChanged
            Llista = TryCast(BindingContext(DataSource, DataMember), CurrencyManager)
            If Llista IsNot Nothing Then AddHandler Llista.ListChanged, AddressOf Llista_ListChanged
            Dim Vista As DataView = If(Llista Is Nothing, Nothing, TryCast(If(TryCast(Llista.List, BindingSource)?.List, Llista.List), DataView))
            If Vista IsNot Nothing Then
                RemoveHandler Vista.Table.TableClearing, AddressOf Taula_Buidant
                AddHandler Vista.Table.TableClearing, AddressOf Taula_Buidant
            End If
        End If
        MyBase.OnDataBindingComplete(e)
    End Sub

    ' Runs after the grid's own handler: drops the rows Mono added beyond the list and puts the blank row last.
    Private Sub Llista_ListChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ListChangedEventArgs)
        If e.ListChangedType <> System.ComponentModel.ListChangedType.ItemAdded OrElse DataSource Is Nothing Then Return
        Dim Nova As Boolean = AllowUserToAddRows AndAlso Not Afegint
        If Nova Then AllowUserToAddRows = False
        While Rows.Count > Llista.Count + If(AllowUserToAddRows, 1, 0)
            Rows.RemoveAt(Rows.Count - 1)
        End While
        If Nova Then AllowUserToAddRows = True
    End Sub

    ' Mono's grid fails on the reset of a cleared table while a cell is being edited (a Refrescar after Eliminar) and is
    ' left with the blank row alone: the open edit is cancelled first, before the table is emptied.
    Private Sub Taula_Buidant(ByVal sender As Object, ByVal e As DataTableClearEventArgs)
        If IsCurrentCellInEditMode Then CancelEdit()
    End Sub

    Private Sub AfegirFila()
        Dim Columna As Integer = Math.Max(CurrentCellAddress.X, 0)
        Afegint = True
        Try
            AllowUserToAddRows = False
            Llista.AddNew()
            Afegit = Llista.Current
            AllowUserToAddRows = True
            CurrentCell = Rows(Llista.Position).Cells(Columna)
        Finally
            Afegint = False
        End Try
    End Sub

    Protected Overrides Sub OnUserAddedRow(ByVal e As DataGridViewRowEventArgs)
        If EnMono AndAlso DataSource IsNot Nothing Then
            If PerUsuari AndAlso Lligat Then AfegirFila()
            Return
        End If
        MyBase.OnUserAddedRow(e)
    End Sub

    Public Overrides Function BeginEdit(ByVal selectAll As Boolean) As Boolean
        If Lligat AndAlso CurrentCell IsNot Nothing AndAlso CurrentCell.OwningRow.IsNewRow Then AfegirFila()
        Return MyBase.BeginEdit(selectAll)
    End Function

    Protected Overrides Function SetCurrentCellAddressCore(ByVal columnIndex As Integer, ByVal rowIndex As Integer, ByVal setAnchorCellAddress As Boolean, ByVal validateCurrentCell As Boolean, ByVal throughMouseClick As Boolean) As Boolean
        Dim Fila As Integer = If(CurrentCell Is Nothing, -1, CurrentCell.RowIndex)
        If Lligat AndAlso Fila >= 0 AndAlso Fila < Rows.Count AndAlso rowIndex <> Fila Then
            ' Leaving the item added here: cancelled when nothing was typed in it.
            Dim Element As DataRowView = TryCast(Rows(Fila).DataBoundItem, DataRowView)
            If Element IsNot Nothing AndAlso Element Is Afegit AndAlso Element.IsNew Then
                If IsCurrentCellInEditMode AndAlso Not EndEdit() Then Return False
                If Rows(Fila).Cells.Cast(Of DataGridViewCell).All(Function(C) C.Value Is Nothing OrElse IsDBNull(C.Value)) Then
                    Afegint = True
                    Try
                        Llista.CancelCurrentEdit()
                    Finally
                        Afegint = False
                    End Try
                    If rowIndex > Fila Then rowIndex -= 1
                End If
            End If
        End If
        Return MyBase.SetCurrentCellAddressCore(columnIndex, rowIndex, setAnchorCellAddress, validateCurrentCell, throughMouseClick)
    End Function

    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        PerUsuari = True
        Try
            MyBase.OnMouseDown(e)
        Finally
            PerUsuari = False
        End Try
    End Sub

    Protected Overrides Function ProcessDataGridViewKey(ByVal e As KeyEventArgs) As Boolean
        PerUsuari = True
        Try
            Return MyBase.ProcessDataGridViewKey(e)
        Finally
            PerUsuari = False
        End Try
    End Function

End Class
