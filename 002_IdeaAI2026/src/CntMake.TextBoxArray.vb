Option Strict Off
Option Explicit On

Partial Module CntMake
    ''' <summary>
    ''' The order boxes of the selection dialogs (PrnFrm1, PrnFrm2, PrnFrm5, ...) are REMOVEcrlfTextBox
    ''' arrays; they get boxes of that type, so the array handed back keeps its element type.
    ''' </summary>
    Public Sub TextBoxARM(ByRef txtArray() As REMOVEcrlfTextBox, ByVal n As Integer)
        MakeARM(txtArray, n, True)
    End Sub
End Module
