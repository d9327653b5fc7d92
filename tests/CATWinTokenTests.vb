Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

'All in one class: xunit runs them one after another, on one database (CAT.db beside the tests)
Public Class CATWinTokenTests

    Private Shared Function Field(ByVal login As frmLogin, ByVal name As String) As Object
        ' Reads a private instance field of frmLogin by reflection, for state the form does not
        ' expose.
        Return GetType(frmLogin).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(login)
    End Function

    <Fact>
    Public Sub LoginAtFirstStart()
        ' An empty savedPW marks the first start, when the repeat-password box shows. A saved
        ' value hides it.
        For Each saved As String In {"", "Yes"}
            CATWinToken.My.Settings.savedPW = saved
            Using login As New frmLogin
                login.Show()
                Assert.Equal(saved = "", login.RPW_Txt.Visible)
            End Using
        Next

        'a verification text that can't be saved leaves the first start to be done again
        Dim db As String = IO.Path.GetTempFileName()
        ' Pointing the settings at a file that is not a database makes every statement fail,
        ' including the save of the verification text.
        IO.File.WriteAllText(db, "not a database")
        Dim connection As Object = CATWinToken.My.Settings("DbConnectionString")
        CATWinToken.My.Settings("DbConnectionString") = "Data Source=" & db
        CATWinToken.My.Settings.savedPW = ""
        FirstAccount = "site=mybank&account=alice&sd=12345&vt=my verification"
        'accepts the verification text and the message
        Dim answer As New Timer With {.Interval = 300, .Enabled = True}
        ' Each tick closes the topmost open form with OK. The timer keeps running until it is
        ' disposed after the login.
        AddHandler answer.Tick, Sub() Application.OpenForms(Application.OpenForms.Count - 1).DialogResult = DialogResult.OK
        Dim loggedIn As Boolean
        Using login As New frmLogin
            login.Show()
            login.PW_Txt.Text = "abcd"
            login.RPW_Txt.Text = "abcd"
            ' CheckNewAccount takes vt from the pasted text as the default verification text
            ' before CheckPW tries the first-start login.
            login.CheckNewAccount()
            loggedIn = login.CheckPW()
        End Using
        answer.Dispose()
        ' Settings and FirstAccount are restored before asserting, so a failed assertion does not
        ' leave later tests on the broken database.
        CATWinToken.My.Settings("DbConnectionString") = connection
        IO.File.Delete(db)
        FirstAccount = ""
        Assert.False(loggedIn)
        ' savedPW stays empty, so the next start is again a first start.
        Assert.Equal("", CATWinToken.My.Settings.savedPW)
    End Sub

    <Fact>
    Public Sub CheckPWRefusesShortPassword()
        Using login As New frmLogin
            login.PW_Txt.Text = "abc"
            ' abc has 3 characters, one short of the 4 required.
            Assert.False(login.CheckPW())
            Assert.Equal("Please provide a valid Password. Must be at least 4 characters.", Field(login, "errMess"))
        End Using
    End Sub

    <Fact>
    Public Sub VerificationTextReadsBackOnlyWithItsPassword()
        currPW = "right password"
        Dim vt As New clsVerificationText
        ' Two saves in a row leave only the second text, as the single-row count below checks.
        vt.VerificationText = "first verification text"
        vt.VerificationText = "my verification text"
        Assert.Equal("", vt.ErrorMessage)
        ' A new instance reads back from the database, not from the object that wrote it.
        Assert.Equal("my verification text", New clsVerificationText().VerificationText)

        Dim rows As DataRowCollection = GetTable("SELECT VT FROM VText").Rows
        Assert.Equal(1, rows.Count)
        ' The stored value is Base64 of salt and ciphertext, so the plain word does not appear.
        Assert.DoesNotContain("verification", CStr(rows(0)("VT")))

        currPW = "wrong password"
        Assert.NotEqual("my verification text", New clsVerificationText().VerificationText)
    End Sub

    <Fact>
    Public Sub CheckNewAccountRules()
        Using login As New frmLogin
            FirstAccount = "site=mybank&account=alice"
            ' Refused because the sd value is missing.
            Assert.False(login.CheckNewAccount())
            FirstAccount = "site=mybank&account=al&sd=12345"
            ' al has 2 characters, below the minimum of 3.
            Assert.False(login.CheckNewAccount())
            Assert.Equal("Account name requires at least 3 characters", Field(login, "errMess"))
            FirstAccount = "site=mybank&account=alice&sd=12345&vt=my verification"
            Assert.True(login.CheckNewAccount())
            Assert.Equal("my verification", Field(login, "vtDefaultValue"))
        End Using
        ' FirstAccount is shared module state, so it is cleared for the tests that follow.
        FirstAccount = ""
    End Sub

    <Fact>
    Public Sub MainWindowAddsPastedAccountOnce()
        ' Emptied first so the list holds only the pasted account.
        ExecSQL("DELETE FROM Accounts")
        FirstAccount = "site=mybank&account=alice&sd=12345"
        Using main As New frmMain
            main.Show()
            Assert.Equal({"mybank - alice"}, main.lstAccounts.Items.Cast(Of String)())
        End Using
        Assert.Equal("", FirstAccount)
        Dim rows As DataRowCollection = GetTable("SELECT SD FROM Accounts").Rows
        Assert.Equal(1, rows.Count)
        Assert.Equal("12345", rows(0)("SD"))
    End Sub

    <Fact>
    Public Sub ResetEmptiesBothTables()
        currPW = "pass"
        Dim vt As New clsVerificationText
        vt.VerificationText = "some verification"
        currSiteAccount = New clsSiteAccount With {.Site = "mybank", .Account = "alice", .SD = "12345"}
        currSiteAccount.Save()
        ' A saved password marks set-up as done, the state that Reset undoes.
        CATWinToken.My.Settings.savedPW = "Yes"

        'answers Yes to Reset's question
        Dim answer As New Timer With {.Interval = 300, .Enabled = True}
        AddHandler answer.Tick, Sub()
                                    ' Stopped on the first tick so only Reset's one question gets
                                    ' answered.
                                    answer.Stop()
                                    Application.OpenForms(Application.OpenForms.Count - 1).DialogResult = DialogResult.Yes
                                End Sub
        Using login As New frmLogin
            login.Show()
            login.pbReset.PerformClick()
        End Using

        Assert.Equal("", CATWinToken.My.Settings.savedPW)
        Assert.Equal(0, GetTable("SELECT * FROM Accounts").Rows.Count)
        Assert.Equal(0, GetTable("SELECT * FROM VText").Rows.Count)
    End Sub
End Class
