Public Class DataRec_Create_Form
    Inherits Form
    Friend TextBox1 As New TextBox
    Public OrigPatFileName As String
    Public ErrorMessage As String
    Public Function CreatePCAPatfile(ByVal file As String) As Boolean
        Throw New NotImplementedException
    End Function
End Class

Public Class DataRec_Application_Form
    Inherits Form
End Class
