''' <summary>
''' Forces a full garbage collection, then waits for pending finalizers.
''' </summary>
Public Module JK_Reduktor_Pamieci
    Public Sub JK_Redukuj_Pamiec()
        GC.Collect()
        GC.WaitForPendingFinalizers()
    End Sub
End Module
