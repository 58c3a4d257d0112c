Imports MelviTor
Imports Xunit

''' <summary>
''' The date conditions the criteria form (F_Cri_Dinamic) and the sub-meter readings
''' (M_GrupLectures) put into their SQL from two check-box pickers.
''' </summary>
Public Class MelviTorTests

    ' Hores incloses: DataSQL ha de deixar només el dia, amb el mes primer
    Private Shared ReadOnly Desde As New Date(2024, 3, 5, 14, 30, 0)
    Private Shared ReadOnly Fins As New Date(2024, 11, 20, 9, 15, 0)

    Private Shared Function Selector(ByVal Data As Date, ByVal Marcat As Boolean) As DateTimePickerBC
        Dim DT As New DateTimePickerBC With {.ShowCheckBox = True, .Value = Data}
        DT.Checked = Marcat
        Return DT
    End Function

    <Theory>
    <InlineData(False, False, "")>
    <InlineData(False, True, "DATA_LECTURA <= #11-20-2024#")>
    <InlineData(True, False, "DATA_LECTURA >= #03-05-2024#")>
    <InlineData(True, True, "DATA_LECTURA BETWEEN #03-05-2024# AND #11-20-2024#")>
    Public Sub CondicioData_SegonsElsSelectorsMarcats(ByVal Desde_Marcat As Boolean, ByVal Fins_Marcat As Boolean, ByVal Esperat As String)
        Assert.Equal(Esperat, M_Comuns.CONDICIO_DATA("DATA_LECTURA", Selector(Desde, Desde_Marcat), Selector(Fins, Fins_Marcat)))
    End Sub

    <Theory>
    <InlineData(False, False, "")>
    <InlineData(False, True, "INICI <= #11-20-2024#")>
    <InlineData(True, False, "FI >= #03-05-2024#")>
    <InlineData(True, True, "INICI <= #11-20-2024# AND FI >= #03-05-2024#")>
    Public Sub CondicioDataPeriode_EncavalcamentAmbElPeriode(ByVal Desde_Marcat As Boolean, ByVal Fins_Marcat As Boolean, ByVal Esperat As String)
        Assert.Equal(Esperat, M_Comuns.CONDICIO_DATA_PERIODE("INICI", "FI", Selector(Desde, Desde_Marcat), Selector(Fins, Fins_Marcat)))
    End Sub

    ' Les cerques en una graella lligada a una taula salten les cel·les nul·les i la línia en blanc de fila nova.
    <Fact>
    Public Sub CercaAGraella_SaltaNulsIFilaNova()
        Dim DT As New DataTable
        DT.Columns.Add("CODI", GetType(Integer))
        DT.Columns.Add("NOM", GetType(String))
        DT.Rows.Add(DBNull.Value, DBNull.Value)
        DT.Rows.Add(1, "Un")
        Using Formulari As New Form, G As New DataGridView With {.DataSource = DT}
            Formulari.Controls.Add(G)
            Formulari.Show()
            Assert.Equal(1, M_Class.FindStringValue(G, "NOM", "Un").Index)
            Assert.Equal(1, M_Class.FindIntegerValue(G, "CODI", 1).Index)
            Assert.Null(M_Class.FindIntegerValue(G, "CODI", 0))
        End Using
    End Sub

    ' Posicio en una graella buida (sense línia de fila nova) la deixa sense cel·la actual.
    <Fact>
    Public Sub Posicio_GraellaBuida()
        Using Formulari As New Form, G As New DataGridView With {.AllowUserToAddRows = False}
            G.Columns.Add("CODI", "Codi")
            Formulari.Controls.Add(G)
            Formulari.Show()
            M_Forms.Posicio(G, 2)
            Assert.Null(G.CurrentCell)
        End Using
    End Sub

End Class
