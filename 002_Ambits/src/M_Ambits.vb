' Deletes the AMBITS rows matching a code through a positional parameter, turning Nothing into an
' empty code and returning False instead of raising on any error.
Imports MelviTor

Public Module M_Ambits
    Friend Function Esborrar_Ambit(CODI1 As String) As Boolean
        Dim CMD As OleDb.OleDbCommand
        Try
            CMD = M_Connexio.BD.CreateCommand
            Dim COMANDA = "DELETE * FROM AMBITS WHERE CODI_AM = ?"
            CMD.CommandText = COMANDA
            CMD.Parameters.AddWithValue("@CODI_AM", If(CODI1, ""))
            CMD.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
End Module
