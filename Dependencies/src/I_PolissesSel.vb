''' <summary>
''' Has one function, which is given a Windows Forms form and gives back a Boolean.
''' </summary>
Public Interface I_PolissesSel
    Function Classe_F_PolissesSel(ByVal Formulari As System.Windows.Forms.Form) As Boolean
End Interface
