''' <summary>
''' The F_Inst form as the lookup forms see it: they write the chosen value into its bound row (BS).
''' </summary>
Public Interface I_Inst
    Property BS As System.Windows.Forms.BindingSource
    Function Classe_F_Inst(ByVal Formulari As System.Windows.Forms.Form) As Boolean
End Interface
