' Stands in for Microsoft Excel's interop (Microsoft.Office.Interop.Excel): Range, Font, Interior and
' Border, over the cells of an NPOI sheet. A range of whole rows, columns or the whole sheet reaches as
' far as the sheet's used rows and columns.
Imports NPOI.SS.UserModel

Namespace Microsoft.Office.Interop.Excel

    Public Class Range

        Friend ReadOnly Full As Worksheet
        ' First and last row and column, counted from 1.
        Private ReadOnly mFila1, mCol1, mFila2, mCol2 As Integer
        ' Made by Worksheet.Columns: Item(n) is then the n-th column.
        Private ReadOnly mEsColumnes As Boolean

        Friend Sub New(Full As Worksheet, Fila1 As Integer, Col1 As Integer, Fila2 As Integer, Col2 As Integer, EsColumnes As Boolean)
            Me.Full = Full
            mFila1 = Fila1 : mCol1 = Col1 : mFila2 = Fila2 : mCol2 = Col2
            mEsColumnes = EsColumnes
        End Sub

        ' Item(row, column) is a cell counted from the range's first one; Item(n) the n-th cell along its
        ' rows, or the n-th column of Columns. Setting it writes the cell's value.
        Default Public Property Item(RowIndex As Object, Optional ColumnIndex As Object = Nothing) As Object
            Get
                Dim Fila, Col As Integer
                If ColumnIndex IsNot Nothing Then
                    Fila = mFila1 + CInt(RowIndex) - 1 : Col = mCol1 + CInt(ColumnIndex) - 1
                ElseIf mEsColumnes Then
                    Col = mCol1 + CInt(RowIndex) - 1
                    Return New Range(Full, mFila1, Col, mFila2, Col, False)
                Else
                    Dim Amplada As Integer = mCol2 - mCol1 + 1
                    Fila = mFila1 + (CInt(RowIndex) - 1) \ Amplada : Col = mCol1 + (CInt(RowIndex) - 1) Mod Amplada
                End If
                Return New Range(Full, Fila, Col, Fila, Col, False)
            End Get
            Set(value As Object)
                CType(Item(RowIndex, ColumnIndex), Range).EscriureValor(value)
            End Set
        End Property

        ' The value of the range's first cell: Nothing when empty, Double, String, Boolean, Date for a
        ' cell shown as a date, an error number for an error; a formula gives its last result.
        Public ReadOnly Property Value As Object
            Get
                Dim Cel As ICell = Cella(False)
                If Cel Is Nothing Then Return Nothing
                Return ValorDe(Cel, Cel.CellType)
            End Get
        End Property

        Private Shared Function ValorDe(Cel As ICell, Tipus As CellType) As Object
            Select Case Tipus
                Case CellType.Numeric
                    If DateUtil.IsCellDateFormatted(Cel) Then Return Cel.DateCellValue.Value
                    Return Cel.NumericCellValue
                Case CellType.String
                    Return Cel.StringCellValue
                Case CellType.Boolean
                    Return Cel.BooleanCellValue
                Case CellType.Formula
                    Return ValorDe(Cel, Cel.CachedFormulaResultType)
                Case CellType.Error
                    ' Excel's CVErr: 2000 + the file's error code (#NULL! 0, #DIV/0! 7, #VALUE! 15 ...).
                    Return &H800A07D0 + Cel.ErrorCellValue
            End Select
            Return Nothing
        End Function

        ' Like Excel, a date gets a date format unless the cell already shows dates; Nothing or DBNull
        ' empties the cell; any other value must be a number.
        Private Sub EscriureValor(Valor As Object)
            Dim Cel As ICell = Cella(True)
            If Valor Is Nothing OrElse TypeOf Valor Is DBNull Then
                Cel.SetBlank()
            ElseIf TypeOf Valor Is String OrElse TypeOf Valor Is Char Then
                Cel.SetCellValue(CStr(Valor))
            ElseIf TypeOf Valor Is Boolean Then
                Cel.SetCellValue(CBool(Valor))
            ElseIf TypeOf Valor Is Date Then
                Cel.SetCellValue(CDate(Valor))
                If Not DateUtil.IsCellDateFormatted(Cel) Then
                    ' Built-in formats 14 (short date) and 22 (short date and time).
                    Dim Format As Short = If(CDate(Valor).TimeOfDay = TimeSpan.Zero, 14S, 22S)
                    CanviarEstil("format" & Format, Sub(E) E.DataFormat = Format)
                End If
            Else
                Cel.SetCellValue(CDbl(Valor))
            End If
        End Sub

        Private Function Cella(Crear As Boolean) As ICell
            Dim Fila As IRow = Full.Full.GetRow(mFila1 - 1)
            If Fila Is Nothing Then
                If Not Crear Then Return Nothing
                Fila = Full.Full.CreateRow(mFila1 - 1)
            End If
            Dim Cel As ICell = Fila.GetCell(mCol1 - 1)
            If Cel Is Nothing AndAlso Crear Then Cel = Fila.CreateCell(mCol1 - 1)
            Return Cel
        End Function

        ' First row, first column, last row, last column (from 1); whole rows and columns stop at the
        ' sheet's last used ones.
        Friend Function Area() As Integer()
            Dim UltimaFila As Integer = mFila2, UltimaCol As Integer = mCol2
            If mFila2 = Full.MaxFiles Then UltimaFila = If(Full.Full.PhysicalNumberOfRows = 0, 0, Full.Full.LastRowNum + 1)
            If mCol2 = Full.MaxColumnes Then
                UltimaCol = 0
                For F As Integer = Full.Full.FirstRowNum To Full.Full.LastRowNum
                    Dim Fila As IRow = Full.Full.GetRow(F)
                    If Fila IsNot Nothing Then UltimaCol = Math.Max(UltimaCol, CInt(Fila.LastCellNum))
                Next
            End If
            Return {mFila1, mCol1, UltimaFila, UltimaCol}
        End Function

        ' The area's cells, made where missing.
        Friend Iterator Function Celles() As IEnumerable(Of ICell)
            Dim A As Integer() = Area()
            For F As Integer = A(0) To A(2)
                Dim Fila As IRow = If(Full.Full.GetRow(F - 1), Full.Full.CreateRow(F - 1))
                For C As Integer = A(1) To A(3)
                    Yield If(Fila.GetCell(C - 1), Fila.CreateCell(C - 1))
                Next
            Next
        End Function

        ' Gives every cell of the area its style changed by Canvi (Clau names the change).
        Friend Sub CanviarEstil(Clau As String, Canvi As Action(Of ICellStyle))
            For Each Cel As ICell In Celles()
                Cel.CellStyle = Full.Llibre.EstilDerivat(Cel.CellStyle, Clau, Canvi)
            Next
        End Sub

        Public ReadOnly Property Font As Font
            Get
                Return New Font(Me)
            End Get
        End Property

        Public ReadOnly Property Interior As Interior
            Get
                Return New Interior(Me)
            End Get
        End Property

        Public ReadOnly Property Borders(Index As XlBordersIndex) As Border
            Get
                Return New Border(Me, Index)
            End Get
        End Property

        Public WriteOnly Property HorizontalAlignment As Integer
            Set(value As Integer)
                Dim Alineacio As HorizontalAlignment
                Select Case value
                    Case 1 : Alineacio = NPOI.SS.UserModel.HorizontalAlignment.General     ' xlGeneral
                    Case -4131 : Alineacio = NPOI.SS.UserModel.HorizontalAlignment.Left    ' xlLeft
                    Case -4108 : Alineacio = NPOI.SS.UserModel.HorizontalAlignment.Center  ' xlCenter
                    Case -4152 : Alineacio = NPOI.SS.UserModel.HorizontalAlignment.Right   ' xlRight
                    Case Else : Throw New ArgumentException("HorizontalAlignment " & value)
                End Select
                CanviarEstil("alineacio" & value, Sub(E) E.Alignment = Alineacio)
            End Set
        End Property

        Public WriteOnly Property VerticalAlignment As Integer
            Set(value As Integer)
                Dim Alineacio As VerticalAlignment
                Select Case value
                    Case -4160 : Alineacio = NPOI.SS.UserModel.VerticalAlignment.Top        ' xlTop
                    Case -4108 : Alineacio = NPOI.SS.UserModel.VerticalAlignment.Center     ' xlCenter
                    Case -4107 : Alineacio = NPOI.SS.UserModel.VerticalAlignment.Bottom     ' xlBottom
                    Case Else : Throw New ArgumentException("VerticalAlignment " & value)
                End Select
                CanviarEstil("vertical" & value, Sub(E) E.VerticalAlignment = Alineacio)
            End Set
        End Property

        Public WriteOnly Property WrapText As Boolean
            Set(value As Boolean)
                CanviarEstil("ajustar" & value, Sub(E) E.WrapText = value)
            End Set
        End Property

        ' In characters, as Excel counts; the file keeps 1/256 of a character.
        Public WriteOnly Property ColumnWidth As Double
            Set(value As Double)
                Dim A As Integer() = Area()
                For C As Integer = A(1) To A(3)
                    Full.Full.SetColumnWidth(C - 1, CInt(value * 256))
                Next
            End Set
        End Property

        ' Widens each column of the area to its longest content.
        Public Sub AutoFit()
            Dim A As Integer() = Area()
            For C As Integer = A(1) To A(3)
                Full.Full.AutoSizeColumn(C - 1)
            Next
        End Sub

        ' Excel's ColorIndex: xlColorIndexAutomatic, or 1..56 of the palette (the file's 8..63).
        Friend Shared Function IndexColor(Valor As Integer) As Short
            If Valor = -4105 Then Return IndexedColors.Automatic.Index
            If Valor >= 1 AndAlso Valor <= 56 Then Return CShort(Valor + 7)
            Throw New ArgumentException("ColorIndex " & Valor)
        End Function

        ' Excel's TintAndShade: 0 leaves the colour as it is.
        Friend Shared Sub SenseTo(Valor As Double)
            If Valor <> 0 Then Throw New NotSupportedException("TintAndShade " & Valor)
        End Sub

    End Class

    Public Class Font

        Private ReadOnly mRang As Range

        Friend Sub New(Rang As Range)
            mRang = Rang
        End Sub

        Public WriteOnly Property Bold As Boolean
            Set(value As Boolean)
                Dim Llibre As Workbook = mRang.Full.Llibre
                mRang.CanviarEstil("negreta" & value, Sub(E) E.SetFont(Llibre.FontNegreta(E.GetFont(Llibre.Llibre), value)))
            End Set
        End Property

    End Class

    Public Class Interior

        Private ReadOnly mRang As Range

        Friend Sub New(Rang As Range)
            mRang = Rang
        End Sub

        ' Excel's patterns 1..18 (xlPatternSolid .. xlPatternGray8) are the file's; xlPatternNone.
        Public WriteOnly Property Pattern As Integer
            Set(value As Integer)
                If value <> -4142 AndAlso (value < 1 OrElse value > 18) Then Throw New ArgumentException("Pattern " & value)
                mRang.CanviarEstil("trama" & value, Sub(E) E.FillPattern = If(value = -4142, FillPattern.NoFill, CType(value, FillPattern)))
            End Set
        End Property

        Public WriteOnly Property PatternColorIndex As Integer
            Set(value As Integer)
                Dim Color As Short = Range.IndexColor(value)
                mRang.CanviarEstil("colortrama" & value, Sub(E) E.FillForegroundColor = Color)
            End Set
        End Property

        ' The cell's colour (behind the pattern) from the theme: xlThemeColorDark1 is Background 1
        ' (white), xlThemeColorLight1 Text 1 (black).
        Public WriteOnly Property ThemeColor As Integer
            Set(value As Integer)
                Dim Color As Short
                Select Case value
                    Case 1 : Color = IndexedColors.White.Index
                    Case 2 : Color = IndexedColors.Black.Index
                    Case Else : Throw New NotSupportedException("ThemeColor " & value)
                End Select
                mRang.CanviarEstil("tema" & value, Sub(E)
                                                       If E.FillPattern = FillPattern.SolidForeground Then E.FillForegroundColor = Color Else E.FillBackgroundColor = Color
                                                   End Sub)
            End Set
        End Property

        Public WriteOnly Property TintAndShade As Double
            Set(value As Double)
                Range.SenseTo(value)
            End Set
        End Property

        Public WriteOnly Property PatternTintAndShade As Double
            Set(value As Double)
                Range.SenseTo(value)
            End Set
        End Property

    End Class

    ' One border of a range: an edge of the area, the lines inside it, or a diagonal of each cell.
    Public Class Border

        Private ReadOnly mRang As Range
        Private ReadOnly mIndex As XlBordersIndex

        ' Excel's line style and weight of each file border style (xlContinuous 1, xlDot -4118, xlDash
        ' -4115, xlDashDot 4, xlDashDotDot 5, xlSlantDashDot 13, xlDouble -4119; xlHairline 1, xlThin 2,
        ' xlMedium -4138, xlThick 4).
        Private Shared ReadOnly Vores As (Estil As BorderStyle, Linia As Integer, Gruix As Integer)() = {
            (BorderStyle.Thin, 1, 2), (BorderStyle.Hair, 1, 1), (BorderStyle.Medium, 1, -4138), (BorderStyle.Thick, 1, 4),
            (BorderStyle.Dotted, -4118, 2), (BorderStyle.Dashed, -4115, 2), (BorderStyle.MediumDashed, -4115, -4138),
            (BorderStyle.DashDot, 4, 2), (BorderStyle.MediumDashDot, 4, -4138), (BorderStyle.DashDotDot, 5, 2),
            (BorderStyle.MediumDashDotDot, 5, -4138), (BorderStyle.SlantedDashDot, 13, -4138), (BorderStyle.Double, -4119, 4)}

        Friend Sub New(Rang As Range, Index As XlBordersIndex)
            mRang = Rang
            mIndex = Index
        End Sub

        Public WriteOnly Property LineStyle As Integer
            Set(value As Integer)
                Aplicar("linia" & value, Sub(E, Costat) PosarVora(E, Costat, NouEstil(LlegirVora(E, Costat), value, Nothing)))
            End Set
        End Property

        Public WriteOnly Property Weight As Integer
            Set(value As Integer)
                Aplicar("gruix" & value, Sub(E, Costat) PosarVora(E, Costat, NouEstil(LlegirVora(E, Costat), Nothing, value)))
            End Set
        End Property

        Public WriteOnly Property ColorIndex As Integer
            Set(value As Integer)
                Dim Color As Short = Range.IndexColor(value)
                Aplicar("color" & value, Sub(E, Costat)
                                             Select Case Costat
                                                 Case XlBordersIndex.xlEdgeLeft : E.LeftBorderColor = Color
                                                 Case XlBordersIndex.xlEdgeTop : E.TopBorderColor = Color
                                                 Case XlBordersIndex.xlEdgeBottom : E.BottomBorderColor = Color
                                                 Case XlBordersIndex.xlEdgeRight : E.RightBorderColor = Color
                                                 Case Else : E.BorderDiagonalColor = Color
                                             End Select
                                         End Sub)
            End Set
        End Property

        Public WriteOnly Property TintAndShade As Double
            Set(value As Double)
                Range.SenseTo(value)
            End Set
        End Property

        ' The style a line gets when its Excel line style or weight (the one not Nothing) changes; a
        ' weight the line style has not in the file takes the line style's usual one.
        Private Shared Function NouEstil(Actual As BorderStyle, Linia As Integer?, Gruix As Integer?) As BorderStyle
            Dim Ara As Integer = Array.FindIndex(Vores, Function(V) V.Estil = Actual)
            Dim L As Integer = If(Linia, If(Ara < 0, 1, Vores(Ara).Linia))
            Dim G As Integer = If(Gruix, If(Ara < 0, 2, Vores(Ara).Gruix))
            If L = -4142 Then Return BorderStyle.None
            Dim Nou As Integer = Array.FindIndex(Vores, Function(V) V.Linia = L AndAlso V.Gruix = G)
            If Nou < 0 Then Nou = Array.FindIndex(Vores, Function(V) V.Linia = L)
            If Nou < 0 Then Throw New ArgumentException("LineStyle " & L)
            Return Vores(Nou).Estil
        End Function

        ' The cell sides this border is on, for a cell at Fila, Col of the area A.
        Private Function Costats(Fila As Integer, Col As Integer, A As Integer()) As List(Of XlBordersIndex)
            Dim Llista As New List(Of XlBordersIndex)
            Select Case mIndex
                Case XlBordersIndex.xlDiagonalDown, XlBordersIndex.xlDiagonalUp : Llista.Add(mIndex)
                Case XlBordersIndex.xlEdgeLeft : If Col = A(1) Then Llista.Add(mIndex)
                Case XlBordersIndex.xlEdgeTop : If Fila = A(0) Then Llista.Add(mIndex)
                Case XlBordersIndex.xlEdgeBottom : If Fila = A(2) Then Llista.Add(mIndex)
                Case XlBordersIndex.xlEdgeRight : If Col = A(3) Then Llista.Add(mIndex)
                Case XlBordersIndex.xlInsideVertical
                    If Col > A(1) Then Llista.Add(XlBordersIndex.xlEdgeLeft)
                    If Col < A(3) Then Llista.Add(XlBordersIndex.xlEdgeRight)
                Case XlBordersIndex.xlInsideHorizontal
                    If Fila > A(0) Then Llista.Add(XlBordersIndex.xlEdgeTop)
                    If Fila < A(2) Then Llista.Add(XlBordersIndex.xlEdgeBottom)
            End Select
            Return Llista
        End Function

        Private Sub Aplicar(Clau As String, Canvi As Action(Of ICellStyle, XlBordersIndex))
            Dim A As Integer() = mRang.Area()
            For Each Cel As ICell In mRang.Celles()
                Dim Llista As List(Of XlBordersIndex) = Costats(Cel.RowIndex + 1, Cel.ColumnIndex + 1, A)
                If Llista.Count = 0 Then Continue For
                Cel.CellStyle = mRang.Full.Llibre.EstilDerivat(Cel.CellStyle, Clau & "|" & String.Join(",", Llista),
                                                             Sub(E) Llista.ForEach(Sub(Costat) Canvi(E, Costat)))
            Next
        End Sub

        Private Shared Function Diagonal(Costat As XlBordersIndex) As Integer
            Return If(Costat = XlBordersIndex.xlDiagonalDown, BorderDiagonal.Backward, BorderDiagonal.Forward)
        End Function

        Private Shared Function LlegirVora(E As ICellStyle, Costat As XlBordersIndex) As BorderStyle
            Select Case Costat
                Case XlBordersIndex.xlEdgeLeft : Return E.BorderLeft
                Case XlBordersIndex.xlEdgeTop : Return E.BorderTop
                Case XlBordersIndex.xlEdgeBottom : Return E.BorderBottom
                Case XlBordersIndex.xlEdgeRight : Return E.BorderRight
            End Select
            Return If((E.BorderDiagonal And Diagonal(Costat)) <> 0, E.BorderDiagonalLineStyle, BorderStyle.None)
        End Function

        Private Shared Sub PosarVora(E As ICellStyle, Costat As XlBordersIndex, Estil As BorderStyle)
            Select Case Costat
                Case XlBordersIndex.xlEdgeLeft : E.BorderLeft = Estil
                Case XlBordersIndex.xlEdgeTop : E.BorderTop = Estil
                Case XlBordersIndex.xlEdgeBottom : E.BorderBottom = Estil
                Case XlBordersIndex.xlEdgeRight : E.BorderRight = Estil
                Case Else
                    If Estil = BorderStyle.None Then
                        E.BorderDiagonal = CType(E.BorderDiagonal And Not Diagonal(Costat), BorderDiagonal)
                    Else
                        E.BorderDiagonal = CType(E.BorderDiagonal Or Diagonal(Costat), BorderDiagonal)
                        E.BorderDiagonalLineStyle = Estil
                    End If
            End Select
        End Sub

    End Class

End Namespace
