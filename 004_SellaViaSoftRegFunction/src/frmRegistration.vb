Imports SellaVia.SoftReg

Namespace Global.SellaVia.SoftRegAuto

    ''' <summary>
    ''' Registrierung: zeigt den Request-Key dieses Rechners und den Stand der Registrierung, nimmt
    ''' einen Answer-Key an, prüft und speichert ihn über IHDSoftReg. UnLock meldet eine bestandene
    ''' Prüfung; Start startet, solange die Registrierung gültig ist, auch in der Demozeit.
    ''' </summary>
    Public Class frmRegistration
        Inherits Form

        ''' <summary>
        ''' Raised only after Check accepted the typed key and any saving is done, and before the
        ''' form closes.
        ''' </summary>
        Public Event UnLock(ByVal sender As Object, ByVal e As EventArgs)
        ''' <summary>
        ''' Raised by btnStart, which ShowStatus enables only while IsOk is True, demo time
        ''' included.
        ''' </summary>
        Public Event Start(ByVal sender As Object, ByVal e As EventArgs)

        Private _SoftReg As IHDSoftReg
        Private _CloseOnUnLock, _SaveKey As Boolean
        Private _FileName As String
        ''' <summary>
        ''' Used only to format the dates and numbers in the status line; the texts of the form are
        ''' fixed German strings.
        ''' </summary>
        Private _Culture As Globalization.CultureInfo = Globalization.CultureInfo.CurrentCulture
        Private lblRequestKey As New Label, txtRequestKey As New TextBox
        Private lblAnswerKey As New Label, txtAnswerKey As New TextBox
        Private lblStatus As New Label
        ''' <summary>
        ''' Declared WithEvents so that the Handles clauses below can attach btnCheck_Click and
        ''' btnStart_Click.
        ''' </summary>
        Private WithEvents btnCheck As New Button, btnStart As New Button

        ''' <param name="showStart">Schaltfläche Start zeigen (Start-Ereignis)</param>
        ''' <param name="closeOnUnLock">nach bestandener Prüfung schließen</param>
        ''' <param name="saveKey">einen gültigen Answer-Key speichern</param>
        ''' <param name="answerKeyReadOnly">nur anzeigen, keine Eingabe</param>
        ''' <param name="fileName">Datei für den Schlüssel, leer = Standardspeicher</param>
        Public Sub New(ByVal softReg As IHDSoftReg, ByVal showStart As Boolean, ByVal closeOnUnLock As Boolean,
                       ByVal saveKey As Boolean, ByVal answerKeyReadOnly As Boolean, ByVal fileName As String)
            _SoftReg = softReg
            _CloseOnUnLock = closeOnUnLock
            _SaveKey = saveKey
            _FileName = fileName

            ClientSize = New Size(440, 150)
            FormBorderStyle = FormBorderStyle.FixedDialog
            StartPosition = FormStartPosition.CenterParent
            MaximizeBox = False
            MinimizeBox = False
            lblRequestKey.SetBounds(10, 12, 130, 20)
            txtRequestKey.SetBounds(150, 10, 280, 20)
            lblAnswerKey.SetBounds(10, 42, 130, 20)
            txtAnswerKey.SetBounds(150, 40, 280, 20)
            lblStatus.SetBounds(10, 72, 420, 36)
            btnCheck.SetBounds(230, 115, 95, 25)
            btnStart.SetBounds(335, 115, 95, 25)
            txtRequestKey.ReadOnly = True
            txtAnswerKey.ReadOnly = answerKeyReadOnly
            ' With a read-only answer key, this form can neither raise UnLock nor save a key.
            btnCheck.Enabled = Not answerKeyReadOnly
            btnStart.Visible = showStart
            txtAnswerKey.Name = "txtAnswerKey"
            btnCheck.Name = "btnCheck"
            btnStart.Name = "btnStart"
            Controls.AddRange(New Control() {lblRequestKey, txtRequestKey, lblAnswerKey, txtAnswerKey, lblStatus, btnCheck, btnStart})
            ' Pressing Enter in the answer field runs the check.
            AcceptButton = btnCheck

            ' Must run before RefreshText, because ShowStatus reads the state that the stored key
            ' produced.
            _SoftReg.CheckFromSettings()
            txtRequestKey.Text = _SoftReg.Requestkey
            RefreshText(_Culture)
        End Sub

        ''' <summary>
        ''' Stores the culture for later status updates and redraws the labels and the status with
        ''' it.
        ''' </summary>
        Public Sub RefreshText(ByVal culture As Globalization.CultureInfo)
            _Culture = culture
            Text = "Registrierung"
            lblRequestKey.Text = "Request-Key:"
            lblAnswerKey.Text = "Answer-Key:"
            btnCheck.Text = "Prüfen"
            btnStart.Text = "Start"
            ShowStatus()
        End Sub

        Private Sub ShowStatus()
            ' The branches are tested in order. Valid keys in demo time give remaining days and an
            ' end date; valid keys otherwise give an end date; keys that are correct but no longer
            ' valid give an expiry date; anything else asks for registration.
            If _SoftReg.IsOk And _SoftReg.IsDemoVersion Then
                lblStatus.Text = String.Format(_Culture, "Demoversion: noch {0} Tage, bis {1:d}.", _SoftReg.RemainingTerm, _SoftReg.ExpirationDate)
            ElseIf _SoftReg.IsOk Then
                lblStatus.Text = String.Format(_Culture, "Registriert bis {0:d}.", _SoftReg.ExpirationDate)
            ElseIf _SoftReg.IsKeysOk Then
                lblStatus.Text = String.Format(_Culture, "Die Registrierung ist am {0:d} abgelaufen.", _SoftReg.ExpirationDate)
            Else
                lblStatus.Text = "Nicht registriert: bitte den Request-Key senden und den erhaltenen Answer-Key eingeben."
            End If
            ' The Start button follows IsOk, so an expired or missing key disables it.
            btnStart.Enabled = _SoftReg.IsOk
        End Sub

        Private Sub btnCheck_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCheck.Click
            ' Trim drops spaces and line breaks around a pasted key before the check.
            If _SoftReg.Check(txtAnswerKey.Text.Trim) Then
                If _SaveKey Then
                    ' An empty file name means the default store of IHDSoftReg.
                    If _FileName = "" Then _SoftReg.Save() Else _SoftReg.Save(_FileName)
                End If
                ShowStatus()
                ' ShowStatus runs first, so UnLock handlers see the updated status; Close comes
                ' last, after all handlers have run.
                RaiseEvent UnLock(Me, EventArgs.Empty)
                If _CloseOnUnLock Then Close()
            Else
                ' Der gespeicherte Stand (z.B. die Demozeit) gilt weiter
                _SoftReg.CheckFromSettings()
                ShowStatus()
                ' The error is put in front of the status that ShowStatus just wrote, so the
                ' stored state stays visible.
                lblStatus.Text = "Der Answer-Key ist ungültig. " & lblStatus.Text
            End If
        End Sub

        Private Sub btnStart_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnStart.Click
            RaiseEvent Start(Me, EventArgs.Empty)
        End Sub

    End Class

End Namespace
