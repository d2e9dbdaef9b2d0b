''' <summary>
''' Each example page used over HTTP as a browser would.
''' </summary>
Public Class PageTests
    ''' <summary>
    ''' Posts the checkbox choices with the Apply button and expects the rendered client settings to
    ''' name a handler only for the four checked events and an empty string for every other event.
    ''' </summary>
    <Fact>
    Public Sub ClientSideEventsApplySetsTheCheckedHooks()
        Const path As String = "/ClientSideEvents/Default.aspx"
        Dim page As String = Post(path, GetPage(path), "CheckStarted", "on", "CheckCancelled", "on", "WordIgnored", "on", "ChangeUndone", "on", "ApplyFilter", "Apply")

        Assert.Contains("""started"":""onCheckStarted"",""finished"":"""",""cancelled"":""onCheckCancelled"",""closing"":""""", page)
        Assert.Contains("""corrected"":"""",""ignored"":""onWordIgnored"",""wordAdded"":"""",""ignoreUndone"":"""",""changeUndone"":""onChangeUndone""", page)
    End Sub

    <Fact>
    Public Sub DynamicCreationChecksItsTextBox()
        Dim page As String = GetPage("/Programming/DynamicCreation/Default.aspx")
        ' The regex only matches when the value attribute comes directly before name="text1"; if
        ' it doesn't match, text is empty and the callback checks only the prefix.
        Dim text As String = Regex.Match(page, "value=""([^""]*)"" name=""text1""").Groups(1).Value

        ' The callback argument is "c" followed by the box's own text, and the test expects
        ' exactly these four words back as mistakes, in this order.
        Assert.Equal({"Thisz", "boz", "delibirate", "mistakrs"}, CallbackWords("/Programming/DynamicCreation/Default.aspx", "spell1", "c" & text))
    End Sub

    <Fact>
    Public Sub CustomDictionaryAcceptsAnAddedWord()
        Const path As String = "/Programming/CustomDictionary/Default.aspx"
        ' The word is new on each run, so the first check reports it as unknown even if earlier
        ' runs added other words to the dictionary.
        Dim word As String = "Qx" & Guid.NewGuid().ToString("N").Substring(0, 6).Replace("0", "z")

        Assert.Equal({word}, CallbackWords(path, "RadSpell1", "cOur " & word & " widget"))
        ' The same word is sent with an "a" prefix; the next assertion expects that call to make
        ' the check come back with no mistakes.
        CallbackWords(path, "RadSpell1", "a" & word)
        Assert.Empty(CallbackWords(path, "RadSpell1", "cOur " & word & " widget"))
    End Sub

    ''' <summary>
    ''' The postback target of a grid command link, by its text and row.
    ''' </summary>
    Private Function GridCommand(ByVal page As String, ByVal command As String, ByVal row As Integer) As String
        ' Anchors are matched by their HTML-encoded __doPostBack('target','') href and their exact
        ' link text, and row picks among the matches; too few matches throws. The command text
        ' goes into the pattern as is.
        Return Regex.Matches(page, "__doPostBack\(&#39;([^&]+)&#39;,&#39;&#39;\)"">" & command & "<")(row).Groups(1).Value
    End Function

    <Fact>
    Public Sub GridSpellEditsCancelsUpdatesAndDeletesNews()
        Const path As String = "/Programming/GridSpell/Default.aspx"
        Dim page As String = GetPage(path)
        Assert.Contains("03/01/2006", page)

        ' Each postback is sent from the page that the previous step returned, so the view state
        ' matches the grid state being acted on.
        Dim editing As String = Post(path, page, "__EVENTTARGET", GridCommand(page, "Edit", 0))
        Dim editBox As String = Regex.Match(editing, "<textarea [^>]*name=""([^""]+)""").Groups(1).Value
        Assert.EndsWith("textBox1", editBox)
        Assert.DoesNotContain("<textarea", Post(path, editing, "__EVENTTARGET", GridCommand(editing, "Cancel", 0)))

        ' The new text goes under the textarea's generated name, found above. The test expects
        ' this update of row 0 to replace the news item dated 03/01/2006.
        page = Post(path, editing, editBox, "Updated news text.", "__EVENTTARGET", GridCommand(editing, "Update", 0))
        Assert.Contains("Updated news text.", page)
        Assert.DoesNotContain("03/01/2006", page)

        ' Row 2 means the third Delete link on the updated page.
        page = Post(path, page, "__EVENTTARGET", GridCommand(page, "Delete", 2))
        Assert.DoesNotContain("Skins change the look", page)
        Assert.Contains("Updated news text.", page)
    End Sub

    <Fact>
    Public Sub ServiceAnswersASoapCall()
        Dim service As New Telerik.SpellExamplesVB.Programming.ServerApi.SpellCheckerService()
        service.Url = Root & "/Programming/ServerApi/SpellCheckerServiceVB.asmx"
        Dim errors = service.SpellCheckText("A mistaek here")

        Assert.Equal("mistaek", errors.Single().MistakenWord)
        ' In "A mistaek here", "A" is at 0 and the space at 1, so the word starts at offset 2.
        Assert.Equal(2, errors(0).OffsetInText)
        Assert.Contains("mistake", errors(0).Suggestions)
    End Sub

    <Fact>
    Public Sub ServerApiListsMistakesWithSuggestions()
        Const path As String = "/Programming/ServerApi/Default.aspx"
        Dim page As String = Post(path, GetPage(path), "text", "A mistaek and anothr", "spellButton", "Check")

        ' wordLabel_\d matches one digit only, so it finds labels 0 to 9.
        Assert.Equal({"mistaek", "anothr"}, From m As Match In Regex.Matches(page, "wordLabel_\d"" [^>]*>([^<]*)<") Select m.Groups(1).Value)
        Assert.Contains("<option value=""another"">", page)
    End Sub

    <Fact>
    Public Sub SkinPickedRestylesTheSpellControl()
        Const path As String = "/Skin/Default.aspx"
        Dim page As String = GetPage(path)
        Assert.Contains("Skins/Default/Spell.css", page)

        ' RadioButtonList1_1 is the second item's id, and the event target makes the page handle
        ' the change as a postback from that item.
        page = Post(path, page, "RadioButtonList1", "Office", "__EVENTTARGET", "RadioButtonList1_1")
        Assert.Contains("Skins/Office/Spell.css", page)
        Assert.Contains("value=""Office"" checked=""checked""", page)
    End Sub

    <Fact>
    Public Sub WhatsNewSavesOnlyASpelledText()
        Const path As String = "/WhatsNew/Default.aspx"
        Dim page As String = GetPage(path)

        ' Every save posts from the same first page, so the tries don't affect each other.
        Dim saved As String = Post(path, page, "textBox1", "Thisz is rong.", "__EVENTTARGET", "saveButton")
        Assert.DoesNotContain("Thank you.", saved)
        Assert.Contains("The text has spelling mistakes", saved)
        Assert.Contains("Thank you.", Post(path, page, "textBox1", "This is right.", "__EVENTTARGET", "saveButton"))

        Const email As String = "Write to jdoez@exampel.com"
        Assert.DoesNotContain("Thank you.", Post(path, page, "textBox1", email, "__EVENTTARGET", "saveButton"))
        page = Post(path, page, "ignoreEmails", "on", "__EVENTTARGET", "ignoreEmails")
        ' Browsers leave unchecked boxes out of a post, so ignoreEmails must be sent as "on"
        ' again, or the save would run with the option off.
        Assert.Contains("Thank you.", Post(path, page, "ignoreEmails", "on", "textBox1", email, "__EVENTTARGET", "saveButton"))
    End Sub

    <Fact>
    Public Sub WhatsNewPhoneticSwitchesTheSuggestions()
        Const path As String = "/WhatsNew/Default.aspx"
        Dim page As String = Post(path, GetPage(path), "phoneticAlgorithm", "on", "__EVENTTARGET", "phoneticAlgorithm")
        Dim result As String = Post(path, page, "phoneticAlgorithm", "on", "__CALLBACKID", "spell1", "__CALLBACKPARAM", "cdelibirate")

        Assert.Contains("""deliberate""", result)
        Assert.DoesNotContain("""liberate""", result)
        ' The same callback from a fresh page, without the phonetic option, is expected to suggest
        ' "liberate".
        Assert.Contains("""liberate""", Post(path, GetPage(path), "__CALLBACKID", "spell1", "__CALLBACKPARAM", "cdelibirate"))
    End Sub
End Class
