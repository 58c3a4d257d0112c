''' <summary>
''' Conté les funcions personalitzades que pot emprar-se amb el generador de consultes.
''' </summary>
Public Class FuncionsEvaluador

    ''' <summary>
    ''' Retorna la data actual.
    ''' </summary>
    Public Today As Date

    ''' <summary>
    ''' Inicialitza la data actual.
    ''' </summary>
    Sub New()
        ' Set only once, so an instance kept past midnight keeps returning the day it was created.
        Today = Date.Today
    End Sub

    ''' <summary>
    ''' Afegeix quantitats de data.
    ''' </summary>
    ''' <param name="interval">Interval temporal.</param>
    ''' <param name="quants">Quantitat a afegir.</param>
    ''' <returns>RETORNA la data resultant.</returns>
    Public Function DateAdd(interval As String, quants As Integer, data As Date) As Date
        Return Microsoft.VisualBasic.DateAdd(interval, quants, data)
    End Function
    ''' <summary>
    ''' Retorna la diferència entre dates.
    ''' </summary>
    ''' <param name="interval">Interval temporal.</param>
    Public Function DateDiff(interval As String, date1 As Date, date2 As Date) As Integer
        ' DateDiff returns Long, and CInt throws OverflowException beyond Integer range, for
        ' example seconds spanning more than 68 years.
        Return CInt(Microsoft.VisualBasic.DateDiff(interval, date1, date2))
    End Function
    ''' <summary>
    ''' Converteix un valor en Date.
    ''' </summary>
    Public Function CFecha(ByVal DATA As Object) As Date
        Return CDate(DATA)
    End Function

    ''' <summary>
    ''' Conversor de data a format SQL.
    ''' </summary>
    ''' <param name="DATA">Valor a convertir.</param>
    ''' <returns>RETORNA una data en format SQL.</returns>
    Public Function DataSQL(ByVal DATA As Date) As String
        ' The month comes first whatever the culture, and the time part is dropped: day 5 of March
        ' becomes 03-05 ahead of the year.
        Return "#" & Format(DATA, "MM-dd-yyyy") & "#"
    End Function

End Class
