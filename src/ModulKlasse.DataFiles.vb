''' <summary>Data file tools and Excel.</summary>
Partial Public Class ModulKlasse

    Public Sub PatFilesVerketten()
        Throw New NotImplementedException
    End Sub

    Public Sub PatFileReduzieren()
        Throw New NotImplementedException
    End Sub

End Class

Partial Public Module NNToolModule
    Public Sub Datenvorverarbeitung()
        Throw New NotImplementedException
    End Sub
End Module

Public Class DataFilterForm
    Inherits Form
End Class

Public Class ExcelViewerForm
    Inherits Form
    Public Sub New(ByVal file As String)
    End Sub
End Class
