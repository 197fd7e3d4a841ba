' Checks the typed master password against strMasterPassword and sets the shared flag
' intMasterPasswordCheck to 1 on a match before closing. Cancel closes without setting the flag.
Imports System.Text.RegularExpressions
Public Class frmMasterPassword

    Private Sub frmMasterPassword_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK.Click
        ' VB treats Nothing as an empty string here, so blank or whitespace-only input stops at
        ' this check.
        If TextBox1.Text.Trim = Nothing Then
            MsgBox("パスワードが未入力です。", MsgBoxStyle.Exclamation, "メッセージ")
            Exit Sub
        End If

        If TextBox1.Text.Trim = strMasterPassword Then
            intMasterPasswordCheck = 1
            Me.Close()
        Else
            MsgBox("パスワードが違います。", MsgBoxStyle.Exclamation, "メッセージ")
            Exit Sub
        End If
    End Sub

    Private Sub キャンセル_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles キャンセル.Click
        Me.Close()
    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        ' Enter moves focus to the next control instead of being typed, and leaving the box raises
        ' Validating.
        If e.KeyChar = ChrW(Keys.Return) Then
            Me.SelectNextControl(DirectCast(sender, Control), True, _
                                 True, True, True)
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox1_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextBox1.Validating

        '数字、英字、以外の入力がないかチェックする
        If Regex.IsMatch(TextBox1.Text, "[^0-9-a-z]+") Then
            ' The pattern is case-sensitive, so a space or an uppercase letter anywhere clears the
            ' whole entry.
            TextBox1.Text = ""
            MsgBox("数字・ローマ字以外の文字は入力できません。", MsgBoxStyle.Exclamation, "メッセージ")
        End If
    End Sub

End Class
