Imports OleDb

''' <summary>
''' Reading rules shared by the reading importer (GalriVio.M_Importar) and ConsumsSubs: the previous
''' readings of a meter, the consumption between two readings, and VALIDAT, the state of the
''' reading being worked out ("S" validated, "P" pending). The importer sets VALIDAT to "S" before
''' each reading; ConsumCalculat turns it to "P".
''' </summary>
Public Module M_Importar

    Public VALIDAT As String = "S"

    ''' <summary>
    ''' The meter's latest own-meter reading dated before DATA's day: 12 values, active P1..P6 then
    ''' reactive P1..P6; zeros when there is none.
    ''' </summary>
    Public Function LecturesAnteriors_LECTURACOMPTAEL(ByVal COMPTADOR As String, ByVal DATA As Date) As Double()
        Return LecturesAnteriors("LECTURACOMPTAELLIN", "C_COMPTAEL_LEL", "DATA_LECTURA_LEL", "_LEL", COMPTADOR, DATA)
    End Function

    ''' <summary>
    ''' Same as LecturesAnteriors_LECTURACOMPTAEL, on the company meters' readings (LECTURACUPSLIN).
    ''' </summary>
    Public Function LecturesAnteriors_LECTURACUPS(ByVal COMPTADOR As String, ByVal DATA As Date) As Double()
        Return LecturesAnteriors("LECTURACUPSLIN", "C_CUPS_LL", "DATA_LECTURA_LL", "_LL", COMPTADOR, DATA)
    End Function

    Private Function LecturesAnteriors(ByVal TAULA As String, ByVal CAMP_CODI As String, ByVal CAMP_DATA As String, ByVal SUFIX As String,
                                       ByVal COMPTADOR As String, ByVal DATA As Date) As Double()
        Dim LECTURES(11) As Double
        Dim CAMPS As New List(Of String)
        For Each TIPUS As String In {"LECT_ACTIVA_P", "LECT_REACTIVA_P"}
            For P As Integer = 1 To 6
                CAMPS.Add(TIPUS & P & SUFIX)
            Next
        Next
        Dim CMD As OleDbCommand = BD.CreateCommand
        CMD.CommandText = "SELECT TOP 1 " & String.Join(", ", CAMPS) & " FROM " & TAULA &
            " WHERE " & CAMP_CODI & " = ? AND " & CAMP_DATA & " < ? ORDER BY " & CAMP_DATA & " DESC"
        CMD.Parameters.AddWithValue("COMPTADOR", If(COMPTADOR, ""))
        CMD.Parameters.AddWithValue("DATA", DATA.Date)
        ' The importer calls this inside its open transaction.
        If TR IsNot Nothing Then CMD.Transaction = TR
        Dim RD As OleDbDataReader = CMD.ExecuteReader
        If RD.Read Then
            For i As Integer = 0 To 11
                LECTURES(i) = CDbl(M_Comuns.NN(RD(i), 0))
            Next
        End If
        RD.Close()
        CMD.Dispose()
        Return LECTURES
    End Function

    ''' <summary>
    ''' Consumption of one register between the previous reading and the current one. A current
    ''' reading below the previous one gives a negative consumption and leaves the reading pending
    ''' (VALIDAT = "P") for a person to check.
    ''' </summary>
    Public Function ConsumCalculat(ByVal COMPTADOR As String, ByVal ANTERIOR As Double, ByVal ACTUAL As Double) As Double
        If ACTUAL < ANTERIOR Then VALIDAT = "P"
        Return ACTUAL - ANTERIOR
    End Function

End Module
