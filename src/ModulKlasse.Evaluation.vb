''' <summary>Net evaluation.</summary>
Partial Public Class ModulKlasse

    Public Sub ProgValidationset(ByVal file As String)
        Throw New NotImplementedException
    End Sub

    Public Sub Ausreisser()
        Throw New NotImplementedException
    End Sub

    Public Sub Einflussanalyse()
        Throw New NotImplementedException
    End Sub

    Public Sub Einflussplot()
        Throw New NotImplementedException
    End Sub

    Public Sub InputOptimieren()
        Throw New NotImplementedException
    End Sub

End Class

Partial Public Module NNToolModule
    Public Sub AutoDoku()
        Throw New NotImplementedException
    End Sub
End Module
