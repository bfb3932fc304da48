Public Module JK_Module_Optima
    Public JK_OPT_Login As CDNBase.Login
    Public JK_OPT_Sesja As CDNBase.AdoSession

    ''' <summary>
    ''' Logs in to Optima through app as "operator;haslo". True on success, else the error goes to
    ''' the status window and the result is False.
    ''' </summary>
    Public Function JK_CDN_Logowanie_OPT(operator_i_haslo As String, firma As Object, app As CDNBase.Application, ByRef login As CDNBase.Login, b As Boolean, ByRef o As Object, b2 As Boolean) As Boolean
        Try
            Dim czesci As String() = (operator_i_haslo & ";").Split(";"c)
            login = app.Login(czesci(0), czesci(1))
            Return True
        Catch ex As Exception
            Form_Status_Dodaj_Opis("#CBłąd logowania do Optimy! " & ex.Message)
            Return False
        End Try
    End Function

    Public Sub Wylogowanie(o As Object, b As Boolean)
        JK_OPT_Sesja = Nothing
        JK_OPT_Login = Nothing
    End Sub
End Module
