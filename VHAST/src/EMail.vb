' A Windows Forms dialog that collects a sender name, a contact address, an optional copy address,
' a subject and a message, and sends them by SMTP. Each TextChanged handler reruns CheckMailInfo,
' which calls every field check. Each check sets a status image and enables or disables the next
' control, so the fields unlock in order. Clicking Enviar builds a body that carries the sender's
' name and address, then SendMail delivers it and, if a copy address was given, sends a second
' separate message.
Imports System.Net.Mail
Imports System.Text.RegularExpressions

Public Class EMail

    Public Const SERVER As String = "mail.helpdesk.example"
    Public Const PORT As Integer = 25
    ''' <summary>
    ''' Enviar_Click uses this address as both sender and recipient, so the user's own address only
    ''' travels inside the body.
    ''' </summary>
    Public Const MAIL As String = "support@helpdesk.example"

#Region " METHODS "
    Private Sub EMail_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.CenterToScreen()
    End Sub

    Public Function CheckUsername() As Boolean
        ' In VB, comparing with vbNullString treats an empty string as equal, so empty text fails;
        ' text of only spaces passes.
        If TextBoxUsuario.Text = vbNullString Then
            PictureBoxName.Image = My.Resources.Resources.Cap37      '   his is resource Get from resource
            TextBoxMailContacto.Enabled = False
            Return False
        Else
            PictureBoxName.Image = My.Resources.Resources.Aer8     'This is resource Set from resource
            TextBoxMailContacto.Enabled = True
            Return True
        End If
    End Function

    Public Function CheckUsermail() As Boolean
        ' GroupBox1 stays disabled until the contact address matches the configured pattern.
        If Not IsValidEmailFormat(TextBoxMailContacto.Text) Then
            PictureBoxMail.Image = My.Resources.Resources.Cap37      '   his is resource Get from resource
            GroupBox1.Enabled = False
            Return False
        Else
            PictureBoxMail.Image = My.Resources.Resources.Aer8     'This is resource Set from resource
            GroupBox1.Enabled = True
            Return True
        End If
    End Function

    Public Function CheckCCmail() As Boolean
        ' A blank copy address is valid. When the address is non-blank and malformed, Enviar is
        ' disabled at once.
        If Copia.Text = vbNullString Then           ' It is optional so if is blank it is true.
            PictureBoxCopia.Image = My.Resources.Resources.Aer8     'This is resource Set from resource
            Enviar.Enabled = True
            Return True
        Else                                        ' If has correct format fine else mark as bad and false
            If Not IsValidEmailFormat(Copia.Text) Then
                PictureBoxCopia.Image = My.Resources.Resources.Cap37      '   his is resource Get from resource
                Enviar.Enabled = False
                Return False
            Else
                PictureBoxCopia.Image = My.Resources.Resources.Aer8     'This is resource Set from resource
                Enviar.Enabled = True
                Return True
            End If
        End If
    End Function

    Public Function CheckMailSubject() As Boolean
        If Asunto.Text = vbNullString Then          ' If blank mark as bad and false
            PictureBoxAsunto.Image = My.Resources.Resources.Cap37      '   his is resource Get from resource
            Mensaje.Enabled = False
            Return False
        Else
            PictureBoxAsunto.Image = My.Resources.Resources.Aer8     'This is resource Set from resource
            Mensaje.Enabled = True
            Return True
        End If
    End Function

    Public Function CheckMailMessage() As Boolean
        If Mensaje.Text = vbNullString Then
            PictureBoxMensaje.Image = My.Resources.Resources.Cap37      '   his is resource Get from resource
            Enviar.Enabled = False
            Return False
        Else
            PictureBoxMensaje.Image = My.Resources.Resources.Aer8     'This is resource Set from resource
            Enviar.Enabled = True
            Return True
        End If
    End Function

#End Region

#Region" FUNCTIONS "
    ''' <summary>
    ''' The combined result is what the TextChanged handlers assign to Enviar.Enabled, overriding
    ''' whatever the individual checks set on it.
    ''' </summary>
    Public Function CheckMailInfo() As Boolean
        ' And, unlike AndAlso, evaluates all five checks, so every status image refreshes on each
        ' change. CheckMailMessage runs last, so its Enviar setting is the one left before the
        ' caller assigns the combined result.
        If CheckUsername() And CheckUsermail() And CheckMailSubject() And CheckCCmail() And CheckMailMessage() Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Null or empty input returns False without running the regex. Regex.Match succeeds on a match
    ''' anywhere in the string unless the settings pattern is anchored.
    ''' </summary>
    Private Function IsValidEmailFormat(ByVal s As String) As Boolean
        Dim bResult As Boolean = False
        If Not String.IsNullOrEmpty(s) Then
            Dim pattern As String = My.Settings.Email_Validation_Pattern
            Dim m As Match = Regex.Match(s, pattern)
            bResult = m.Success
        End If
        Return bResult
    End Function

    Public Sub SendMail(ByVal strFrom As String, ByVal strTo As String, ByVal strCC As String, ByVal strSubject As String, ByVal strBody As String)
        ' The form is disabled and shows a wait cursor during the blocking sends; both are
        ' restored at Finish.
        Me.Enabled = False
        Cursor.Current = Cursors.WaitCursor

        Dim bSent As Boolean = True
        Dim mailMsg As MailMessage

        ' Send to contact:
        mailMsg = New MailMessage(strFrom, strTo, strSubject, strBody)
        ' SMTP Servers
        Dim Smtp_Server As New SmtpClient(My.Settings.SmtpHost, My.Settings.SmtpPort)
        ' If the first send fails, the error is shown and bSent is cleared. The Finally block
        ' disposes the message before GoTo jumps to Finish, so the copy is never attempted.
        Try
            Smtp_Server.Send(mailMsg)
        Catch ex As Exception

            Dim exNewException As New Exception( _
            ex.Message & " " & My.Resources.CheckInternetConection)
            Main.showError(exNewException)
            bSent = False
            GoTo Finish
        Finally
            mailMsg.Dispose()
        End Try

        ' Send To Copy
        If strCC <> "" Then
            mailMsg = New MailMessage(strFrom, strCC, strSubject, strBody)
            Try
                Smtp_Server.Send(mailMsg)
            Catch ex As Exception

                Dim exNewException As New Exception( _
                ex.Message & " " & My.Resources.CheckInternetConection)
                ' A failed copy only shows the error; bSent stays True, so the status label still
                ' reports success.
                Main.showError(exNewException)

            Finally
                mailMsg.Dispose()
            End Try
        End If

Finish:

        Smtp_Server.Dispose()
        Cursor.Current = Cursors.Default
        Me.Enabled = True
        ' On failure the label is left unchanged, and the only feedback is the error shown
        ' earlier.
        If bSent Then
            LabelStatus.Text = My.Resources.MailSent
        End If
    End Sub

    Private Function SetMessageBody() As String
        Dim strBody As String
        strBody = My.Resources.MailSentBy & " " & _
                  TextBoxUsuario.Text & " " & "<" & TextBoxMailContacto.Text & ">"
        strBody = strBody & vbCrLf & vbCrLf & Mensaje.Text
        Return strBody
    End Function

    Private Sub Enviar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Enviar.Click
        Me.SendMail(MAIL, MAIL, Copia.Text, Asunto.Text, SetMessageBody())
    End Sub

    Private Sub Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancelar.Click
        Me.Close()
    End Sub

#End Region

#Region" EVENTCHECK MAILINFO"

    ''' <summary>
    ''' Each edit re-validates the whole form, so a later field is re-locked when an earlier one is
    ''' cleared.
    ''' </summary>
    Private Sub TextBoxUsuario_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxUsuario.TextChanged
        Enviar.Enabled = CheckMailInfo()
    End Sub
    Private Sub TextBoxMailContacto_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxMailContacto.TextChanged
        Enviar.Enabled = CheckMailInfo()
    End Sub
    Private Sub Asunto_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Asunto.TextChanged
        Enviar.Enabled = CheckMailInfo()
    End Sub

    Private Sub Mensaje_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Mensaje.TextChanged
        Enviar.Enabled = CheckMailInfo()
    End Sub

    Private Sub Copia_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Copia.TextChanged
        Enviar.Enabled = CheckMailInfo()
    End Sub

#End Region

End Class
