Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports System.Collections.Specialized
Imports System.Web


''' <summary>
''' Gates entry to the main form behind a password prompt with a limit on tries. On the first run,
''' when no marker is stored in settings, the user must retype the password and choose a
''' verification text of at least 10 characters, which is handed to clsVerificationText; the marker
''' is then saved. On later runs the stored text is shown instead, and the user confirms they
''' recognise it. An optional new-account string in query-string form is checked before the password
''' and kept in the shared FirstAccount value. Reset clears the marker and deletes every Accounts
''' and VText row.
''' </summary>
Public Class frmLogin
    Dim errMess As String = ""
    Dim firstTime As Boolean = False

    ''' <summary>
    ''' Incremented on each CheckPW call; with MaxTries of 3, the fourth click finds 3 &gt; 2 and
    ''' closes the form.
    ''' </summary>
    Dim totalTries As Integer = 0
    ''' <summary>
    ''' Taken from the optional "vt" key of the new-account string and used to prefill the
    ''' verification-text prompt.
    ''' </summary>
    Dim vtDefaultValue As String = ""

    Private Sub Exit_PB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Exit_PB.Click
        Me.Close()
    End Sub

    Private Sub OK_PB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_PB.Click
        errMess = ""
        If totalTries > MaxTries - 1 Then
            MsgBox("You have tried to enter a password more then " & MaxTries & " times. The application will now close.")
            Me.Close()
            Exit Sub
        End If

        FirstAccount = txtNewAccount.Text


        ' An empty field skips validation. A failing string is blanked so it is not used, but the
        ' login still goes on.
        If FirstAccount.Length > 0 Then
            If Not CheckNewAccount() Then
                MsgBox("Invalid New Account string. The Account will not be added")
                FirstAccount = ""
            End If
        End If


        ' CheckPW hides this form and shows it again on failure, so only a success opens the main
        ' form and closes this one.
        If CheckPW() = True Then
            frmMain.Show()
            Me.Close()
        Else
            If errMess.Length > 0 Then
                MsgBox(errMess)
            End If
        End If
    End Sub

    Public Function CheckNewAccount() As Boolean
        Try
            ' For example, "site=x&account=abc&sd=1" yields three keys. A missing key gives
            ' Nothing, whose Length throws, and the Catch turns that into False.
            Dim nvc As NameValueCollection = System.Web.HttpUtility.ParseQueryString(FirstAccount)
            If nvc("site").Length = 0 Then
                errMess = "Missing site value"
                Return False
            End If
            If nvc("account").Length = 0 Then
                errMess = "Missing site account"
                Return False
            End If
            If nvc("account").Length < 3 Then
                errMess = "Account name requires at least 3 characters"
                Return False
            End If
            If nvc("sd").Length = 0 Then
                errMess = "Missing site sd"
                Return False
            End If
            ' The "vt" key is optional, so Nothing is tested before Length is read.
            If Not String.IsNullOrEmpty(nvc("vt")) Then
                If nvc("vt").Length > 0 Then
                    vtDefaultValue = nvc("vt")
                End If
            End If

            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function CheckPW() As Boolean
        Me.Hide()
        errMess = ""
        totalTries = totalTries + 1
        ' The length test uses the untrimmed text, while currPW keeps the trimmed one.
        If PW_Txt.Text.Length < 4 Then
            CheckPW = False
            errMess = "Please provide a valid Password. Must be at least 4 characters."
            Me.Show()
        Else
            currPW = PW_Txt.Text.Trim
            If firstTime Then
                ' The comparison is trimmed and ignores case, so "Abcd " matches "ABCD".
                If UCase(PW_Txt.Text.Trim) <> UCase(RPW_Txt.Text.Trim) Then
                    CheckPW = False
                    errMess = "Password does not match Retype, please try again"
                    Me.Show()
                    Exit Function
                End If

                Dim exitFlag As Boolean = False
                Dim currVT As String = ""

                ' Repeats until the text has 10 or more characters, or until Cancel is chosen on
                ' the retry box. An empty reply, as InputBox gives on Cancel, returns with CheckPW
                ' left False.
                Do While currVT.Length < 10 And Not exitFlag
                    currVT = InputBox("Please enter a verification text. " & vbCrLf & vbCrLf & "The verification text is at leat 10 characters long. Don't use names.Just something you will recognize next time:", "Verification Text", vtDefaultValue)
                    If currVT.Length = 0 Then
                        Me.Show()
                        Exit Function
                    End If

                    If currVT.Length >= 10 Then
                        Exit Do
                    Else
                        Dim res As MsgBoxResult = MsgBox("You entered an invlid verification text. It must be at leat 10 characters long. Select Cancel to exit.", vbRetryCancel)
                        If res = MsgBoxResult.Cancel Then
                            exitFlag = True
                        End If
                    End If

                Loop

                ' Choosing Cancel on the retry box ends the whole process with End rather than
                ' just closing the form.
                If exitFlag Then
                    Application.Exit()
                    Me.Close()
                    End
                End If

                Dim newVT As clsVerificationText = New clsVerificationText
                newVT.VerificationText = currVT

                ' A non-empty ErrorMessage after assigning the text means it was not stored, and
                ' the thread is ended.
                If newVT.ErrorMessage.Length > 0 Then
                    MsgBox("Could not save the Verification text. Reason: " & newVT.ErrorMessage)
                    Application.ExitThread()
                    Exit Function
                End If

                ' This marker makes Login_Load treat every later start as a returning user.
                My.Settings.savedPW = "Yes"
                My.Settings.Save()
                CheckPW = True
            Else
                Dim currVT As New clsVerificationText
                ' Success here rests on the user recognising the text shown. Answering No clears
                ' the password box and shows the form again.
                Dim res As MsgBoxResult = MsgBox("Is this your Verification text: " & vbCrLf & vbCrLf & currVT.VerificationText & vbCrLf & vbCrLf & "Press Yes, to continue or No to try another password.", vbYesNo)
                If res = MsgBoxResult.No Then
                    CheckPW = False
                    PW_Txt.Text = ""
                    PW_Txt.Focus()
                    Me.Show()
                Else
                    CheckPW = True
                End If
            End If

        End If
    End Function

    Private Sub Login_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' An empty savedPW marks a first run, which is why the retype box and its label are shown.
        If My.Settings.savedPW.Length = 0 Then
            firstTime = True
            RPW_Txt.Visible = True
            Label2.Visible = True
        Else
            firstTime = False
            RPW_Txt.Visible = False
            Label2.Visible = False
        End If

    End Sub

    Private Sub PW_Txt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles PW_Txt.KeyPress
        If e.KeyChar = ControlChars.Cr Then
            'process Enter as Click OK
            If PW_Txt.Text.Length >= 4 Then
                OK_PB_Click(sender, e)
            End If

        End If
    End Sub

    Private Sub ResetCATToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetCATToolStripMenuItem.Click
        Dim resSelection As MsgBoxResult = MsgBox("This action will clear all your CAT data and close the application. Do wish to continue ?", vbYesNo)
        If resSelection = MsgBoxResult.No Then
            Exit Sub
        Else
            ' Clearing the marker makes the next start behave as a first run again.
            My.Settings.savedPW = ""
            currSiteAccount = New clsSiteAccount()
            Call ExecSQL("DELETE FROM Accounts")
            Call ExecSQL("DELETE FROM VText")
            Me.Close()
        End If
    End Sub

    Private Sub pbReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbReset.Click
        ' The reset button runs the same confirmation and deletion as the menu item.
        ResetCATToolStripMenuItem_Click(sender, e)
    End Sub
End Class
