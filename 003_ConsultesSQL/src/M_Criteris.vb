Imports MelviTor.M_Comuns
Imports MelviTor.M_Connexio

''' <summary>
''' The suffix lists of the query being run and the fixed criterion of a criteria form, read by
''' F_Cri_Dinamic when it builds the WHERE/AND/HAVING text.
''' </summary>
Public Module M_Criteris

    Public Function GenerarSufixes_X() As String
        Return Sufixes_X
    End Function

    Public Function GenerarSufixes_V() As String
        Return Sufixes_V
    End Function

    Public Function GenerarSufixes_Having() As String
        Return Sufixes_Having
    End Function

    Public Function GenerarSufixes_Instr_Having() As String
        Return Sufixes_Instr_Having
    End Function

    ''' <summary>
    ''' The condition FORM_CRITERIS.CRITERI_FQ always added for the form, without WHERE/AND, or "".
    ''' </summary>
    Public Function SQLFixFormCriteris(ByVal FORMULARI_CRITERIS As String) As String
        Dim CM As OleDb.OleDbCommand
        Dim Valor As Object

        CM = BD.CreateCommand
        CM.CommandText = "SELECT CRITERI_FQ FROM FORM_CRITERIS WHERE CODI_FQ = ?"
        CM.Parameters.AddWithValue("@CODI_FQ", If(FORMULARI_CRITERIS, ""))
        If TR IsNot Nothing Then CM.Transaction = TR
        Valor = CM.ExecuteScalar()
        CM.Dispose()

        Return Trim(CStr(NN(Valor, "")))
    End Function

End Module
