''' <summary>
''' Runs a calculator form whose display is Label1. The digit keys build an operand by appending
''' digits to intK1 or intK2, and the four operator keys fold the pending operation in strF into the
''' running value intB. The equals key shows the result and stores it back in intB. Every key
''' handler except clear and close returns at once while Label1 reads "Error", so clearing is the
''' one way out of that state short of closing. Any operand or result longer than 8 characters, sign
''' and decimal point included, becomes "Error". The send key copies the display into a text box of
''' another form chosen by strDentaku1Check and intDentaku2Check, then closes this form.
''' </summary>
Public Class frmDentaku
    ''' <summary>
    ''' Receives digits only while intB is 0 and strF is Nothing. Digits are appended as text and
    ''' read back as a Long.
    ''' </summary>
    Dim intK1 As Long '入力値１
    ''' <summary>
    ''' Receives every operand typed after an operator or after "=". Each operator and "=" handler
    ''' zeroes it once its value is folded into intB.
    ''' </summary>
    Dim intK2 As Long '入力値２
    ''' <summary>
    ''' The pending operator, one of "+", "-", "*" or "/", set by the matching operator key and
    ''' Nothing only at start and after clear. "=" leaves it in place, so a second "=" applies it
    ''' again with intK2 at 0, which leaves the value as it is.
    ''' </summary>
    Dim strF As String
    ''' <summary>
    ''' A nonzero intB sends digits to intK2. A result of exactly 0 sends them back to intK1 while
    ''' strF is still Nothing. A Double, so a quotient keeps its fraction.
    ''' </summary>
    Dim intB As Double


    ''' <summary>
    ''' Nothing is set up on load. The fields start at 0 and Nothing, which the digit keys read as
    ''' entry of the first operand.
    ''' </summary>
    Private Sub frmDentaku_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
    ''' <summary>
    ''' Appends the digit 1 to the operand being entered; the other digit keys differ only in their
    ''' digit. Appending goes through text: with intK1 at 12, intK1 &amp; 1 is "121", which converts
    ''' back to the Long 121. An operand of 0 is replaced by the digit instead, so no leading zero
    ''' is kept.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If Label1.Text = "Error" Then Exit Sub
        If intB = 0 Then
            If strF = Nothing Then
                If intK1 = 0 Then
                    intK1 = 1
                Else
                    intK1 = intK1 & 1
                End If
                Label1.Text = intK1
            Else
                If intK2 = 0 Then
                    intK2 = 1
                Else
                    intK2 = intK2 & 1
                End If
                Label1.Text = intK2
            End If
        Else
            '計算後
            If intK2 = 0 Then
                ' After a result intB is nonzero, so digits go to intK2 even while strF is
                ' Nothing, as after "=" with no operator pending.
                intK2 = 1
            Else
                intK2 = intK2 & 1
            End If
            Label1.Text = intK2
        End If
        ' A ninth digit, as in 12345678 followed by 1, gives a 9-character display, which turns
        ' into "Error" and blocks further keys until clear.
        If Label1.Text.Length > 8 Then Label1.Text = "Error"

    End Sub

    ''' <summary>
    ''' The "+" key folds the pending operation into intB, then makes "+" pending and clears the
    ''' display and both operands. With strF Nothing the last branch runs, so typing 12 then "+"
    ''' gives intB = 0 + 12 + 0 = 12.
    ''' </summary>
    Private Sub Button15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button15.Click
        If Label1.Text = "Error" Then Exit Sub
        ' Subtraction takes intK2 from intB; a nonzero intK1 instead becomes intB as the first
        ' operand.
        If strF = "-" Then
            If intK1 = 0 Then
                intB = intB - intK2
            Else
                intB = intK1
            End If
        ElseIf strF = "*" Then
            ' A zero typed after the operator multiplies, and divides into Error; intB is kept only
            ' right after "=", while the display still shows it. The last ElseIf only seeds intB with
            ' the first operand.
            If intK2 <> 0 Or Label1.Text = "0" Then
                intB = intB * intK2
            ElseIf intK1 <> 0 Then
                intB = intK1
            End If
        ElseIf strF = "/" Then
            If intK2 <> 0 Then
                ' intB is a Double, so 7 / 2 keeps 3.5.
                intB = intB / intK2
            ElseIf intB <> 0 And Label1.Text = "0" Then
                ' A nonzero intB with "0" on display counts as division by zero and locks the
                ' calculator.
                Label1.Text = "Error"
                Exit Sub
            ElseIf intK1 <> 0 Then
                intB = intK1
            End If
        Else
            '計算値＋ｋ１＋ｋ２
            intB = intB + intK1 + intK2
        End If
        ' A result of more than 8 characters locks the calculator, as an operand does.
        If CStr(intB).Length > 8 Then
            Label1.Text = "Error"
            Exit Sub
        Else
            strF = "+"
            ' This "0" looks the same as a typed zero to the "*" and "/" checks, so pressing "*"
            ' then "+" multiplies intB by 0, and "/" then "+" gives Error.
            Label1.Text = 0
            intK1 = 0
            intK2 = 0
        End If
    End Sub
    ''' <summary>
    ''' The "=" key shows intB combined with the typed operand by the pending operator, then stores
    ''' that display in intB as the new running value. For example, 12, "+", 3, "=" shows 12 + 0 + 3
    ''' = 15.
    ''' </summary>
    Private Sub Button16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button16.Click
        If Label1.Text = "Error" Then Exit Sub
        If strF = "+" Then
            Label1.Text = intB + intK1 + intK2
        ElseIf strF = "-" Then
            ' Only intK2 is used, since after "-" the digit keys fill intK2.
            Label1.Text = intB - intK2
        ElseIf strF = "*" Then
            ' With no operand since the last "=" the display, and so intB, is left as it is.
            If intK2 <> 0 Then Label1.Text = intB * intK2
        ElseIf strF = "/" Then
            ' The display shows the Double quotient: 10 / 4 gives "2.5", while 10 / 3 gives more
            ' than 8 characters and ends in Error, as does a division by a zero typed after "/".
            If intK2 <> 0 Then
                Label1.Text = intB / intK2
            ElseIf intB <> 0 And Label1.Text = "0" Then
                Label1.Text = "Error"
                Exit Sub
            End If
        End If
        ' Products are limited too: 5000 * 5000 gives 25000000, 8 characters, and is kept, while
        ' 10000 * 10000 gives 9 characters and Error.
        If Label1.Text.Length > 8 Then
            Label1.Text = "Error"
            Exit Sub
        Else
            ' The display converts back to the Double intB, a shown fraction included.
            intB = Label1.Text
            ' Zeroing the operands stops the next digit key from appending to the operand just
            ' used.
            intK1 = 0
            intK2 = 0
        End If
    End Sub
    ''' <summary>
    ''' The zero key keeps an operand of 0 at 0, so "0" then "0" still shows "0", while 12 becomes
    ''' 120.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If Label1.Text = "Error" Then Exit Sub
        If intB = 0 Then
            If strF = Nothing Then
                If intK1 = 0 Then
                    intK1 = 0
                Else
                    intK1 = intK1 & 0
                End If
                Label1.Text = intK1
            Else
                If intK2 = 0 Then
                    intK2 = 0
                Else
                    intK2 = intK2 & 0
                End If
                Label1.Text = intK2
            End If
        Else
            '計算後
            If intK2 = 0 Then
                intK2 = 0
            Else
                intK2 = intK2 & 0
            End If
            Label1.Text = intK2
        End If
        If Label1.Text.Length > 8 Then Label1.Text = "Error"

    End Sub

    ''' <summary>
    ''' Digit 2 key; routing, appending and the 8-character limit work as in the digit 1 key.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        If Label1.Text = "Error" Then Exit Sub
        If intB = 0 Then
            If strF = Nothing Then
                If intK1 = 0 Then
                    intK1 = 2
                Else
                    intK1 = intK1 & 2
                End If
                Label1.Text = intK1
            Else
                If intK2 = 0 Then
                    intK2 = 2
                Else
                    intK2 = intK2 & 2
                End If
                Label1.Text = intK2
            End If
        Else
            '計算後
            If intK2 = 0 Then
                intK2 = 2
            Else
                intK2 = intK2 & 2
            End If
            Label1.Text = intK2
        End If
        If Label1.Text.Length > 8 Then Label1.Text = "Error"

    End Sub

    ''' <summary>
    ''' Digit 3 key, built the same way: with intK2 at 3, intK2 &amp; 3 becomes 33.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        If Label1.Text = "Error" Then Exit Sub
        If intB = 0 Then
            If strF = Nothing Then
                If intK1 = 0 Then
                    intK1 = 3
                Else
                    intK1 = intK1 & 3
                End If
                Label1.Text = intK1
            Else
                If intK2 = 0 Then
                    intK2 = 3
                Else
                    intK2 = intK2 & 3
                End If
                Label1.Text = intK2
            End If
        Else
            '計算後
            If intK2 = 0 Then
                intK2 = 3
            Else
                intK2 = intK2 & 3
            End If
            Label1.Text = intK2
        End If
        If Label1.Text.Length > 8 Then Label1.Text = "Error"

    End Sub

    ''' <summary>
    ''' Digit 4 key, with the same routing between intK1 and intK2.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        If Label1.Text = "Error" Then Exit Sub
        If intB = 0 Then
            If strF = Nothing Then
                If intK1 = 0 Then
                    intK1 = 4
                Else
                    intK1 = intK1 & 4
                End If
                Label1.Text = intK1
            Else
                If intK2 = 0 Then
                    intK2 = 4
                Else
                    intK2 = intK2 & 4
                End If
                Label1.Text = intK2
            End If
        Else
            '計算後
            If intK2 = 0 Then
                intK2 = 4
            Else
                intK2 = intK2 & 4
            End If
            Label1.Text = intK2
        End If
        If Label1.Text.Length > 8 Then Label1.Text = "Error"

    End Sub

    ''' <summary>
    ''' Digit 5 key, with the same routing and length check.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        If Label1.Text = "Error" Then Exit Sub
        If intB = 0 Then
            If strF = Nothing Then
                If intK1 = 0 Then
                    intK1 = 5
                Else
                    intK1 = intK1 & 5
                End If
                Label1.Text = intK1
            Else
                If intK2 = 0 Then
                    intK2 = 5
                Else
                    intK2 = intK2 & 5
                End If
                Label1.Text = intK2
            End If
        Else
            '計算後
            If intK2 = 0 Then
                intK2 = 5
            Else
                intK2 = intK2 & 5
            End If
            Label1.Text = intK2
        End If
        If Label1.Text.Length > 8 Then Label1.Text = "Error"

    End Sub

    ''' <summary>
    ''' Digit 6 key, with the same routing and length check.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        If Label1.Text = "Error" Then Exit Sub
        If intB = 0 Then
            If strF = Nothing Then
                If intK1 = 0 Then
                    intK1 = 6
                Else
                    intK1 = intK1 & 6
                End If
                Label1.Text = intK1
            Else
                If intK2 = 0 Then
                    intK2 = 6
                Else
                    intK2 = intK2 & 6
                End If
                Label1.Text = intK2
            End If
        Else
            '計算後
            If intK2 = 0 Then
                intK2 = 6
            Else
                intK2 = intK2 & 6
            End If
            Label1.Text = intK2
        End If
        If Label1.Text.Length > 8 Then Label1.Text = "Error"

    End Sub

    ''' <summary>
    ''' Digit 7 key, with the same routing and length check.
    ''' </summary>
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        If Label1.Text = "Error" Then Exit Sub
        If intB = 0 Then
            If strF = Nothing Then
                If intK1 = 0 Then
                    intK1 = 7
                Else
                    intK1 = intK1 & 7
                End If
                Label1.Text = intK1
            Else
                If intK2 = 0 Then
                    intK2 = 7
                Else
                    intK2 = intK2 & 7
                End If
                Label1.Text = intK2
            End If
        Else
            '計算後
            If intK2 = 0 Then
                intK2 = 7
            Else
                intK2 = intK2 & 7
            End If
            Label1.Text = intK2
        End If
        If Label1.Text.Length > 8 Then Label1.Text = "Error"

    End Sub

    ''' <summary>
    ''' Digit 8 key, with the same routing and length check.
    ''' </summary>
    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        If Label1.Text = "Error" Then Exit Sub
        If intB = 0 Then
            If strF = Nothing Then
                If intK1 = 0 Then
                    intK1 = 8
                Else
                    intK1 = intK1 & 8
                End If
                Label1.Text = intK1
            Else
                If intK2 = 0 Then
                    intK2 = 8
                Else
                    intK2 = intK2 & 8
                End If
                Label1.Text = intK2
            End If
        Else
            '計算後
            If intK2 = 0 Then
                intK2 = 8
            Else
                intK2 = intK2 & 8
            End If
            Label1.Text = intK2
        End If
        If Label1.Text.Length > 8 Then Label1.Text = "Error"

    End Sub

    ''' <summary>
    ''' Digit 9 key: with intK2 at 99, intK2 &amp; 9 is "999", read back as 999.
    ''' </summary>
    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
        If Label1.Text = "Error" Then Exit Sub
        If intB = 0 Then
            If strF = Nothing Then
                If intK1 = 0 Then
                    intK1 = 9
                Else
                    intK1 = intK1 & 9
                End If
                Label1.Text = intK1
            Else
                If intK2 = 0 Then
                    intK2 = 9
                Else
                    intK2 = intK2 & 9
                End If
                Label1.Text = intK2
            End If
        Else
            '計算後
            If intK2 = 0 Then
                intK2 = 9
            Else
                intK2 = intK2 & 9
            End If
            Label1.Text = intK2
        End If
        If Label1.Text.Length > 8 Then Label1.Text = "Error"

    End Sub
    ''' <summary>
    ''' The "-" key folds the pending operation as the "+" key does, then makes "-" pending. Its
    ''' last branch takes strF Nothing or "-": typing 9 then "-" sets intB to intK1, 9, and later,
    ''' with intK1 at 0, it subtracts intK2.
    ''' </summary>
    Private Sub Button14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button14.Click
        If Label1.Text = "Error" Then Exit Sub
        If strF = "+" Then
            '計算値＋ｋ１＋ｋ２
            intB = intB + intK1 + intK2
        ElseIf strF = "*" Then
            If intK2 <> 0 Or Label1.Text = "0" Then
                intB = intB * intK2
            ElseIf intK1 <> 0 Then
                intB = intK1
            End If
        ElseIf strF = "/" Then
            If intK2 <> 0 Then
                intB = intB / intK2
            ElseIf intB <> 0 And Label1.Text = "0" Then
                Label1.Text = "Error"
                Exit Sub
            ElseIf intK1 <> 0 Then
                intB = intK1
            End If
        Else
            If intK1 = 0 Then
                intB = intB - intK2
            Else
                intB = intK1
            End If
        End If
        ' A negative result counts its sign: -1234567 is 8 characters and is kept, while -12345678
        ' is 9 and gives Error.
        If CStr(intB).Length > 8 Then
            Label1.Text = "Error"
            Exit Sub
        Else
            strF = "-"
            Label1.Text = 0
            intK1 = 0
            intK2 = 0
        End If
    End Sub

    ''' <summary>
    ''' The "*" key folds the pending operation, then makes "*" pending; its last branch takes strF
    ''' Nothing or "*". For a first operand of 6 the display is "6" and intK2 is 0, so intB becomes
    ''' intK1, 6. A first operand of 0 shows "0", so intB becomes 0 * 0.
    ''' </summary>
    Private Sub Button13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button13.Click
        If Label1.Text = "Error" Then Exit Sub
        If strF = "+" Then
            '計算値＋ｋ１＋ｋ２
            intB = intB + intK1 + intK2
        ElseIf strF = "-" Then
            '引く
            If intK1 = 0 Then
                intB = intB - intK2
            Else
                intB = intK1
            End If
        ElseIf strF = "/" Then
            If intK2 <> 0 Then
                intB = intB / intK2
            ElseIf intB <> 0 And Label1.Text = "0" Then
                Label1.Text = "Error"
                Exit Sub
            ElseIf intK1 <> 0 Then
                intB = intK1
            End If
        Else
            '掛ける
            If intK2 <> 0 Or Label1.Text = "0" Then
                intB = intB * intK2
            ElseIf intK1 <> 0 Then
                intB = intK1
            End If
        End If
        If CStr(intB).Length > 8 Then
            Label1.Text = "Error"
            Exit Sub
        Else
            strF = "*"
            Label1.Text = 0
            intK1 = 0
            intK2 = 0
        End If
    End Sub

    ''' <summary>
    ''' Closes the form without copying the display anywhere.
    ''' </summary>
    Private Sub Button18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button18.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The clear key has no "Error" check. Zeroing intB and setting strF to Nothing sends the next
    ''' digits to intK1 again.
    ''' </summary>
    Private Sub Button17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button17.Click
        strF = Nothing
        Label1.Text = 0
        intK1 = 0
        intK2 = 0
        intB = 0
    End Sub

    ''' <summary>
    ''' The "/" key folds the pending operation, then makes "/" pending; its last branch takes strF
    ''' Nothing or "/". For a first operand of 8, intB is still 0, so the intK1 branch sets it to 8.
    ''' With "8 /" already entered, pressing "/" again finds "0" on display and intB at 8, and gives
    ''' Error.
    ''' </summary>
    Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button12.Click
        If Label1.Text = "Error" Then Exit Sub
        If strF = "+" Then
            '計算値＋ｋ１＋ｋ２
            intB = intB + intK1 + intK2
        ElseIf strF = "-" Then
            If intK1 = 0 Then
                intB = intB - intK2
            Else
                intB = intK1
            End If
        ElseIf strF = "*" Then
            '掛ける
            If intK2 <> 0 Or Label1.Text = "0" Then
                intB = intB * intK2
            ElseIf intK1 <> 0 Then
                intB = intK1
            End If
        Else
            If intK2 <> 0 Then
                ' A quotient that needs more than 8 characters, such as 1 / 3, ends in Error at
                ' the length check below.
                intB = intB / intK2
            ElseIf intB <> 0 And Label1.Text = "0" Then
                Label1.Text = "Error"
                Exit Sub
            ElseIf intK1 <> 0 Then
                intB = intK1
            End If
        End If
        If CStr(intB).Length > 8 Then
            Label1.Text = "Error"
            Exit Sub
        Else
            strF = "/"
            Label1.Text = 0
            intK1 = 0
            intK2 = 0
        End If
    End Sub

    ''' <summary>
    ''' The send key copies the display text into a text box on another form, picked by
    ''' strDentaku1Check for the form and intDentaku2Check for the slot, and then closes. An
    ''' unmatched name or slot copies nothing but still closes. An "Error" display returns before
    ''' closing, so the form stays open.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If Label1.Text = "Error" Then Exit Sub
        If strDentaku1Check = "frmInsert2" Then
            If intDentaku2Check = 1 Then
                X_frmInsert2.TextBox3.Text = Label1.Text
            ElseIf intDentaku2Check = 2 Then
                X_frmInsert2.TextBox4.Text = Label1.Text
            End If
        ElseIf strDentaku1Check = "frmUpdate2" Then
            If intDentaku2Check = 1 Then
                X_frmUpdate2.TextBox3.Text = Label1.Text
            ElseIf intDentaku2Check = 2 Then
                X_frmUpdate2.TextBox4.Text = Label1.Text
            End If
        ElseIf strDentaku1Check = "frmInsert3" Then
            If intDentaku2Check = 1 Then
                ' For frmInsert3 and frmUpdate3, slots 1 to 4 go to TextBox4, TextBox6, TextBox5
                ' and TextBox7, in that order.
                X_frmInsert3.TextBox4.Text = Label1.Text
            ElseIf intDentaku2Check = 2 Then
                X_frmInsert3.TextBox6.Text = Label1.Text
            ElseIf intDentaku2Check = 3 Then
                X_frmInsert3.TextBox5.Text = Label1.Text
            ElseIf intDentaku2Check = 4 Then
                X_frmInsert3.TextBox7.Text = Label1.Text
            End If
            ' Recomputes TextBox7 as TextBox4 times TextBox5, unless the value was just sent to
            ' slot 4. Val reads a leading number and gives 0 for empty text, so "12" and "" give "0".
            If intDentaku2Check <> 4 Then X_frmInsert3.TextBox7.Text = CStr(Val(X_frmInsert3.TextBox4.Text) * Val(X_frmInsert3.TextBox5.Text))
        ElseIf strDentaku1Check = "frmUpdate3" Then
            If intDentaku2Check = 1 Then
                X_frmUpdate3.TextBox4.Text = Label1.Text
            ElseIf intDentaku2Check = 2 Then
                X_frmUpdate3.TextBox6.Text = Label1.Text
            ElseIf intDentaku2Check = 3 Then
                X_frmUpdate3.TextBox5.Text = Label1.Text
            ElseIf intDentaku2Check = 4 Then
                X_frmUpdate3.TextBox7.Text = Label1.Text
            End If
            ' Same recalculation for frmUpdate3, again not over a value sent to slot 4.
            If intDentaku2Check <> 4 Then X_frmUpdate3.TextBox7.Text = CStr(Val(X_frmUpdate3.TextBox4.Text) * Val(X_frmUpdate3.TextBox5.Text))
        End If
        Me.Close()
    End Sub
End Class
