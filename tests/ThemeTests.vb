Option Strict On
Option Explicit On

Imports System.Text.RegularExpressions
Imports Xunit

''' <summary>
''' Reads what the example page sends back: each skin of the project's ASP.CP, and the style
''' sheets it links. The site has no .skin files, so every skin seen here comes from ASP.CP.
''' </summary>
Public Class ThemeTests
    Implements IClassFixture(Of Site)

    ''' <summary>
    ''' xUnit makes one Site per test class through IClassFixture, so every fact checks the same
    ''' single fetch of the page.
    ''' </summary>
    Private ReadOnly site As Site

    Public Sub New(ByVal site As Site)
        Me.site = site
    End Sub

    <Fact>
    Public Sub ReportsMenuWearsTheSknReportsSkin()
        ' Assert.Contains compares literally, so the skin's style properties must appear in
        ' exactly this order and spelling.
        Assert.Contains("<div id=""menuReports"" style=""background-color:#FCFCFC;color:#006699;height:20px;font-family:Verdana;font-weight:bold;font-size:11px;"">", site.Page)
        ' Static items of this skin are 135px wide and dynamic ones 280px; the highlighted rules
        ' repeat those widths.
        Assert.Contains("#menuReports a.static { width:135px;", site.Page)
        Assert.Contains("#menuReports a.dynamic { height:20px;width:280px;", site.Page)
        Assert.Contains("#menuReports a.static.highlighted { border-color:#284E98;border-width:0px;border-style:Solid;height:20px;width:135px; }", site.Page)
        Assert.Contains("#menuReports a.dynamic.highlighted { border-color:#284E98;border-width:0px;border-style:Solid;height:20px;width:280px; }", site.Page)
        ' The menu's startup script must carry the skin's 500 ms disappear delay and horizontal
        ' orientation.
        Assert.Contains("element: 'menuReports', disappearAfter: 500, orientation: 'horizontal'", site.Page)
    End Sub

    <Fact>
    Public Sub MenuWithoutSkinIdWearsTheDefaultMenuSkin()
        ' Unlike menuReports, the default skin sets no background colour, and its dynamic items
        ' are 250px rather than 280px.
        Assert.Contains("<div id=""menuMain"" style=""color:#333333;height:20px;font-family:Verdana;font-weight:bold;font-size:11px;"">", site.Page)
        Assert.Contains("#menuMain a.static.highlighted { border-color:#284E98;border-width:0px;border-style:Solid;height:20px;width:135px; }", site.Page)
        Assert.Contains("#menuMain a.dynamic.highlighted { border-color:#284E98;border-width:0px;border-style:Solid;height:20px;width:250px; }", site.Page)
        Assert.Contains("element: 'menuMain', disappearAfter: 500, orientation: 'horizontal'", site.Page)
    End Sub

    <Fact>
    Public Sub FormControlsWearTheirClasses()
        ' Each control must carry the CSS class its skin gives it; the input checks match only the
        ' id and class pair, not the whole tag.
        Assert.Contains("<div id=""panelDetails"" class=""all"">", site.Page)
        Assert.Contains("<span id=""labelTitle"" class=""headertext"">", site.Page)
        Assert.Contains("<span id=""labelName"" class=""all"">", site.Page)
        Assert.Contains("id=""textName"" class=""textbox""", site.Page)
        Assert.Contains("id=""listKind"" class=""combo""", site.Page)
        Assert.Contains("id=""fileReport"" class=""combo""", site.Page)
        Assert.Contains("id=""buttonSave"" class=""btn""", site.Page)
    End Sub

    <Fact>
    Public Sub GridWearsTheGridSkin()
        ' The table tag, including its cellpadding and rules attributes, must match exactly as the
        ' grid skin renders it.
        Assert.Contains("<table cellspacing=""0"" cellpadding=""4"" rules=""cols"" id=""grid"" style=""background-color:White;border-color:#F2F2F2;border-width:1px;border-style:Solid;color:Black;border-collapse:collapse;"">", site.Page)
        Assert.Contains("<tr style=""background-color:#1A2F4C;color:White;font-weight:bold;font-size:12px;"">", site.Page)
        ' Exactly three rows carry the row style, one for each of North, South and East bound in
        ' Default.aspx.vb, so the header row never counts.
        Assert.Equal(3, Regex.Matches(site.Page, "<tr class=""all"" style=""background-color:White;color:#333333;"">").Count)
    End Sub

    <Fact>
    Public Sub PageLinksTheFourStyleSheetsInOrder()
        Dim sheets = {"Default.css", "hoverbox.css", "ie_fixes.css", "jqueryslidemenu.css"}
        Dim links = Regex.Matches(site.Page, "<link href=""App_Themes/CP/([^""]+)"" type=""text/css"" rel=""stylesheet"" />")
        ' Assert.Equal on two sequences checks count and order, so a missing, extra or reordered
        ' link fails.
        Assert.Equal(sheets, links.Select(Function(link) link.Groups(1).Value))
        For Each sheet In sheets
            ' Every linked sheet must also be served with status 200 and a text/css media type.
            Dim response = site.Client.GetAsync(site.Root & "App_Themes/CP/" & sheet).Result
            Assert.Equal(Net.HttpStatusCode.OK, response.StatusCode)
            Assert.Equal("text/css", response.Content.Headers.ContentType.MediaType)
        Next
        Dim css = site.Client.GetStringAsync(site.Root & "App_Themes/CP/Default.css").Result
        For Each cssClass In {"textbox", "all", "btn", "combo", "headertext", "menuItem"}
            ' Each class needs a rule in Default.css: the name as a whole word, then a brace block
            ' with at least one colon, so .textbox matches but .textboxwide does not.
            Assert.Matches("\." & cssClass & "\b[^{]*\{[^}]*:", css)
        Next
    End Sub
End Class
