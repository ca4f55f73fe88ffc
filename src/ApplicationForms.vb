Public Class UserModuleApplicationForm
    Inherits Form
    Public Sub UMLoad(ByVal file As String)
    End Sub
End Class

Public Class MultiNetApplicationForm
    Inherits Form
    Public Sub MNALoad(ByVal file As String)
    End Sub
End Class

Public Class OnLineApplicationForm
    Inherits Form
    Public Sub OLALoad(ByVal file As String)
    End Sub
End Class

Public Class ClosedLoopSimulationForm
    Inherits Form
End Class
