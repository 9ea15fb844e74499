' Renders a product search page. Page_Load sets the title and the keyword and description meta
' tags from appSettings, then decides the search terms, calls the item search web service and
' shows available items as HTML rows in DataGrid1. The autosearch setting picks the mode: "1" runs
' a fixed search from settings with the inputs hidden, "0" takes the terms from the query string,
' and any other value shows a settings error. In interactive mode Button1 posts back,
' Button1_Click turns the inputs into a query string and redirects, and the resulting GET request
' runs the search.
Imports System
Imports System.Configuration
Imports System.Data
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Web
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports rakutenwebservice.ItemSearch20071025Service



Partial Public Class rakutenweb
    Inherits System.Web.UI.Page

#Region "rakutenweb"

    ''' <summary>
    ''' Search keyword for this request; ASP.NET creates the page object per request, so this value
    ''' never carries over between requests.
    ''' </summary>
    Dim word As String

    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Page.Header.Title = ConfigurationManager.AppSettings("FormTitle")

        Dim hm1 As New HtmlMeta
        Dim hm2 As New HtmlMeta
        hm1.Name = "keywords"
        hm1.Content = ConfigurationManager.AppSettings("keyString")
        hm2.Name = "description"
        hm2.Content = ConfigurationManager.AppSettings("descString")

        Page.Header.Controls.Add(hm1)
        Page.Header.Controls.Add(hm2)


        ' A missing autosearch key yields Nothing, which VB compares as an empty string, so it
        ' matches neither "1" nor "0" and lands in the settings error branch.
        If ConfigurationManager.AppSettings("autosearch") = "1" Then
            '設定の制定してるキーワード
            Label1.Text = word
            word = ConfigurationManager.AppSettings("searchword")
            TextBox2.Text = ConfigurationManager.AppSettings("searchminp")
            TextBox3.Text = ConfigurationManager.AppSettings("searchmaxp")
            TextBox4.Text = ConfigurationManager.AppSettings("searchNGkey")
            ' In fixed mode only the result label and the grid stay visible; CheckBox1 and
            ' CheckBox2 are hidden, but their Checked state still feeds the keyword below.
            Label2.Visible = False
            Label3.Visible = False
            Label4.Visible = False
            Label5.Visible = False
            Label6.Visible = False
            TextBox1.Visible = False
            TextBox2.Visible = False
            TextBox3.Visible = False
            TextBox4.Visible = False
            CheckBox1.Visible = False
            CheckBox2.Visible = False
            Button1.Visible = False

        ElseIf ConfigurationManager.AppSettings("autosearch") = "0" Then
            ' Controls are filled from the query string only on a GET, so a postback keeps what
            ' the user typed. A send or offflag value other than "1" or "0" leaves that checkbox
            ' as it was.
            If Not IsPostBack Then
                TextBox1.Text = Request.QueryString("p")
                TextBox2.Text = Request.QueryString("minp")
                TextBox3.Text = Request.QueryString("maxp")
                TextBox4.Text = Request.QueryString("NGkey")

                If Request.QueryString("send") = "1" Then
                    CheckBox1.Checked = True
                ElseIf Request.QueryString("send") = "0" Then
                    CheckBox1.Checked = False
                End If
                If Request.QueryString("offflag") = "1" Then
                    CheckBox2.Checked = True
                ElseIf Request.QueryString("offflag") = "0" Then
                    CheckBox2.Checked = False
                End If
            End If
            ' An empty keyword box ends the load here with only the prompt, before any service
            ' call.
            If TextBox1.Text = "" Then
                Label1.Text = "キーワードを入力してボタンをクリック！"
                Return
            ElseIf Not TextBox1.Text = "" Then
                ' word comes from query string p, not from TextBox1; the two agree on the GET
                ' after the redirect, because TextBox1 was just filled from p.
                word = Request.QueryString("p")
            End If
        Else
            Label1.Text = "設定値エラー"
            Return
        End If
        Try

            ' The keyword is HTML-encoded because label text is rendered as raw HTML.
            Label1.Text = HttpUtility.HtmlEncode(word) & "の検索結果"

            Dim tbl As New DataTable()
            ' ("商品名", "価格", "商品画像")として列を設定 (型はstringとする)
            tbl.Columns.Add(New DataColumn("商品名", GetType(String)))
            tbl.Columns.Add(New DataColumn("価格", GetType(String)))
            tbl.Columns.Add(New DataColumn("画像", GetType(String)))
            Dim row As DataRow

            Dim itemSearchResultItems() As itemSearchResultItem ' Web Service に渡す結果
            Dim itemSearchResultElement As itemSearchResultItem 'Web Service に渡す結果の要素
            Dim itemSearchService As ItemSearch20071025Service.ItemSearch20071025Service = New ItemSearch20071025Service.ItemSearch20071025Service() ' Web Service のインスタンス
            Dim Counter As Integer          ' ループカウンタ
            ' Web Service に渡すパラメータを設定
            'app.configで設定値を指定してる
            Dim itemSearchParam As New itemSearchParam()
            itemSearchParam.apiVersion = "1.11"             ' APIバージョン
            itemSearchParam.developerId = ConfigurationManager.AppSettings("ID")
            itemSearchParam.affiliateId = ConfigurationManager.AppSettings("affID")
            itemSearchParam.field = "0"          ' TwoWayか画像とレビュー両方ほしいときは0?
            itemSearchParam.sort = "+itemPrice"

            ' Extra terms are appended to the keyword; for example, "bag" with both boxes checked
            ' becomes "bag 送料無料 %OFF", and with neither box checked it stays "bag".
            If CheckBox1.Checked = True Then
                itemSearchParam.keyword = word & " 送料無料"
            Else
                itemSearchParam.keyword = word
            End If
            If CheckBox2.Checked = True Then
                itemSearchParam.keyword = itemSearchParam.keyword & " %OFF"
            Else
                itemSearchParam.keyword = itemSearchParam.keyword
            End If

            ' A price bound accepts only a run of digits. "1500" is sent, an empty box leaves the
            ' bound unset, and "1,500" or "-5" stops with a message. In .NET, \d also matches
            ' non-ASCII decimal digits such as full-width ones.
            If System.Text.RegularExpressions.Regex.IsMatch(TextBox2.Text, "^\d+$") = True Then
                itemSearchParam.minPrice = TextBox2.Text
            ElseIf TextBox2.Text = "" Then

            Else
                Label1.Text = "最小価には数字を入力！"
                Return
            End If

            If System.Text.RegularExpressions.Regex.IsMatch(TextBox3.Text, "^\d+$") = True Then
                itemSearchParam.maxPrice = TextBox3.Text
            ElseIf TextBox3.Text = "" Then

            Else
                Label1.Text = "最大価格には角数字を入力！"
                Return
            End If
            ' An empty NG keyword box leaves NGKeyword unset.
            If Not TextBox4.Text = "" Then
                itemSearchParam.NGKeyword = TextBox4.Text
            End If

            ' Web Service の実行
            Dim itemSearchResult As itemSearchResult = itemSearchService.operationItemSearch(itemSearchParam)

            ' 結果を表示
            If itemSearchResult.status = "Success" Then ' 実行成功
                ' 最初から順に
                itemSearchResultItems = itemSearchResult.itemArray
                ' If itemArray is Nothing, reading Length throws here, and the Catch message is
                ' shown instead.
                For Counter = 0 To itemSearchResultItems.Length - 1
                    itemSearchResultElement = itemSearchResultItems(Counter)

                    ' Only items whose availability flag is 1 become rows; all others are skipped.
                    If itemSearchResultElement.availability = 1 Then
                        '配列に格納
                        row = tbl.NewRow()
                        'アフィリエイトリンクを作成
                        row(0) = "<A href=""http://hb.afl.rakuten.co.jp/hgc/" + itemSearchParam.affiliateId + "/?pc=" + HttpUtility.UrlEncode(itemSearchResultElement.itemUrl) + """ target=""_blank"">" + HttpUtility.HtmlEncode(Mid(itemSearchResultElement.itemName, 1, 10)) + "…</A><br>"
                        row(1) = "￥" & itemSearchResultElement.itemPrice
                        If itemSearchResultElement.creditCardFlag = 1 Then
                            row(1) &= "<br><img src=" & """card.gif""" & ">"
                        End If
                        '画像があったら
                        If itemSearchResultElement.imageFlag = 1 Then
                            ' An imageFlag other than 1 or 0 leaves the image cell empty (DBNull).
                            row(2) = "<img src=" & """" & HttpUtility.HtmlAttributeEncode(itemSearchResultElement.smallImageUrl) & """" & ">"
                        ElseIf itemSearchResultElement.imageFlag = 0 Then
                            row(2) = "NoImage"
                        End If
                        tbl.Rows.Add(row)
                        ' The grid is rebound after every added row, so it ends up showing the
                        ' whole table; when no item passes the availability check, it is never
                        ' bound.
                        DataGrid1.DataSource = tbl
                        DataGrid1.DataBind()

                    End If
                Next Counter
            ElseIf itemSearchResult.status = "NotFound" Then ' 商品が見つからない
                Label1.Text = "商品が見つかりません"
            ElseIf itemSearchResult.status = "ServerError" Then ' サービス内部エラー
                Label1.Text = "サービスエラーです"
            ElseIf itemSearchResult.status = "ClientError" Then  ' パラメータエラー
                Label1.Text = "入力エラーです"
            ElseIf itemSearchResult.status = "Maintenance" Then ' サービスメンテナンス中
                ' Any status not matched here leaves Label1 showing the result heading with no
                ' rows.
                Label1.Text = "メンテナンス中です"
            End If
        Catch
            ' Any exception from the service call or from result handling replaces the label with
            ' a generic message, and the exception itself is discarded.
            Label1.Text = "エラーにより表示できません"
        End Try
    End Sub


    Protected Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim sendMinP As String
        Dim sendMaxP As String
        Dim enc_NGkey, enc_key As String
        Dim Send As String

        ' Builds the query string that Page_Load reads back on the next GET. The keyword and NG
        ' keyword are URL-encoded as UTF-8, the price boxes are passed as typed, and each checkbox
        ' becomes "1" or "0". For example, keyword "bag", minimum 100, other boxes empty and only
        ' CheckBox1 checked gives p=bag&minp=100&maxp=&NGkey=&send=1&offflag=0.
        Dim enc As Encoding = System.Text.Encoding.UTF8
        enc_NGkey = HttpUtility.UrlEncode(TextBox4.Text, enc)
        enc_key = HttpUtility.UrlEncode(TextBox1.Text, enc)
        sendMinP = TextBox2.Text
        sendMaxP = TextBox3.Text
        Dim offSend As String

        If CheckBox1.Checked = True Then
            Send = "1"
        ElseIf CheckBox1.Checked = False Then
            Send = "0"
        End If

        If CheckBox2.Checked = True Then
            offSend = "1"
        ElseIf CheckBox2.Checked = False Then
            offSend = "0"
        End If


        ' The redirect ends this postback, so the search runs in a fresh GET where IsPostBack is
        ' False and the controls are refilled from this URL.
        Response.Redirect("rakutenweb.aspx?p=" & enc_key & "&minp=" & sendMinP & "&maxp=" & sendMaxP & "&NGkey=" & enc_NGkey & "&send=" & Send & "&offflag=" & offSend)
    End Sub

    Protected Sub Page_PreRenderComplete(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PreRenderComplete
        Dim cs As ClientScriptManager = Page.ClientScript

        ' Replaces Button1's client OnClick attribute with the postback script from
        ' ClientScriptManager, using an empty event argument. It is set at PreRenderComplete, just
        ' before rendering, so this is the value written to the page.
        Button1.Attributes("OnClick") = cs.GetPostBackEventReference(Button1, "")
    End Sub

#End Region
End Class
