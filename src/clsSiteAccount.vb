Public Class clsSiteAccount
    Public Site As String = ""
    Public Account As String = ""
    Public SD As String = ""

    'Adds the account to the Accounts table
    Public Sub Save()
        ExecSQL("INSERT INTO Accounts (Site, Account, SD) VALUES (@p0, @p1, @p2)", Site, Account, SD)
    End Sub
End Class
