' Stands in for Microsoft Excel's interop (Microsoft.Office.Interop.Excel): Worksheet and PageSetup,
' over an NPOI sheet.
Imports NPOI.SS.UserModel
Imports NPOI.SS.Util
Imports XlRange = Microsoft.Office.Interop.Excel.Range

Namespace Microsoft.Office.Interop.Excel

    Public Class Worksheet

        Friend ReadOnly Llibre As Workbook
        Friend ReadOnly Full As ISheet

        Friend Sub New(Llibre As Workbook, Full As ISheet)
            Me.Llibre = Llibre
            Me.Full = Full
        End Sub

        ''' <summary>
        ''' Read-only in this stub, while Excel's Worksheet.Name can also be set.
        ''' </summary>
        Public ReadOnly Property Name As String
            Get
                Return Full.SheetName
            End Get
        End Property

        ' Every cell of the sheet.
        Public ReadOnly Property Cells As XlRange
            Get
                Return New XlRange(Me, 1, 1, MaxFiles, MaxColumnes, False)
            End Get
        End Property

        ' Every column of the sheet: Columns(n) is column n.
        Public ReadOnly Property Columns As XlRange
            Get
                Return New XlRange(Me, 1, 1, MaxFiles, MaxColumnes, True)
            End Get
        End Property

        ' An address such as "A1", "B2:D5" or "3:3" (whole rows).
        Public ReadOnly Property Range(Cell1 As Object) As XlRange
            Get
                ' Only an A1-style address is read here; a defined name, which Excel's Range also
                ' accepts, is not looked up.
                Dim A As CellRangeAddress = CellRangeAddress.ValueOf(CStr(Cell1))
                Return New XlRange(Me, If(A.FirstRow < 0, 1, A.FirstRow + 1), If(A.FirstColumn < 0, 1, A.FirstColumn + 1),
                                   If(A.LastRow < 0, MaxFiles, A.LastRow + 1), If(A.LastColumn < 0, MaxColumnes, A.LastColumn + 1), False)
            End Get
        End Property

        Public ReadOnly Property PageSetup As PageSetup
            Get
                Return New PageSetup(Full)
            End Get
        End Property

        Friend ReadOnly Property MaxFiles As Integer
            Get
                Return Llibre.Llibre.SpreadsheetVersion.MaxRows
            End Get
        End Property

        Friend ReadOnly Property MaxColumnes As Integer
            Get
                Return Llibre.Llibre.SpreadsheetVersion.MaxColumns
            End Get
        End Property

    End Class

    ' Margins in points, as Excel takes them; the file keeps inches.
    Public Class PageSetup

        Private ReadOnly mFull As ISheet

        Friend Sub New(Full As ISheet)
            mFull = Full
        End Sub

        Public WriteOnly Property LeftMargin As Double
            Set(value As Double)
                mFull.SetMargin(MarginType.LeftMargin, value / 72)
            End Set
        End Property

        Public WriteOnly Property RightMargin As Double
            Set(value As Double)
                mFull.SetMargin(MarginType.RightMargin, value / 72)
            End Set
        End Property

        Public WriteOnly Property TopMargin As Double
            Set(value As Double)
                mFull.SetMargin(MarginType.TopMargin, value / 72)
            End Set
        End Property

        Public WriteOnly Property BottomMargin As Double
            Set(value As Double)
                mFull.SetMargin(MarginType.BottomMargin, value / 72)
            End Set
        End Property

        Public WriteOnly Property HeaderMargin As Double
            Set(value As Double)
                mFull.SetMargin(MarginType.HeaderMargin, value / 72)
            End Set
        End Property

        Public WriteOnly Property FooterMargin As Double
            Set(value As Double)
                mFull.SetMargin(MarginType.FooterMargin, value / 72)
            End Set
        End Property

        Public WriteOnly Property Orientation As XlPageOrientation
            Set(value As XlPageOrientation)
                mFull.PrintSetup.Landscape = (value = XlPageOrientation.xlLandscape)
            End Set
        End Property

        ' Excel's paper numbers are the file's.
        Public WriteOnly Property PaperSize As XlPaperSize
            Set(value As XlPaperSize)
                mFull.PrintSetup.PaperSize = CShort(value)
            End Set
        End Property

        Public WriteOnly Property FitToPagesWide As Object
            Set(value As Object)
                mFull.PrintSetup.FitWidth = Pagines(value)
            End Set
        End Property

        Public WriteOnly Property FitToPagesTall As Object
            Set(value As Object)
                mFull.PrintSetup.FitHeight = Pagines(value)
            End Set
        End Property

        Public WriteOnly Property PrintTitleRows As String
            Set(value As String)
                mFull.RepeatingRows = CellRangeAddress.ValueOf(value)
            End Set
        End Property

        ' Header and footer codes (&P page, &F file name) are the file's.
        Public WriteOnly Property CenterFooter As String
            Set(value As String)
                mFull.Footer.Center = value
            End Set
        End Property

        ' False is "as many pages as needed", kept in the file as 0.
        Private Shared Function Pagines(Valor As Object) As Short
            If TypeOf Valor Is Boolean Then Return 0
            Return CShort(Valor)
        End Function

    End Class

End Namespace
