Imports System.Text.RegularExpressions
Imports Xunit

''' <summary>What the page needs in a browser: its pick lists' lookup and the files it links.</summary>
Public Class BrowserSideTests

    Private Shared Function Lookup(ByVal query As String) As String
        ' A fresh Site with no sign-in is enough here, because the lookup handler does not require
        ' session state.
        Return New Site().Client.GetStringAsync("/Dialysis/Lookup.ashx?" & query).Result
    End Function

    ''' <summary>
    ''' The expected strings show that the match ignores case ("WEEK" finds all three frequencies),
    ''' that an empty query lists a whole master, and that entries are sorted by description.
    ''' </summary>
    <Theory>
    <InlineData("frequency", "WEEK", "{""suggestions"":[{""value"":""Once a week"",""data"":""F1""},{""value"":""Thrice a week"",""data"":""F3""},{""value"":""Twice a week"",""data"":""F2""}]}")>
    <InlineData("dialysistype", "haemo", "{""suggestions"":[{""value"":""Haemodiafiltration"",""data"":""HDF""},{""value"":""Haemodialysis"",""data"":""HD""}]}")>
    <InlineData("dialysatetype", "", "{""suggestions"":[{""value"":""Acetate"",""data"":""ACE""},{""value"":""Bicarbonate"",""data"":""BIC""}]}")>
    <InlineData("anticoagulant", "cit", "{""suggestions"":[{""value"":""Citrate"",""data"":""CIT""}]}")>
    Public Sub ListsTheMatchingEntriesWithTheirCodes(ByVal list As String, ByVal text As String, ByVal expected As String)
        Assert.Equal(expected, Lookup($"list={list}&query={text}"))
    End Sub

    <Fact>
    Public Sub ListsOnlyTheTypesOfTheAnticoagulantGiven()
        Assert.Equal("{""suggestions"":[{""value"":""Low molecular weight heparin"",""data"":""LMWH""},{""value"":""Unfractionated heparin"",""data"":""UFH""}]}",
                     Lookup("list=anticoagulanttype&ac=HEP&query="))
        ' Without ac, the anticoagulant code binds as NULL, so no type is listed even though
        ' "heparin" matches descriptions.
        Assert.Equal("{""suggestions"":[]}", Lookup("list=anticoagulanttype&query=heparin"))
    End Sub

    <Fact>
    Public Sub ServesEveryScriptStyleAndImageThePageLinks()
        Dim visit As New Visit()
        visit.AddRequest()
        Dim browser As Site = Site.SignedIn()
        Dim page As New Uri(New Uri(Site.BaseUrl), visit.Url())
        Dim links = Regex.Matches(browser.Get(visit.Url()).Html, "<(?:script|link|img)\b[^>]*\s(?:src|href)=[""']([^""']+)").Select(Function(m) m.Groups(1).Value).ToList()
        ' Links to .axd files are the framework's generated script resources. They stay out of
        ' this count but are still fetched below.
        Assert.Equal(12, links.Where(Function(l) Not l.Contains(".axd")).Count())
        Assert.Contains("../Img/whiteclose.png", links)
        For Each link As String In links
            ' Attribute values hold &amp; for &, so each link is decoded and then resolved against
            ' the page's own address, as a browser would.
            Dim response = browser.Client.GetAsync(New Uri(page, Net.WebUtility.HtmlDecode(link))).Result
            Assert.True(response.IsSuccessStatusCode, link & " answered " & response.StatusCode)
        Next
    End Sub
End Class
