Imports WindowsApplication8

''' <summary>frmDentaku, the calculator that the register and change dialogs open on their amounts.</summary>
Public Class CalculatorTests

    ''' <summary>Presses strKeys on a new calculator, as a user does, and returns its display.</summary>
    Private Shared Function Press(ByVal strKeys As String) As String
        Using k As New frmDentaku()
            For Each c As Char In strKeys
                Dim intDigit As Integer = "0123456789".IndexOf(c)
                Handle(k, If(intDigit >= 0, "Button" & (intDigit + 2) & "_Click",
                             "Button" & {15, 14, 13, 12, 16}("+-*/=".IndexOf(c)) & "_Click"))
            Next
            Return k.Label1.Text
        End Using
    End Function

    <Theory>
    <InlineData("12345678*12345678*12345678=", "Error")>
    <InlineData("0*7=", "0")>
    <InlineData("5*0+1=", "1")>
    <InlineData("5/0+1=", "Error")>
    <InlineData("5/0=", "Error")>
    <InlineData("0-7+1=", "-6")>
    <InlineData("10/4=*2=", "5")>
    <InlineData("2*3=+1=", "7")>
    Public Sub ChainsAndZerosGiveTheRightResult(ByVal strKeys As String, ByVal strDisplay As String)
        Assert.Equal(strDisplay, Press(strKeys))
    End Sub

End Class
