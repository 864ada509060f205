' Gates exit behind a four-character code. The form shows an entry box, turns what the user types
' into keypad digits and compares the result with the ExitPassWD setting. A match closes the
' dialog with OK. A mismatch warns and clears the box for another try, and Cancel closes with
' Cancel.
Option Explicit On
Option Strict On

Imports System.Runtime.InteropServices


Public Class ExitPassword
    Private Sub OptionsForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Load the password form settings.
        LoadSettings()
        PasswordLabel.Visible = True : pswd.Visible = True : OKButton.Visible = True
        pswd.Focus()
        pswd.Text = ""
    End Sub

    ' Summary: Loads form settings.

    Private Sub LoadSettings()


        ' Load form settings.

        passWD.Text = [Global].Settings.GetString("ExitPassWD") 'load password
    End Sub


    Private Sub ExitButton_Click(ByVal sender As System.Object, _
   ByVal e As System.EventArgs)
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles OKButton.Click

        Dim x As String
        Dim resp As Integer
        Dim y As Integer, z As String
        Dim m As String = ""
        ' Pads with zeros and keeps the first four characters, so "12" becomes "1200" and longer
        ' entries are cut to four.
        z = Mid(pswd.Text + "0000", 1, 4)

        For y = 1 To 4

            x = Mid(z, y, 1)
            ' Characters above "9", such as letters, are uppercased and mapped to their
            ' phone-keypad digit, while digits pass through unchanged.
            If x > "9" Then
                x = UCase(x)
                If x = "A" Or x = "B" Or x = "C" Then
                    x = "2"
                ElseIf x = "D" Or x = "E" Or x = "F" Then
                    x = "3"
                ElseIf x = "G" Or x = "H" Or x = "I" Then
                    x = "4"
                ElseIf x = "J" Or x = "K" Or x = "L" Then
                    x = "5"
                ElseIf x = "M" Or x = "N" Or x = "O" Then
                    x = "6"
                ElseIf x = "P" Or x = "Q" Or x = "R" Or x = "S" Then
                    x = "7"
                ElseIf x = "T" Or x = "U" Or x = "V" Then
                    x = "8"
                ElseIf x = "W" Or x = "X" Or x = "Y" Or x = "Z" Then
                    x = "9"
                End If
            End If
            ' Example: "cab" pads to "cab0" and encodes as "2220".
            m = m & x
        Next
        ' Only the four encoded characters are compared, so entries that differ only after the
        ' fourth character, or map to the same digits, are accepted alike.
        If m = [Global].Settings.GetString("ExitPassWD") Then 'correct SO CONTINUE

            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Else    'incorrect
            PasswordLabel.Visible = True : pswd.Visible = True : OKButton.Visible = True 'show
            pswd.Focus()
            resp = CInt(MsgBox("Password Incorrect. Please Re-enter", MsgBoxStyle.OkCancel Or MsgBoxStyle.Exclamation, "PasswordCheck"))
            pswd.Text = ""   'clear last entry
            pswd.Focus()
        End If
    End Sub

    Private Sub ExitPassword_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AllKeys(True)
        LoadSettings()
        PasswordLabel.Visible = True : pswd.Visible = True : OKButton.Visible = True
        pswd.Focus()
        pswd.Text = ""
    End Sub

    ''' <summary>
    ''' The body is empty because calls are bound to the native AllKeys export in coredll.dll, with
    ''' the Boolean passed straight through.
    ''' </summary>
    <DllImport("coredll.dll", SetLastError:=True)> _
    Private Shared Function AllKeys(ByVal bAllKeys As Boolean) As Boolean

    End Function

    Private Sub CancelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelButton.Click
        ' Setting DialogResult closes the form when it is shown modally.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub
End Class
