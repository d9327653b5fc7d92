Imports System.Collections.Specialized
Imports System.Web


Public Class frmMain

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'the Account string pasted at login (Email deployment) is added once
        If FirstAccount.Length > 0 Then
            ' Parses text like site=mybank&account=alice&sd=12345 into its three values. A missing
            ' key leaves that field Nothing.
            Dim nvc As NameValueCollection = HttpUtility.ParseQueryString(FirstAccount)
            currSiteAccount = New clsSiteAccount()
            currSiteAccount.Site = nvc("site")
            currSiteAccount.Account = nvc("account")
            currSiteAccount.SD = nvc("sd")
            currSiteAccount.Save()
            ' Cleared after saving so a later load of the window does not insert the account
            ' again.
            FirstAccount = ""
        End If

        For Each row As DataRow In GetTable("SELECT Site, Account FROM Accounts").Rows
            ' Each row shows as Site - Account, e.g. mybank - alice.
            lstAccounts.Items.Add(row("Site") & " - " & row("Account"))
        Next
    End Sub
End Class
