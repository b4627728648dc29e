Public Module Utility

    ''' <summary>
    ''' Versione del programma nel formato xx.xx.xx (major.minor.build).
    ''' </summary>
    Public Function GetProjectVersion() As String
        With My.Application.Info.Version
            Return .Major.ToString("D2") & "." & .Minor.ToString("D2") & "." & .Build.ToString("D2")
        End With
    End Function

End Module
