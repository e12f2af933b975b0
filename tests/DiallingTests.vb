''' <summary>
''' The Dial and Drop Call jobs: a copied number, Ctrl+C and the key Q, then Drop Call in the tray.
''' </summary>
<Collection("Desktop")>
Public Class DiallingTests

    <Theory>
    <InlineData("NO", "dial ", "drop ")>
    <InlineData("YES", "xml-dial /op dial /dest ", "xml-calls /op drop /id ")>
    Public Sub DialsTheCopiedNumberThenDropsTheCall(ByVal V9 As String, ByVal Dial As String, ByVal Drop As String)
        Using S As New Session("MyKey", "Q", "V9", V9)
            Assert.Equal("/!mod cmd PHONE APP " & Dial & "0891234567 -> dialling 0891234567, call 1", S.Dial("089 1234567"))
            Assert.True(Desktop.Shown("^dailing 0891234567$"))
            Assert.Null(S.Answer(Sub() Desktop.Run("xdotool", "keydown ctrl keydown c sleep 0.3 keyup c keyup ctrl")))
            Assert.Equal("/!mod cmd PHONE APP " & Drop & "1 -> call 1 dropped", S.Answer(Sub() S.Choose(3)))
        End Using
    End Sub
End Class

''' <summary>
''' The rules that turn the clipboard into the number dialled, with the settings of a phone in
''' Munich (area 0, town 89, country 49) behind an external line 0, internal numbers of 4 digits.
''' </summary>
<Collection("Desktop")>
Public Class NumberTests
    Implements IClassFixture(Of NumberTests.Munich)

    Public Class Munich
        Inherits Session

        Public Sub New()
            MyBase.New("MyKey", "Q", "MyExternalLine", "0", "InternPrefix", "00", "MyCountry", "49", "MyArea", "0", "MyTown", "89", "IntNum", "4")
        End Sub
    End Class

    Private ReadOnly S As Munich

    Public Sub New(ByVal S As Munich)
        Me.S = S
    End Sub

    Private Function Number(ByVal Clip As String) As String
        Return Text.RegularExpressions.Regex.Match(S.Dial(Clip), "APP dial (\S+) ->").Groups(1).Value
    End Function

    <Fact>
    Public Sub PlusAndOwnCountryCodeInBrackets()
        Assert.Equal("01234567", Number("+49 (89) 1234567"))
        Assert.Equal("00891234", Number("+49 89 1234"))
        Assert.Equal("0003921234", Number("+39 2 1234"))
        Assert.Equal("012345", Number("1234+5"))
    End Sub

    <Fact>
    Public Sub SeparatorsAndTheEndOfTheNumber()
        Assert.Equal("012345678", Number("089-1234/56 78"))
        Assert.Equal("1234", Number("1234  5678"))
        Assert.Equal("1234", Number("1234 x 5678"))
    End Sub

    <Fact>
    Public Sub OwnPrefixStrippedAndExternalLineForLongNumbers()
        Assert.Equal("1234", Number("089 1234"))
        Assert.Equal("012345", Number("12345"))
        Assert.Equal("007111234", Number("0711 1234"))
    End Sub

    <Fact>
    Public Sub NoDigitsDialsNoNumber()
        Assert.Null(S.Dial("call me"))
    End Sub
End Class
