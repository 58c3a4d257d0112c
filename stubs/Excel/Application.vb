' Stands in for Microsoft Excel's interop (Microsoft.Office.Interop.Excel): Application and Workbooks.
' No Excel runs: a workbook is a real .xls/.xlsx file read and written through NPOI.
Imports System.IO
Imports System.Runtime.InteropServices
Imports NPOI.SS.UserModel
Imports NPOI.XSSF.UserModel

Namespace Microsoft.Office.Interop.Excel

    ' CreateObject("Excel.Application") makes this class through its ProgId.
    <ProgId("Excel.Application")>
    Public Class Application

        Private ReadOnly mLlibres As New Workbooks()

        Public Property DisplayAlerts As Boolean = True
        Public Property AlertBeforeOverwriting As Boolean = True
        Public Property PrintCommunication As Boolean = True
        Public Property Visible As Boolean

        Public ReadOnly Property Workbooks As Workbooks
            Get
                Return mLlibres
            End Get
        End Property

        Public ReadOnly Property Application As Application
            Get
                Return Me
            End Get
        End Property

        Public Function InchesToPoints(Inches As Double) As Double
            Return Inches * 72
        End Function

        Public Sub Quit()
            mLlibres.Close()
        End Sub

    End Class

    Public Class Workbooks

        Private ReadOnly mOberts As New List(Of Workbook)

        ' The file is read whole into memory, so it is not held open: the caller may move it at once.
        Public Function Open(Filename As String) As Workbook
            Dim Dades As New MemoryStream(File.ReadAllBytes(RutaLocal(Filename)))
            Return Afegir(New Workbook(Me, WorkbookFactory.Create(Dades), RutaLocal(Filename)))
        End Function

        ' A new workbook has one empty sheet and is kept as .xlsx (Excel's format for a new workbook).
        Public Function Add() As Workbook
            Dim Llibre As New XSSFWorkbook()
            Llibre.CreateSheet("Full1")
            Return Afegir(New Workbook(Me, Llibre, ""))
        End Function

        ' Closes every workbook without saving, as Excel does with its alerts off.
        Public Sub Close()
            For Each Llibre In mOberts.ToArray()
                Llibre.Close()
            Next
        End Sub

        Private Function Afegir(Llibre As Workbook) As Workbook
            mOberts.Add(Llibre)
            Return Llibre
        End Function

        Friend Sub Treure(Llibre As Workbook)
            mOberts.Remove(Llibre)
        End Sub

        ' The callers build paths with "\"; where the system separates folders with "/", so does the path.
        Friend Shared Function RutaLocal(Ruta As String) As String
            If Path.DirectorySeparatorChar = "/"c Then Return Ruta.Replace("\"c, "/"c)
            Return Ruta
        End Function

    End Class

End Namespace
