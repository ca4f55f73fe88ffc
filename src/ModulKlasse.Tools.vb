''' <summary>Tools.</summary>
Partial Public Class ModulKlasse

    Public Sub Mischpult()
        Throw New NotImplementedException
    End Sub

    Public Sub Optimierung()
        Throw New NotImplementedException
    End Sub

    Public Sub Versuchsplanung()
        Throw New NotImplementedException
    End Sub

    Public Sub CreateBatchFile()
        Throw New NotImplementedException
    End Sub

    Public Sub ShowOptions()
        Throw New NotImplementedException
    End Sub

End Class

Partial Public Module NNToolModule
    ''' <summary>Batch mode: net file, data file, result file. Returns the exit code.</summary>
    Public Function BatchRun(ByVal netfile As String, ByVal datafile As String, ByVal resultfile As String) As Integer
        Throw New NotImplementedException
    End Function
End Module
