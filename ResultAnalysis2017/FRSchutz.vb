' Shows the licensing status held in the lock object assigned to oLock. On load it copies install
' date, run count and usage days into labels, shows an ID built from the C: volume, and marks the
' lock expired after more than ten days. ShowRegStatus turns the registered and expired flags into
' status texts and button states. It runs again after a key file is read or the registration
' dialog returns OK, so oLock must be set before the form is shown.
Imports System.IO
Public Class FRSchutz
    Private _Lock As sevSoft.sevLock
    ''' <summary>
    ''' Folder of the last key file chosen; it is empty until the first pick and then reused as the
    ''' dialog's starting folder for as long as this form instance lives.
    ''' </summary>
    Private OpenDir As String 'ReadKeyFile

    Public Property oLock As sevSoft.sevLock
        Get
            Return _Lock
        End Get
        Set(value As sevSoft.sevLock)
            _Lock = value
        End Set
    End Property

    Private Sub FrSchutz_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Label1.Text = "TALSAVEX Elektronik GmbH"

        Dim fn As String
        Dim e1 As sevSoft.sevLock.sevLockErrCode

        With oLock
            LBAppID.Text = .AppId
            LBFirstcall.Text = .InstallDate
            LBNumofViews.Text = .StartedCount
            LBNumofDays.Text = .DaysUsed.ToString
            LBLastCall.Text = .LastRunDate
            ' The value handed on is the C: volume ID with "5" before it and "2" after it; the
            ' result is shown in TBIDCode after the With block.
            fn = Mtrafo.CreateId("5" & .VolumeID("C:") & "2")
            ' The day count is read back from the label just filled, so DaysUsed 11 sets Expired
            ' and 10 does not. This runs before ShowRegStatus so the status text already shows the
            ' test period as over.
            If CInt(LBNumofDays.Text) > 10 Then
                oLock.Expired = True
            End If
        End With
        TBIDCode.Text = fn
        ShowRegStatus()
        If e1 = 7 Then
            lblStatus_6.Text = GetLingu("systemdatum")
            lblStatus_6.ForeColor = Color.Red
            oLock.Expired = True
        End If

    End Sub

    Private Sub lblDoc_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        Dim appFolder As String = AppDomain.CurrentDomain.BaseDirectory
        Process.Start(appFolder & "\..\readme\sevlock.htm")
    End Sub

    Private Sub cmdExpired_Click(sender As Object, e As EventArgs) Handles cmdExpired.Click

        Me.Close()

    End Sub

    'KeyFile einlesen--------------------------------------------------------------------
    Private Sub cmdReadKeyFile_Click(sender As Object, e As EventArgs) Handles cmdReadKeyFile.Click

        Dim fn As String = ""
        ' Len gives 0 for Nothing as well as "", so the first open starts in the application
        ' folder.
        If Len(OpenDir) = 0 Then
            OpenDir = Application.StartupPath
        End If
        With OpenFileDialog1
            .Filter = "KeyFile (*.key)|*.key"
            .Title = "KeyFile einlesen"
            .InitialDirectory = OpenDir
            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                fn = .FileName
            End If
        End With
        If Len(fn) > 0 Then
            OpenDir = Path.GetDirectoryName(Path.GetFullPath(fn))
            Dim i As Long
            i = oLock.ReadKeyFile(fn, False)

            ' ReadKeyFile returns a Long, and any nonzero value counts as success and shows the
            ' key's user data. A value of 0 shows the lock's error code instead.
            If i Then
                ShowRegStatus()
                MsgBox("USER-DATEN" & vbNewLine & vbNewLine & _
                    "Name:" & vbTab & oLock.UserData(sevSoft.sevLock.sevLockUserData.lud_User) & vbNewLine & _
                    "Firma:" & vbTab & oLock.UserData(sevSoft.sevLock.sevLockUserData.lud_Firma) & vbNewLine & _
                    "Adresse:" & vbTab & oLock.UserData(sevSoft.sevLock.sevLockUserData.lud_AdrZeile1) & vbNewLine & _
                    "PLZ Ort:" & vbTab & oLock.UserData(sevSoft.sevLock.sevLockUserData.lud_PLZ) & " " & _
                                          oLock.UserData(sevSoft.sevLock.sevLockUserData.lud_Ort) & vbNewLine & vbNewLine & _
                    "Key: " & vbTab & oLock.UserData(sevSoft.sevLock.sevLockUserData.lud_Key), MsgBoxStyle.Information)
            Else
                Dim s As String
                s = GetLingu("keyfehler")
                s = s & vbNewLine & "ERROR:" & CStr(CInt(oLock.ErrCode))
                MsgBox(s, Microsoft.VisualBasic.MsgBoxStyle.Critical)
            End If
        End If
    End Sub

    'Programm registrieren---------------------------------------------------------------
    Private Sub cmdRegister_Click(sender As Object, e As EventArgs) Handles cmdRegister.Click

        'wenn schon registriert ist, braucht es nicht ein zweites mal registriert werden.
        If oLock.IsRegistered Then
            Me.Close()
            Exit Sub
        End If

        'wenn es registriert ist, Warnmeldung zeigen.
        If oLock.IsRegistered Then
            Dim r As MsgBoxResult
            r = MsgBox("Hinweis!" & vbNewLine & "Diese Anwendung wurde bereits freigeschaltet." & vbNewLine & vbNewLine & _
                    "Freischaltung erneut durchführen?", Microsoft.VisualBasic.MsgBoxStyle.Information + vbYesNo)
            If r = vbNo Then Exit Sub
        End If

        'Registrierungsformular zeigen
        Dim fr As New frmRegister
        ' The labels are refreshed only when the registration dialog ends with OK; cancelling
        ' leaves them unchanged.
        If fr.ShowDialog = Windows.Forms.DialogResult.OK Then
            ShowRegStatus()
        End If

    End Sub

    ''' <summary>
    ''' When registered, the test-period label is reset to "-" and the close button is disabled.
    ''' Otherwise the button stays usable and the label follows Expired, which Load may have set.
    ''' </summary>
    Private Sub ShowRegStatus()
        If oLock.IsRegistered Then
            lblStatus_5.Text = GetLingu("progreg")
            lblStatus_6.Text = "-"
            cmdExpired.Enabled = False
            cmdRegister.Text = GetLingu("progver")
        Else
            lblStatus_5.Text = GetLingu("prognotreg")
            cmdExpired.Enabled = True
            cmdRegister.Text = GetLingu("progfrei")

            If oLock.Expired Then
                lblStatus_6.Text = GetLingu("testzeit")
            Else
                lblStatus_6.Text = GetLingu("testzeitnot")
            End If
        End If

    End Sub

    Private Sub lblURL_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lblURL.LinkClicked
        ' The label's text is passed to the shell, which opens it with the default handler for
        ' that kind of address.
        System.Diagnostics.Process.Start(lblURL.Text)
    End Sub

    Private Sub Label7_1_Click(sender As Object, e As EventArgs) Handles Label7_1.Click

    End Sub

    Private Sub Label5_Click(sender As Object, e As EventArgs) Handles Label5.Click

    End Sub
End Class
