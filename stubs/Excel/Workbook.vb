' Stands in for Microsoft Excel's interop (Microsoft.Office.Interop.Excel): Workbook and Sheets,
' over an NPOI workbook (HSSF for .xls, XSSF for .xlsx).
Imports System.IO
Imports NPOI.SS.UserModel

Namespace Microsoft.Office.Interop.Excel

    Public Class Workbook

        Friend ReadOnly Llibre As IWorkbook
        Private ReadOnly mLlibres As Workbooks
        Private mRuta As String
        ' Styles and fonts made from another by one change, kept so that the same change reuses them.
        Private ReadOnly mEstils As New Dictionary(Of String, ICellStyle)
        Private ReadOnly mFonts As New Dictionary(Of String, IFont)

        Friend Sub New(Llibres As Workbooks, Llibre As IWorkbook, Ruta As String)
            mLlibres = Llibres
            Me.Llibre = Llibre
            mRuta = Ruta
        End Sub

        Public ReadOnly Property Sheets As Sheets
            Get
                Return New Sheets(Me)
            End Get
        End Property

        Public ReadOnly Property Worksheets As Sheets
            Get
                Return New Sheets(Me)
            End Get
        End Property

        ' Saved in the workbook's own format (.xlsx for one made by Add), whatever the name's extension.
        Public Sub SaveAs(Filename As String)
            mRuta = Workbooks.RutaLocal(Filename)
            Save()
        End Sub

        Public Sub Save()
            Using Fitxer As New FileStream(mRuta, FileMode.Create, FileAccess.Write)
                Llibre.Write(Fitxer)
            End Using
        End Sub

        ''' <summary>
        ''' With SaveChanges omitted, this stub closes without saving and never asks, unlike Excel,
        ''' which asks the user whether to save a changed workbook; RouteWorkbook is ignored here.
        ''' </summary>
        Public Sub Close(Optional SaveChanges As Object = Nothing, Optional Filename As Object = Nothing, Optional RouteWorkbook As Object = Nothing)
            If SaveChanges IsNot Nothing AndAlso CBool(SaveChanges) Then
                If Filename IsNot Nothing Then SaveAs(CStr(Filename)) Else Save()
            End If
            mLlibres.Treure(Me)
        End Sub

        Friend Function EstilDerivat(Original As ICellStyle, Clau As String, Canvi As Action(Of ICellStyle)) As ICellStyle
            Dim Nom As String = Original.Index & "|" & Clau
            Dim Estil As ICellStyle = Nothing
            If Not mEstils.TryGetValue(Nom, Estil) Then
                Estil = Llibre.CreateCellStyle()
                Estil.CloneStyleFrom(Original)
                Canvi(Estil)
                mEstils(Nom) = Estil
            End If
            Return Estil
        End Function

        Friend Function FontNegreta(Original As IFont, Negreta As Boolean) As IFont
            Dim Nom As String = Original.Index & "|" & Negreta
            Dim Font As IFont = Nothing
            If Not mFonts.TryGetValue(Nom, Font) Then
                Font = Llibre.CreateFont()
                Font.CloneStyleFrom(Original)
                Font.IsBold = Negreta
                mFonts(Nom) = Font
            End If
            Return Font
        End Function

    End Class

    Public Class Sheets
        Implements IEnumerable

        Private ReadOnly mLlibre As Workbook

        Friend Sub New(Llibre As Workbook)
            mLlibre = Llibre
        End Sub

        ' Index counts from 1, as in Excel.
        Default Public ReadOnly Property Item(Index As Object) As Object
            Get
                ' Only a sheet number is taken here: a sheet name, which Excel's Sheets also
                ' accepts, fails in CInt.
                Return New Worksheet(mLlibre, mLlibre.Llibre.GetSheetAt(CInt(Index) - 1))
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Dim Fulls As New List(Of Worksheet)
            For I As Integer = 0 To mLlibre.Llibre.NumberOfSheets - 1
                Fulls.Add(New Worksheet(mLlibre, mLlibre.Llibre.GetSheetAt(I)))
            Next
            Return Fulls.GetEnumerator()
        End Function

    End Class

End Namespace
