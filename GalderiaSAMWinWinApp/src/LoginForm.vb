Imports System.Windows.Forms
Imports BelmeDex.Shared.Library.Extensions
Imports BelmeDex.Shared.Library.Registry

Partial Public Class LoginForm
    ''' <summary>
    ''' The handler must set ok to True to accept the sign-in. With no handler attached, ok stays
    ''' False and every attempt is rejected.
    ''' </summary>
    Public Event CheckCredentials(ByVal user As String, ByVal password As String, ByVal org As String, ByRef ok As Boolean)

    ''' <summary>
    ''' Only OK_Click sets this, after the credentials pass, so Cancel and Offline leave IsLoginOK
    ''' False.
    ''' </summary>
    Private loginOk As Boolean
    Private goOffline As Boolean
    Public ReadOnly Property IsLoginOK
        Get
            Return loginOk
        End Get
    End Property
    Public ReadOnly Property IsOffline
        Get
            Return goOffline
        End Get
    End Property

    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Ok.Click
        Dim credentialsOk As Boolean
        RaiseEvent CheckCredentials(UserNameTextBox.Text, PassWordTextBox.Text, OrgCombo.Text, credentialsOk)
        If credentialsOk Then
            'Cleanup reg new order except last used org
            Dim cnt As Integer = 0
            Dim newOrg As String = OrgCombo.Text
            Dim orgName As String = ""

            ' The scan stops at the first empty numbered value, so any entries after a gap are
            ' never read. If the chosen organisation is found, both strings are emptied: the scan
            ' ends and the numbered list is not rewritten.
            Do
                cnt += 1
                orgName = Functions.ReadCUString("Software\GaldeRia systems\SAM\WinApp", "Organisation" & cnt, "")
                If orgName.Length > 0 Then
                    If orgName = OrgCombo.Text Then
                        newOrg = ""
                        orgName = ""
                    Else
                        newOrg = newOrg.AddToken(orgName)
                    End If
                End If
            Loop While orgName <> ""

            Functions.WriteCU("Software\GaldeRia systems\SAM\WinApp", "Organisation", OrgCombo.Text)
            ' newOrg starts with the chosen name and gains each stored name in turn, so the chosen
            ' one is written as Organisation1.
            If newOrg.Length > 0 Then
                Dim cntTokens As Integer = newOrg.CountTokens
                cnt = 1
                Do While cnt <= cntTokens
                    Functions.WriteCU("Software\GaldeRia systems\SAM\WinApp", "Organisation" & cnt.ToString, newOrg.GetToken(cnt))
                    cnt += 1
                Loop
            End If

            Functions.WriteCU("Software\GaldeRia systems\SAM\WinApp", "UserName", UserNameTextBox.Text)
            ' The password is stored only while the box is ticked. Unticking it erases any
            ' password kept earlier.
            If chkPassword.Checked Then
                Functions.WriteCU("Software\GaldeRia systems\SAM\WinApp", "SecurePassWord", BelmeDex.Shared.Library.Functions.AXCryptography.Encrypt(PassWordTextBox.Text))
            Else
                Functions.WriteCU("Software\GaldeRia systems\SAM\WinApp", "SecurePassWord", "")
            End If
            loginOk = True
            Me.Close()
        Else
            MsgBox("Aanmeldingsgegevens niet correct! Probeer het nogmaals.", MsgBoxStyle.OkOnly, "Aanmelden GaldeRia SAM")
        End If
    End Sub

    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        Me.Close()
    End Sub

    Private Sub LoginForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim cnt As Integer = 0
        Dim cachedOrg As String = Functions.ReadCUString("Software\GaldeRia systems\SAM\WinApp", "Organisation", "")
        Dim orgName As String = ""

        Do
            cnt += 1
            orgName = Functions.ReadCUString("Software\GaldeRia systems\SAM\WinApp", "Organisation" & cnt, "")
            If orgName.Length > 0 Then
                ' Only a copy of the last used organisation is skipped, so it is listed once and
                ' first.
                If orgName <> cachedOrg.GetFirstToken Then
                    cachedOrg = cachedOrg.AddToken(orgName)
                End If
            End If
        Loop While orgName <> ""

        Dim cntTokens As Integer = cachedOrg.CountTokens
        cnt = 1
        Do While cnt <= cntTokens
            OrgCombo.Items.Add(New Infragistics.Win.ValueListItem(cachedOrg.GetToken(cnt)))
            cnt += 1
        Loop
        OrgCombo.Text = cachedOrg.GetFirstToken

        UserNameTextBox.Text = Functions.ReadCUString("Software\GaldeRia systems\SAM\WinApp", "UserName", "")
        Dim psw As String = BelmeDex.Shared.Library.Functions.AXCryptography.Decrypt(Functions.ReadCUString("Software\GaldeRia systems\SAM\WinApp", "SecurePassWord", ""))
        ' Fall back to an older unencrypted value. It is blanked at once, so it can be read at
        ' most once; it is kept again only if OK is pressed with the box ticked.
        If psw.Length = 0 Then
            'or registry contains unsecured password
            psw = Functions.ReadCUString("Software\GaldeRia systems\SAM\WinApp", "PassWord", "")
            Functions.WriteCU("Software\GaldeRia systems\SAM\WinApp", "PassWord", "")
        End If
        If psw.Length > 0 Then
            PassWordTextBox.Text = psw
            chkPassword.Checked = True
        End If
        ' Focus goes to the first empty field. When all are filled, the password is selected so
        ' typing replaces it.
        If OrgCombo.Text.Length = 0 Then
            OrgCombo.Focus()
        ElseIf UserNameTextBox.Text.Length = 0 Then
            UserNameTextBox.Focus()
        Else
            PassWordTextBox.SelectAll()
            PassWordTextBox.Focus()
        End If
    End Sub

    Private Sub btnOffline_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOffline.Click
        ' Only the last used organisation is remembered here. The user name, password and numbered
        ' list stay unchanged.
        goOffline = True
        Main.SAMConfig.CurrentOrganisation.Name = OrgCombo.Text
        Functions.WriteCU("Software\GaldeRia systems\SAM\WinApp", "Organisation", OrgCombo.Text)
        Me.Close()
    End Sub

    Private Sub OrgCombo_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OrgCombo.ValueChanged
        ' Each organisation has its own subkey. Only the value 2 shows the button; a missing value
        ' reads as 0 and hides it.
        If Functions.ReadCUInteger("Software\GaldeRia systems\SAM\WinApp".EndWithSlash & OrgCombo.Text, "HasOfflineData", 0) = 2 Then
            btnOffline.Visible = True
        Else
            btnOffline.Visible = False
        End If

    End Sub

End Class
