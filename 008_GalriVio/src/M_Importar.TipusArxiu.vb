' Opens the workbook at RUTA_ARXIU and ARXIU in a hidden Excel instance through COM, reads the
' text in cell A1 of the first sheet, and turns it into a file kind: "FACTURA", "LECTURES",
' "FACTURA MT", or an empty string. Excel is closed and its COM objects released on both the
' success and the exception path.
Imports Microsoft.Office.Interop

Partial Public Module M_Importar


    Public Function Quin_Tipus_Arxiu() As String

        '------------------------------------------------------------------------
        ' Quin_Tipus_Arxiu:
        '
        '    Identifica quin tipus d'arxiu contenen els arxius
        '    excel TIPO_ANTIC i TIPO_VELL . Per un costat identifica
        '    la primera cel.la que conte l'arxiu i per l'altra les possibles
        '    denominacions.
        '------------------------------------------------------------------------

        Dim Quin As String          'Contingut de la cela 1(1) del full 1 

        '--------Declaracio de variables per excel------------
        Dim App_Excel As Excel.Application = Nothing
        Dim Full As Excel.Worksheet = Nothing
        Dim Llibre As Excel.Workbook = Nothing
        '-----fin de variables excel------------------------------
        Dim S As String = ""

        Quin = ""

        Try
            App_Excel = CType(CreateObject("Excel.Application"), Excel.Application)
            ' Turning alerts off keeps the unseen instance from stopping on a prompt.
            App_Excel.AlertBeforeOverwriting = False
            App_Excel.DisplayAlerts = False

            ' The folder and the file name are joined with a backslash.
            Llibre = App_Excel.Workbooks.Open(RUTA_ARXIU & "\" & ARXIU)


            Full = CType(Llibre.Sheets(1), Excel.Worksheet)

            ' Trimming lets a padded header such as "EMP " still match.
            Quin = CStr(CType(Full.Cells(1, 1), Excel.Range).Value).Trim

            ' UCase makes the match case-insensitive, so "ruta:" gives "LECTURES".
            Select Case UCase(Quin)
                Case "EMP" 'FACTURES
                    S = "FACTURA"
                Case "RUTA:" 'LECTURES
                    S = "LECTURES"
                Case "SECTOR"
                    S = "FACTURA MT"
                Case Else
                    S = ""

            End Select

            Quin_Tipus_Arxiu = S


        Catch ex As Exception

            ' Any exception leaves the result as it stood, which is empty unless the match already
            ' set it. This cleanup also sets the references to Nothing, so the Finally block's
            ' null checks skip a second close.
            If Llibre IsNot Nothing Then Llibre.Close(Nothing, Nothing, Nothing)
            If App_Excel IsNot Nothing Then
                App_Excel.Workbooks.Close()
                App_Excel.Quit()
            End If
            If Full IsNot Nothing Then Marshal.ReleaseComObject(Full)
            If Llibre IsNot Nothing Then Marshal.ReleaseComObject(Llibre)
            If App_Excel IsNot Nothing Then Marshal.ReleaseComObject(App_Excel)

            Full = Nothing
            Llibre = Nothing
            App_Excel = Nothing
            Quin_Tipus_Arxiu = S

        Finally

            If Llibre IsNot Nothing Then Llibre.Close(Nothing, Nothing, Nothing)
            If App_Excel IsNot Nothing Then
                App_Excel.Workbooks.Close()
                App_Excel.Quit()
            End If
            If Full IsNot Nothing Then Marshal.ReleaseComObject(Full)
            If Llibre IsNot Nothing Then Marshal.ReleaseComObject(Llibre)
            If App_Excel IsNot Nothing Then Marshal.ReleaseComObject(App_Excel)

            Full = Nothing
            Llibre = Nothing
            App_Excel = Nothing
            ' Forcing collection finalizes the Range and Sheets wrappers that were never released
            ' explicitly, so the Excel process can exit.
            GC.Collect()
            GC.WaitForPendingFinalizers()

        End Try

    End Function

End Module
