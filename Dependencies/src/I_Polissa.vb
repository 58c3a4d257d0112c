''' <summary>
''' The F_Polissa form as the lookup forms see it: they write the chosen value into its bound row (BS).
''' </summary>
Public Interface I_Polissa
    Property BS As System.Windows.Forms.BindingSource
    Function Classe_F_Polissa(ByVal Formulari As System.Windows.Forms.Form) As Boolean
End Interface
