Public Module Module_JK_Licencja

    ''' <summary>
    ''' The licence check. No licence exists on this machine, so the program runs as the demo.
    ''' </summary>
    Public ReadOnly Property _Czy_Wersja_Demo As Boolean
        Get
            Return True
        End Get
    End Property
End Module
