''' <summary>Net training, forecasts and net files.</summary>
Partial Public Class ModulKlasse

    Public Sub LernParameterSetzen()
        Throw New NotImplementedException
    End Sub

    Public Sub StartLernen()
        Throw New NotImplementedException
    End Sub

    Public Sub ProgLernTestSet()
        Throw New NotImplementedException
    End Sub

    Public Sub NetzSpeichernUnter(ByVal name As String)
        Throw New NotImplementedException
    End Sub

    Public Sub NetzLaden()
        Throw New NotImplementedException
    End Sub

End Class
