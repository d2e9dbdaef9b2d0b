''' <summary>
''' Each example page used over HTTP as a browser would.
''' </summary>
Public Class PageTests
    <Fact>
    Public Sub ClientSideEventsApplySetsTheCheckedHooks()
        Const path As String = "/ClientSideEvents/Default.aspx"
        Dim page As String = Post(path, GetPage(path), "CheckStarted", "on", "CheckCancelled", "on", "ApplyFilter", "Apply")

        Assert.Contains("""started"":""onCheckStarted"",""finished"":"""",""cancelled"":""onCheckCancelled"",""closing"":""""", page)
    End Sub

    <Fact>
    Public Sub DynamicCreationChecksItsTextBox()
        Dim page As String = GetPage("/Programming/DynamicCreation/Default.aspx")
        Dim text As String = Regex.Match(page, "value=""([^""]*)"" name=""text1""").Groups(1).Value

        Assert.Equal({"Thisz", "boz", "delibirate", "mistakrs"}, CallbackWords("/Programming/DynamicCreation/Default.aspx", "spell1", "c" & text))
    End Sub

    <Fact>
    Public Sub CustomDictionaryAcceptsAnAddedWord()
        Const path As String = "/Programming/CustomDictionary/Default.aspx"
        Dim word As String = "Qx" & Guid.NewGuid().ToString("N").Substring(0, 6).Replace("0", "z")

        Assert.Equal({word}, CallbackWords(path, "RadSpell1", "cOur " & word & " widget"))
        CallbackWords(path, "RadSpell1", "a" & word)
        Assert.Empty(CallbackWords(path, "RadSpell1", "cOur " & word & " widget"))
    End Sub
End Class
