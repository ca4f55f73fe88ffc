''' <summary>Data analysis and parameters.</summary>
Partial Public Class ModulKlasse

    Public Sub Analyse()
        Throw New NotImplementedException
    End Sub

    Public Sub ShowAnalyseResults()
        Throw New NotImplementedException
    End Sub

    Public Sub kennungen()
        Throw New NotImplementedException
    End Sub

    Public Sub TotZeitenSetzen()
        Throw New NotImplementedException
    End Sub

    Public Sub CrossCorrelations(ByVal mode As Integer)
        Throw New NotImplementedException
    End Sub

    Public Sub ParameterGlaetten()
        Throw New NotImplementedException
    End Sub

    ''' <summary>The data rows (1-based) that have an empty cell.</summary>
    Public Function LeereZeilen() As List(Of Integer)
        Return New List(Of Integer)
    End Function

    Public Sub DatenUnterbrechungenEntfernen()
        Throw New NotImplementedException
    End Sub

End Class

Public Class AnalyseForm
    Inherits Form
    Friend TabControl1 As New TabControl
End Class
