Partial Public Module M_Importar

    ''' <summary>
    ''' The importers release their Excel objects with Marshal.ReleaseComObject. Excel here is the
    ''' managed stand-in (stubs/Excel), which the runtime's Marshal refuses ("Value must be a Com
    ''' object"), so inside this module Marshal is this class: it releases a real COM object and
    ''' leaves the stand-in's objects to the garbage collector.
    ''' </summary>
    Private NotInheritable Class Marshal
        Public Shared Function ReleaseComObject(ByVal o As Object) As Integer
            If Global.System.Runtime.InteropServices.Marshal.IsComObject(o) Then
                Return Global.System.Runtime.InteropServices.Marshal.ReleaseComObject(o)
            End If
            Return 0
        End Function
    End Class

End Module
