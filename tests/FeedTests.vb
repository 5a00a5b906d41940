''' <summary>The five feeds, read by FrMain's scan from the feed stand-in.</summary>
Public Class FeedTests
    ''' <summary>
    ''' Builds a complete RSS 2.0 document whose channel carries the given title, followed by the
    ''' items in the order given.
    ''' </summary>
    Private Shared Function Rss(title As String, ParamArray items As String()) As String
        Return "<?xml version=""1.0"" encoding=""utf-8""?><rss version=""2.0""><channel><title>" & title &
            "</title><link>http://feeds/</link><description>test</description><lastBuildDate>Mon, 14 Dec 2026 18:00:00 GMT</lastBuildDate>" &
            String.Concat(items) & "</channel></rss>"
    End Function

    ''' <summary>
    ''' The description is escaped so that its HTML travels as text inside the XML, and the pubDate
    ''' uses the "r" pattern, which formats the date as it stands and appends GMT.
    ''' </summary>
    Private Shared Function Item(title As String, description As String, link As String, published As Date) As String
        Return "<item><title>" & title & "</title><link>" & link & "</link><description>" & Security.SecurityElement.Escape(description) &
            "</description><guid>" & link & "</guid><pubDate>" & published.ToString("r") & "</pubDate></item>"
    End Function

    ''' <summary>Starts the program on a server whose feed is the document, and waits for its first reading.</summary>
    Private Shared Function Read(server As String, document As String, Optional main As FrMain = Nothing) As FrMain
        ' The order matters: the server must be chosen before Feed.Serve reads main.URL_XML, and
        ' the document must be in place before enabling RSS starts the scan.
        main = If(main, StartMain())
        main.ComboServer.SelectedItem = server
        Feed.Serve(main.URL_XML, document)
        main.CheckRssEnable.Checked = True
        ' XML_Str_Compare is filled even when the document cannot be parsed, so this wait also
        ' ends for the broken feeds in the last theory.
        Assert.True(WaitFor(Function() Not String.IsNullOrEmpty(main.XML_Str_Compare)))
        Return main
    End Function

    ''' <summary>
    ''' The kind is left unspecified, so the "r" pattern writes these clock figures unchanged as
    ''' GMT.
    ''' </summary>
    Private Shared ReadOnly Kickoff As New Date(2026, 12, 14, 17, 0, 0)
    Private Shared ReadOnly Games As String() = {
        Item("A - B", "(GRE) Aris v Lamia: 1-0", "http://games/1", Kickoff),
        Item("C - D", "(GRE) Volos v Atromitos: 0-2", "http://games/2", Kickoff.AddHours(1))}

    <Fact>
    Public Sub ScoresProListsEachGameAndTheSimulatorScrollsItsPages()
        OnUi(Sub()
                 Dim main = Read("ScoresPro", Rss("Live Soccer", Games))
                 Assert.Equal("Live Soccer", main.TitleLabel.Text)
                 ' The list converts the GMT pubDate to local time; for example, 17:00 GMT becomes
                 ' 19:00 on a machine two hours ahead.
                 Dim local = New DateTimeOffset(Kickoff, TimeSpan.Zero).LocalDateTime
                 Assert.Equal({local & " (GRE) Aris v Lamia: 1-0", local.AddHours(1) & " (GRE) Volos v Atromitos: 0-2"}, main.ListBox1.Items.Cast(Of String))
                 ' The simulator's pages keep the time as it was written in the feed, without the
                 ' local conversion that the list applies.
                 Assert.Equal({Kickoff & " (GRE) Aris v Lamia: 1-0", Kickoff.AddHours(1) & " (GRE) Volos v Atromitos: 0-2"}, main.Pages.Cast(Of String))
                 Assert.Equal({"http://games/1", "http://games/2"}, main.GameLinks.Cast(Of String))
                 ' Choosing the second game does not change the preview, which still opens on page
                 ' 1.
                 main.ListBox1.SelectedIndex = 1

                 main.SimulatorDisplayToolStripMenuItem.PerformClick()
                 Dim preview = Forms.FrmPreview
                 Assert.Equal("Preview / page: 1", preview.Text)
                 Assert.Equal(main.Pages(0), preview.LabelScroll.Text)
                 ' Pushing the label fully off its left edge makes the preview move to the next
                 ' page; after page 2 of two, it wraps back to page 1.
                 For Each page In {2, 1}
                     preview.LabelScroll.Left = -preview.LabelScroll.Width
                     Assert.True(WaitFor(Function() preview.Text = "Preview / page: " & page))
                     Assert.Equal(main.Pages(page - 1), preview.LabelScroll.Text)
                 Next
             End Sub)
    End Sub

    ''' <summary>
    ''' Writes one script call with 25 quoted fields, all "0" except home, away, both goals, league,
    ''' date and minute; goals(0) and goals(2) take the digits around the dash in "1-0".
    ''' </summary>
    Private Shared Function Record(home As String, away As String, goals As String, minute As String) As String
        Dim fields = Enumerable.Repeat("0", 25).ToArray
        fields(1) = home : fields(3) = away : fields(7) = goals(0) : fields(9) = goals(2)
        fields(15) = "Σούπερ Λίγκα" : fields(17) = "14/12" : fields(19) = minute
        Return "w(" & String.Join(",", fields.Select(Function(f) "'" & f & "'")) & ");" & vbCrLf
    End Function

    <Fact>
    Public Sub StoiximaGrListsOneLinePerGameAndOnlyLiveLeavesOutGamesNotStarted()
        OnUi(Sub()
                 Dim main = Read("StoiximaGr", "<html><head><title>" & vbCrLf & vbTab & "Το Στοίχημα" & vbCrLf & "</title></head><body><script>" & vbCrLf &
                                 Record("ΑΡΗΣ", "ΛΑΜΙΑ", "1-0", "35") & Record("ΒΟΛΟΣ", "ΟΦΗ", "0-0", "0") & Record("Swansea", "Norwich", "2-1", "80") &
                                 "</script></body></html>")
                 ' Each line puts the away team before the home team, then the minute, the goals
                 ' with a spaced dash, the league and the date in parentheses.
                 Dim live = {"ΛΑΜΙΑ ΑΡΗΣ Στο 35'  1 - 0 Σούπερ Λίγκα (Ημ. 14/12)", "Norwich Swansea Στο 80'  2 - 1 Σούπερ Λίγκα (Ημ. 14/12)"}
                 Assert.Equal({live(0), "ΟΦΗ ΒΟΛΟΣ Στο 0'  0 - 0 Σούπερ Λίγκα (Ημ. 14/12)", live(1)}, main.ListBox1.Items.Cast(Of String))

                 main.OnlyLiveChk.Checked = True
                 ' Only Live takes effect on the next reading, which the Test button forces; the
                 ' game at minute 0 drops out.
                 main.ButtonTest.PerformClick()
                 Assert.Equal(live, main.ListBox1.Items.Cast(Of String))
                 ' The simulator pages follow the filtered list rather than the whole feed.
                 Assert.Equal(live, main.Pages.Cast(Of String))
             End Sub)
    End Sub

    <Fact>
    Public Sub OpapNewsListsOnlyTheEuroItemsAndShowsTheChosenOnesHtml()
        OnUi(Sub()
                 Dim jackpot = "<p>€ 1.250.000 το τζακ-ποτ της επόμενης κλήρωσης του Λόττο, αριθμοί 4 11 19 27 38 45</p>"
                 Dim winners = "<b>€ 830.000</b> μοιράστηκαν σε δώδεκα νικητές της δεύτερης κατηγορίας του Λόττο"
                 Dim main = Read("OPAP News", Rss("Lotto", Item("Κλήρωση 1", jackpot, "http://draws/1", Kickoff),
                                                  Item("Κλήρωση 2", "<p>Δεν υπήρξαν νικητές.</p>", "http://draws/2", Kickoff),
                                                  Item("Κλήρωση 3", winners, "http://draws/3", Kickoff),
                                                  Item("Κλήρωση 4", "", "http://draws/4", Kickoff),
                                                  Item("Κλήρωση 5", "<p>€ 5.000</p>", "http://draws/5", Kickoff)))
                 ' These items yield Date.MinValue as their date, so the expected lines embed its
                 ' current-culture text.
                 Dim updated = " /" & Date.MinValue.ToString & " /"
                 ' Only items whose description contains € are listed, with tags stripped, cut to
                 ' 60 characters, and always followed by "...", even for the five-character "€
                 ' 5.000".
                 Assert.Equal({"Κλήρωση 1" & updated & "€ 1.250.000 το τζακ-ποτ της επόμενης κλήρωσης του Λόττο, αρι...",
                               "Κλήρωση 3" & updated & "€ 830.000 μοιράστηκαν σε δώδεκα νικητές της δεύτερης κατηγορ...",
                               "Κλήρωση 5" & updated & "€ 5.000..."}, main.ListBox1.Items.Cast(Of String))

                 ' The browser pane gets the chosen item's HTML (Mono's pane has no engine and shows none).
                 main.ListBox1.SelectedIndex = 1
                 ' The index counts listed rows rather than feed items, so row 1 is Κλήρωση 3, and
                 ' its raw HTML is kept with the <b> tags intact.
                 Assert.Equal(winners, main.Pages_html(1))
             End Sub)
    End Sub

    <Fact>
    Public Sub NewsListsDateAndTitleAndShowsTheChosenItemsHtml()
        OnUi(Sub()
                 Dim main = Read("News", Rss("Ειδήσεις", Item("Χιόνια στα ορεινά", "<p>Χιονοπτώσεις από το βράδυ.</p>", "http://news/1", Kickoff)))
                 ' Unlike ScoresPro, News lists the pubDate without converting it to local time,
                 ' followed by " /" and the title.
                 Assert.Equal({Kickoff & " /Χιόνια στα ορεινά"}, main.ListBox1.Items.Cast(Of String))
                 main.ListBox1.SelectedIndex = 0
                 Assert.Equal("<p>Χιονοπτώσεις από το βράδυ.</p>", main.Pages_html(0))
             End Sub)
    End Sub

    <Fact>
    Public Sub ForExListsTheBaseAndDateThenNineRates()
        OnUi(Sub()
                 ' The rates are written with invariant dots so that the JSON parses on any
                 ' culture; they run 1.5, 2.5 and so on up to 9.5.
                 Dim currencies = {"USD", "JPY", "GBP", "CAD", "HKD", "NZD", "CHF", "ZAR", "IDR"}
                 Dim main = StartMain()
                 main.ComboServer.SelectedItem = "ForEx"
                 ' The status changes as soon as ForEx is chosen, before any reading.
                 Assert.Equal("Load ForEx Feed", main.ToolStripStatusLabel.Text)
                 Read("ForEx", "{""base"":""EUR"",""date"":""2026-12-14"",""rates"":{""AUD"":1.6," &
                                 String.Join(",", currencies.Select(Function(c, i) """" & c & """:" & (i + 1.5).ToString(Globalization.CultureInfo.InvariantCulture))) & "}}", main)
                 ' A header line of base and date comes first; AUD, although first in the JSON, is
                 ' not listed, and the values are shown in the current culture.
                 Assert.Equal({"EUR rates - 2026-12-14"}.Concat(currencies.Select(Function(c, i) c & ": " & (i + 1.5))), main.ListBox1.Items.Cast(Of String))
             End Sub)
    End Sub

    <Fact>
    Public Sub TheListChangesOnlyWhenTheFeedDoesOrTestIsPressed()
        OnUi(Sub()
                 Dim main = Read("ScoresPro", Rss("Live Soccer", Games(0)))
                 main.ListBox1.Items.Add("kept")
                 ' Pumping messages for 1.5 seconds lets the scan reread the unchanged document,
                 ' which must leave the extra row in place.
                 WaitFor(Function() False, 1.5)
                 Assert.Contains("kept", main.ListBox1.Items.Cast(Of String))

                 ' A changed document rebuilds the list from scratch, which drops the extra row.
                 Feed.Serve(main.URL_XML, Rss("Live Soccer", Games))
                 Assert.True(WaitFor(Function() main.ListBox1.Items.Count = 2 AndAlso Not main.ListBox1.Items.Contains("kept")))

                 main.ListBox1.Items.Add("kept")
                 ' The Test button rebuilds the list even though the document has not changed.
                 main.ButtonTest.PerformClick()
                 Assert.Equal(2, main.ListBox1.Items.Count)
             End Sub)
    End Sub

    <Fact>
    Public Sub ServerSportAndRssEnableComeBackOnTheNextStart()
        OnUi(Sub()
                 Dim main = StartMain()
                 ' A fresh start lists only the ready line for the default server, with Soccer
                 ' selected and RSS off.
                 Assert.Equal({"Ready with: ScoresPro"}, main.ListBox1.Items.Cast(Of String))
                 ' Selecting this row must not throw, even though no page or HTML lies behind it.
                 main.ListBox1.SelectedIndex = 0 ' a row that no feed item stands behind
                 Assert.Equal("Soccer", main.ComboSport.SelectedItem)
                 Assert.False(main.CheckRssEnable.Checked)
                 main.ComboServer.SelectedItem = "News"
                 main.ComboSport.SelectedItem = "Tennis"
                 main.CheckRssEnable.Checked = True

                 ' Without wiping the saved settings, the server, the sport and RSS enable all
                 ' return as they were last set.
                 main = StartMain(fresh:=False)
                 Assert.Equal("Ready with: News", main.ListBox1.Items(0))
                 Assert.Equal("Tennis", main.ComboSport.SelectedItem)
                 Assert.True(main.CheckRssEnable.Checked)
             End Sub)
    End Sub

    <Theory>
    <InlineData("ScoresPro", "<rss version=""2.0""><channel><title>broken")>
    <InlineData("ForEx", "{""base"":""EUR"",""rates"":")>
    Public Sub AFeedThatCantBeReadLeavesTheProgramRunning(server As String, document As String)
        OnUi(Sub()
                 Dim main = Read(server, document)
                 ' An unreadable document leaves the list empty and the status on its retry text,
                 ' and scanning continues.
                 Assert.Empty(main.ListBox1.Items)
                 Assert.Equal("Trying Read Feed...", main.ToolStripStatusLabel.Text)

                 ' Serving a readable document afterwards must fill the list without a restart.
                 Feed.Serve(main.URL_XML, If(server = "ForEx", "{""base"":""EUR"",""date"":""2026-12-14"",""rates"":{}}", Rss("Live Soccer", Games)))
                 Assert.True(WaitFor(Function() main.ListBox1.Items.Count > 0))
             End Sub)
    End Sub
End Class
