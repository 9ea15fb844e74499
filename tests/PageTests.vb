''' <summary>
''' The jobs of rakutenweb.aspx, through the site as the start command serves it, with the
''' stand-in's catalogue (stubs/catalogue.tsv) behind it.
''' </summary>
Public Class PageTests
    Implements IClassFixture(Of Site)

    ''' <summary>
    ''' The row names as Site.Names reads them from the grid's links, shortened with "…". Every
    ''' Names assertion compares whole arrays, so row order is checked as well as membership.
    ''' </summary>
    Private Const Eco As String = "折りたたみエコバッグ…"
    Private Const Nylon As String = "ナイロンリュックバッ…"
    Private Const Tote As String = "帆布トートバッグ ナ…"
    Private Const Shoulder As String = "本革ショルダーバッグ…"
    ''' <summary>
    ''' This is one Site on port 18080, serving src unchanged and shared by every test in the class
    ''' through IClassFixture. Tests that need a different autosearch value start their own copy on
    ''' another port instead.
    ''' </summary>
    Private ReadOnly site As Site

    Public Sub New(ByVal site As Site)
        Me.site = site
    End Sub

    <Fact>
    Public Sub SearchFromQueryStringListsAvailableItemsByPrice()
        ' Only p is restricted; minp, maxp and NGkey are empty and both flags are 0. The test
        ' therefore expects all four catalogue rows.
        Dim html As String = site.GetPage("rakutenweb.aspx?p=%E3%83%90%E3%83%83%E3%82%B0&minp=&maxp=&NGkey=&send=0&offflag=0")
        Assert.Equal("バッグの検索結果", Site.Label1(html))
        Assert.Equal({Eco, Nylon, Tote, Shoulder}, Site.Names(html))
        ' Site.Names relies on this link shape. The affiliate prefix takes affID from Web.config,
        ' and the item URL follows as a lower-case percent-encoded pc parameter.
        Assert.Contains("<A href=""http://hb.afl.rakuten.co.jp/hgc/" & Site.Setting("affID") & "/?pc=http%3a%2f%2fitem.example.jp%2fshop-d%2feco%2f"" target=""_blank"">" & Eco & "</A>", html)
        ' These three checks cover a price cell with and without the card.gif icon, and an image
        ' cell with a picture and with the NoImage text.
        Assert.Contains("<td>￥980<br><img src=""card.gif""></td><td><img src=""http://image.example.jp/shop-d/eco.jpg""></td>", html)
        Assert.Contains("<td>￥2480<br><img src=""card.gif""></td><td>NoImage</td>", html)
        Assert.Contains("<td>￥12800</td>", html)
    End Sub

    <Fact>
    Public Sub ButtonPostbackRedirectsToTheQueryString()
        ' A first GET collects the ASP.NET hidden fields whose names start with "__". They are
        ' posted back with the form so that the request is accepted as a Button1 postback. The
        ' regex needs name, id and value in that order.
        Dim form As String = site.GetPage("rakutenweb.aspx")
        Dim fields As New Dictionary(Of String, String) From {
            {"TextBox1", "バッグ"}, {"TextBox2", "1000"}, {"TextBox3", "5000"}, {"TextBox4", "革"}, {"CheckBox1", "on"}, {"Button1", "検索"}}
        For Each hidden As Match In Regex.Matches(form, "name=""(__\w+)"" id=""\w+"" value=""([^""]*)""")
            fields(hidden.Groups(1).Value) = hidden.Groups(2).Value
        Next
        ' Http never follows redirects, so the 302 itself reaches the assertion.
        Dim answer As HttpResponseMessage = Site.Http.PostAsync(site.Url("rakutenweb.aspx"), New FormUrlEncodedContent(fields)).Result
        Assert.Equal(HttpStatusCode.Found, answer.StatusCode)
        Dim location As String = answer.Headers.Location.OriginalString
        ' Here the page itself encodes the query, with lower-case escapes. CheckBox1 "on" comes
        ' back as send=1 and TextBox4 as NGkey. EndsWith ignores whatever precedes the page name.
        Assert.EndsWith("rakutenweb.aspx?p=%e3%83%90%e3%83%83%e3%82%b0&minp=1000&maxp=5000&NGkey=%e9%9d%a9&send=1&offflag=0", location)
        ' Following the redirect leaves only Tote. The 1000–5000 range drops Eco and Shoulder, and
        ' send=1 drops Nylon, which matches the single-option cases below.
        Assert.Equal({Tote}, Site.Names(site.GetPage(location.Substring(location.IndexOf("rakutenweb.aspx")))))
    End Sub

    <Fact>
    Public Sub AutoSearchRunsTheFixedSearchAndHidesTheInputs()
        ' A separate copy on its own port, with autosearch 1 in its Web.config. Using disposes it,
        ' which stops its processes and deletes its temporary folder.
        Using copy As New Site(18090, "1")
            Dim html As String = copy.GetPage("rakutenweb.aspx")
            Assert.Equal(Site.Setting("searchword") & "の検索結果", Site.Label1(html))
            Assert.Equal({Eco, Nylon, Tote, Shoulder}, Site.Names(html))
            ' A missing id attribute means the control is not rendered at all, not just hidden by
            ' styling.
            For Each hidden As String In {"Label2", "Label3", "Label4", "Label5", "Label6", "TextBox1", "TextBox2", "TextBox3", "TextBox4", "CheckBox1", "CheckBox2", "Button1"}
                Assert.DoesNotContain("id=""" & hidden & """", html)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub TitleAndMetaTagsComeFromWebConfig()
        Dim html As String = site.GetPage("rakutenweb.aspx")
        ' \s* lets the page put whitespace or line breaks around the title text.
        Assert.Matches("<title>\s*" & Site.Setting("FormTitle") & "\s*</title>", html)
        Assert.Contains("<meta name=""keywords"" content=""" & Site.Setting("keyString") & """", html)
        Assert.Contains("<meta name=""description"" content=""" & Site.Setting("descString") & """", html)
    End Sub

    <Theory>
    <InlineData("", "キーワードを入力してボタンをクリック！")>
    <InlineData("?p=%E3%83%90%E3%83%83%E3%82%B0&minp=1,000", "最小価には数字を入力！")>
    <InlineData("?p=%E3%83%90%E3%83%83%E3%82%B0&maxp=-5", "最大価格には角数字を入力！")>
    <InlineData("?p=%E9%9D%B4", "商品が見つかりません")>
    Public Sub ErrorPathsShowTheirMessageAndNoGrid(ByVal query As String, ByVal message As String)
        Dim html As String = site.GetPage("rakutenweb.aspx" & query)
        Assert.Equal(message, Site.Label1(html))
        ' A missing DataGrid1 means no results table was rendered on the error path.
        Assert.DoesNotContain("DataGrid1", html)
    End Sub

    <Theory>
    <InlineData("&NGkey=%E9%9D%A9", "折りたたみエコバッグ…|ナイロンリュックバッ…|帆布トートバッグ ナ…")>
    <InlineData("&send=1", "折りたたみエコバッグ…|帆布トートバッグ ナ…")>
    <InlineData("&offflag=1", "折りたたみエコバッグ…|本革ショルダーバッグ…")>
    <InlineData("&minp=1000&maxp=5000", "ナイロンリュックバッ…|帆布トートバッグ ナ…")>
    Public Sub SearchOptionsNarrowTheResults(ByVal options As String, ByVal names As String)
        ' Each option is added to the keyword alone. NGkey 革 removes Shoulder; send=1 keeps Eco
        ' and Tote; offflag=1 keeps Eco and Shoulder; the price range keeps Nylon and Tote.
        Dim html As String = site.GetPage("rakutenweb.aspx?p=%E3%83%90%E3%83%83%E3%82%B0" & options)
        Assert.Equal(names.Split("|"c), Site.Names(html))
    End Sub

    <Fact>
    Public Sub AutosearchOtherThanZeroOrOneIsASettingError()
        ' autosearch 2 lies outside 0 and 1. The page should report a setting error even when a
        ' keyword is given.
        Using copy As New Site(18100, "2")
            Assert.Equal("設定値エラー", Site.Label1(copy.GetPage("rakutenweb.aspx?p=%E3%83%90%E3%83%83%E3%82%B0")))
        End Using
    End Sub

    <Fact>
    Public Sub UnreachableServiceShowsTheGenericError()
        Using copy As New Site(18110, "0")
            Process.GetProcessById(copy.StandInPid).Kill()
            Assert.Equal("エラーにより表示できません", Site.Label1(copy.GetPage("rakutenweb.aspx?p=%E3%83%90%E3%83%83%E3%82%B0")))
        End Using
    End Sub

    <Fact>
    Public Sub SoapClientSearchesSyncAndAsync()
        Dim client As New rakutenwebservice.ItemSearch20071025Service.ItemSearch20071025Service With {
            .Url = "http://127.0.0.1:" & (site.Port + 3) & "/", .Proxy = New WebProxy()}
        Dim param As New rakutenwebservice.ItemSearch20071025Service.itemSearchParam With {
            .developerId = "test", .keyword = "バッグ", .maxPrice = "5000", .sort = "-itemPrice"}
        ' maxPrice 5000 removes the 12800 row. The stub then sorts the rest by -itemPrice, giving
        ' 3980, 2480, 980.
        Dim result As rakutenwebservice.ItemSearch20071025Service.itemSearchResult = client.operationItemSearch(param)
        Assert.Equal("Success", result.status)
        Assert.Equal({3980L, 2480L, 980L}, result.itemArray.Select(Function(i) i.itemPrice))
        ' With no callback, EndoperationItemSearch blocks until the asynchronous call finishes.
        ' Its rows must match the synchronous result in the same order.
        Dim later As rakutenwebservice.ItemSearch20071025Service.itemSearchResult = client.EndoperationItemSearch(client.BeginoperationItemSearch(param, Nothing, Nothing))
        Assert.Equal(result.itemArray.Select(Function(i) i.itemName), later.itemArray.Select(Function(i) i.itemName))
    End Sub
End Class
