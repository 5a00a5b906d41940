Imports System.Net
Imports System.IO
Imports System.Xml
Imports System.ServiceModel.Syndication
Imports System.Text.RegularExpressions
Imports Newtonsoft.Json
Imports System.ComponentModel


Public Class FrMain
    'Variables
    Public XML_Str_Compare As String
    ''' <summary>
    ''' Raw body of the latest download, written by BackgroundWorker1_DoWork and JsonParse. For the
    ''' betting page it is cut so that it starts at the first "w(" call.
    ''' </summary>
    Public XML_Str_Getting As String
    Public Title_Of_Document As String = "Title"
    ''' <summary>
    ''' Address currently fetched. ComboServer_SelectedIndexChanged replaces it with one of the
    ''' constants below.
    ''' </summary>
    Public URL_XML As String = "http://www.scorespro.com/rss2/live-soccer.xml"
    Public ScoresPro_Soccer As String = "http://www.scorespro.com/rss2/live-soccer.xml"
    Public OPAP_News As String = "http://applications.opap.gr/gamefeeds/feeds/games/lotto.rss"
    Public ImportantNews As String = "http://www.news.gr/rss.ashx?colid=2"
    Public InGrGreece As String = "http://rss.in.gr/feed/news/greece/"
    Public ToStoiximaGr As String = "http://www.tostoixima.gr/live_soccer_main.aspx?id=3"
    Public FixerForEx As String = "http://api.fixer.io/latest"
    ''' <summary>
    ''' Score-feed item ids, kept in the same order as the list box rows so that a selected index
    ''' maps straight to a link.
    ''' </summary>
    Public GameLinks As New ArrayList
    ''' <summary>
    ''' Pages and Pages_html run parallel to ListBox1 rows: Pages holds plain text and Pages_html
    ''' holds raw summaries. The tick handler clears all three lists together.
    ''' </summary>
    Public Pages As New ArrayList
    Public Pages_html As New ArrayList


    'Form Load
    Private Sub FrMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Assigning SelectedItem raises the change handlers, which save the value again and set
        ' URL_XML and the timer interval. The check boxes are stored under a different application
        ' name from the combos, and their text is converted back to Boolean.
        ComboServer.SelectedItem = GetSetting("Seltatro_Livescore", "StartUp", "ComboServer", "ScoresPro")
        ComboSport.SelectedItem = GetSetting("Seltatro_Livescore", "StartUp", "ComboSport", "Soccer")
        CheckRssEnable.Checked = GetSetting("LiveDisplay", "StartUp", "CheckRssEnable", CStr(False))
        CheckMobile.Checked = GetSetting("LiveDisplay", "StartUp", "CheckMobile", CStr(False))

        ListBox1.Items.Add("Ready with: " + ComboServer.SelectedItem.ToString)

    End Sub

    'COMBOBOX SELECT SERVER
    Private Sub ComboServer_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboServer.SelectedIndexChanged

        ' The choice is saved before any branch runs. An item that matches no branch leaves
        ' URL_XML and the interval as they were.
        SaveSetting("Seltatro_Livescore", "StartUp", "ComboServer", CStr(ComboServer.SelectedItem))
        If ComboServer.SelectedItem = "ScoresPro" Then
            URL_XML = ScoresPro_Soccer
            WebBrowser1.Visible = True
            TextBox1.Visible = False
            ToolStripStatusLabel.Text = "Load Score Pro Feed"
            ' The score feed is polled every half second and the others every two seconds. A tick
            ' either starts a download or parses a finished one, so a refreshed view takes at
            ' least two ticks.
            TimerScanServer.Interval = 500

        ElseIf ComboServer.SelectedItem = "StoiximaGr" Then
            URL_XML = ToStoiximaGr
            ToolStripStatusLabel.Text = "Load Stoiximagr Feed"
            WebBrowser1.Visible = True
            TextBox1.Visible = False
            TimerScanServer.Interval = 2000

        ElseIf ComboServer.SelectedItem = "OPAP News" Then
            URL_XML = OPAP_News
            ToolStripStatusLabel.Text = "Load Opap News Feed"
            WebBrowser1.Visible = True
            TextBox1.Visible = False
            TimerScanServer.Interval = 2000

        ElseIf ComboServer.SelectedItem = "News" Then
            URL_XML = InGrGreece
            ToolStripStatusLabel.Text = "Load Greek News Feed"
            WebBrowser1.Visible = True
            TextBox1.Visible = False
            TimerScanServer.Interval = 2000

        ElseIf ComboServer.SelectedItem = "ForEx" Then
            URL_XML = FixerForEx
            ToolStripStatusLabel.Text = "Load ForEx Feed"
            WebBrowser1.Visible = True
            TextBox1.Visible = False
            TimerScanServer.Interval = 2000

        End If

    End Sub

    Private Sub ComboSport_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboSport.SelectedIndexChanged

        SaveSetting("Seltatro_Livescore", "StartUp", "ComboSport", CStr(ComboSport.SelectedItem))

    End Sub

    ''' <summary>
    ''' Each w(...) call in the page becomes one row. The text between its first "(" and last ")"
    ''' has its single quotes removed and is split on commas. Rows with 25 or more fields use the
    ''' long layout (fields 3, 1, 19, 7, 9 and 15), rows with 10 to 24 use a short one, and fewer
    ''' than 10 are ignored. The function always returns True.
    ''' </summary>
    Private Function StoiximaGrParser() As Boolean
        Dim Start As Integer
        Dim Lend As Integer
        Dim count As Integer = 0
        Dim stringSeparators() As String
        Dim str_array As ArrayList = New ArrayList
        Dim substring_Game As String
        Dim Game_List As String
        ' The regex removes each "w" that comes before "(". For example, "w('a')w('b')" gives "",
        ' "('a')" and "('b')", and the leading empty piece comes from the body starting at "w(".
        stringSeparators = Regex.Split(XML_Str_Getting, "w(?=\()")
        ' The empty first piece gets a marker so the loop skips it. On an empty piece, IndexOf and
        ' LastIndexOf give a negative Substring length.
        If stringSeparators(0) = "" Then
            stringSeparators(0) = "Nothing..."
        End If

        For Each element In stringSeparators
            If Not element = "Nothing..." Then
                ' Example: for "('a','b');" Start is 1 and Lend is 8, giving "'a','b'".
                Start = stringSeparators(count).IndexOf("(") + 1
                Lend = stringSeparators(count).LastIndexOf(")")
                str_array.Add(stringSeparators(count).Substring(Start, Lend - Start))
            End If
            count += 1
        Next

        For Each element In str_array
            Game_List = CType(element, String)
            Game_List = Game_List.Replace("'", "")
            ' Quotes are removed before splitting, so a comma inside a quoted value also shifts
            ' every later field index.
            stringSeparators = Game_List.Split(",")

            If stringSeparators.Count >= 25 Then

                If stringSeparators(17) <> "" Then
                    ' When field 17 is not empty, it is appended in parentheses after a fixed
                    ' label.
                    substring_Game = " (Ημ. " + stringSeparators(17) + ")"
                Else
                    substring_Game = ""
                End If

                ' With OnlyLiveChk checked, rows whose field 19 is "0" are skipped. Unchecked,
                ' every long row is shown.
                If stringSeparators(19) <> "0" Or OnlyLiveChk.Checked = False Then
                    'LIVE
                    Game_List = stringSeparators(3) + " " + stringSeparators(1) + " Στο " + stringSeparators(19) + "'  " + stringSeparators(7) + " - " + stringSeparators(9) + " " + stringSeparators(15) + substring_Game
                    ListBox1.Items.Add(Game_List)
                    Pages.Add(Game_List)

                End If

            ElseIf stringSeparators.Count >= 10 Then
                Game_List = stringSeparators(3) + " " + stringSeparators(1) + "'  " + stringSeparators(2) + "'  " + stringSeparators(7) + " - " + stringSeparators(9)
                ListBox1.Items.Add(Game_List)
                Pages.Add(Game_List)

            End If

        Next

        Return True

    End Function

    ''' <summary>
    ''' Runs on a worker thread and reads the whole response for URL_XML into XML_Str_Getting. The
    ''' next timer tick notices that it differs from the snapshot and parses it.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Dim Title As Integer
        Dim response As WebResponse = WebRequest.Create(URL_XML).GetResponse
        Dim reader As StreamReader = New StreamReader(response.GetResponseStream())
        XML_Str_Getting = reader.ReadToEnd
        response.Close()

        'Search 
        If XML_Str_Getting.Contains("<head><title>" + vbCrLf + vbTab + "Το Στοίχημα" + vbCrLf + "</title>") Then

            'REMOVE ADDRESS HEAD....
            Title = XML_Str_Getting.IndexOf("w(")
            ' Keeps the text from the first "w(" to the end, dropping the HTML head before it.
            XML_Str_Getting = XML_Str_Getting.Substring(Title, XML_Str_Getting.Length - Title)

        End If

    End Sub
    ''' <summary>
    ''' Runs on the UI thread from the tick. It downloads again, parses the JSON into a late-bound
    ''' Json.NET object and indexes "base", "date" and nine nested "rates" entries by key.
    ''' </summary>
    Private Sub JsonParse()
        Dim response As WebResponse = WebRequest.Create(URL_XML).GetResponse
        Dim reader As StreamReader = New StreamReader(response.GetResponseStream())
        XML_Str_Getting = reader.ReadToEnd
        response.Close()

        Dim Json_Rates As Object = JsonConvert.DeserializeObject(Of Object)(XML_Str_Getting)
        ListBox1.Items.Add(Json_Rates("base") & " rates - " & Json_Rates("date"))

        ListBox1.Items.Add("USD: " & Json_Rates("rates")("USD"))
        ListBox1.Items.Add("JPY: " & Json_Rates("rates")("JPY"))
        ListBox1.Items.Add("GBP: " & Json_Rates("rates")("GBP"))
        ListBox1.Items.Add("CAD: " & Json_Rates("rates")("CAD"))
        ListBox1.Items.Add("HKD: " & Json_Rates("rates")("HKD"))
        ListBox1.Items.Add("NZD: " & Json_Rates("rates")("NZD"))
        ListBox1.Items.Add("CHF: " & Json_Rates("rates")("CHF"))
        ListBox1.Items.Add("ZAR: " & Json_Rates("rates")("ZAR"))
        ListBox1.Items.Add("IDR: " & Json_Rates("rates")("IDR"))
    End Sub


    'Time Scan Url Updates
    Private Sub TimerScanServer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerScanServer.Tick

        ' When the latest download equals the parsed snapshot, or a download is still running, a
        ' new download is started if none is running. Otherwise the body counts as changed and the
        ' view is rebuilt. At startup both strings are unset and compare equal, so the first tick
        ' only downloads.
        If CheckRssEnable.Checked = True Then

            If XML_Str_Compare = XML_Str_Getting Or BackgroundWorker1.IsBusy Then
                If BackgroundWorker1.IsBusy <> True Then
                    ' Start the asynchronous operation.
                    BackgroundWorker1.WorkerSupportsCancellation = True
                    BackgroundWorker1.RunWorkerAsync()
                End If
            Else
                XML_Str_Compare = XML_Str_Getting
                ' All parallel lists are cleared together so that list indexes keep matching
                ' Pages, Pages_html and GameLinks.
                ListBox1.Items.Clear()
                Pages.Clear()
                Pages_html.Clear()
                GameLinks.Clear()
                TextBox1.Text = ""
                Try
                    ToolStripStatusLabel.Text = "Trying Read Feed..."
                    ' The betting-page and JSON choices return here. They skip the finished
                    ' status, and the JSON path also skips the preview reset.
                    If ComboServer.SelectedItem = "StoiximaGr" Then
                        If StoiximaGrParser() = True Then
                            FrmPreview.ResetDisplay()
                        End If
                        Exit Sub
                    ElseIf ComboServer.SelectedItem = "ForEx" Then
                        JsonParse()
                        Exit Sub
                    End If

                    ' Feed choices are read again from URL_XML by the XmlReader. The downloaded
                    ' string only serves for change detection. SyndicationFeed.Load accepts RSS
                    ' 2.0 and Atom.
                    Using reader As XmlReader = System.Xml.XmlReader.Create(URL_XML)
                        Dim feed As SyndicationFeed = SyndicationFeed.Load(reader)
                        If feed Is Nothing Then
                            ListBox1.Items.Add("No read nothing")
                            Exit Sub
                        End If


                        If ComboServer.SelectedItem = "OPAP News" Then
                            TitleLabel.Text = feed.Title.Text
                            TitleLabel.Text += "  " + Convert.ToString(feed.LastUpdatedTime.DateTime)
                            ' Items are typed Object, so Summary, Title and the date properties
                            ' resolve through late binding.
                            For Each item As Object In feed.Items
                                Dim htmlstring As String = item.Summary.Text
                                ' The non-greedy pattern strips each tag separately, so
                                ' "<p>€5<br/>x</p>" becomes "€5x". Only items whose stripped text
                                ' starts with the euro sign are listed, showing the first 60
                                ' characters.
                                htmlstring = Regex.Replace(htmlstring, "<.*?>", "")
                                htmlstring = htmlstring.Replace(vbLf, "")
                                htmlstring = htmlstring.Replace(vbTab, "")
                                If Strings.Left(htmlstring, 1) = "€" Then
                                    ListBox1.Items.Add(Convert.ToString(item.Title.Text) + " /" + item.LastUpdatedTime.DateTime.ToString + " /" + Strings.Left(htmlstring, 60) + "...")
                                    Pages_html.Add(item.Summary.Text)
                                    Pages.Add(htmlstring)
                                End If
                            Next
                        ElseIf ComboServer.SelectedItem = "News" Then
                            TitleLabel.Text = feed.Title.Text
                            TitleLabel.Text += "  " + Convert.ToString(feed.LastUpdatedTime.DateTime)

                            For Each item As Object In feed.Items
                                Dim htmlstring As String = item.Summary.Text
                                htmlstring = Regex.Replace(htmlstring, "<.*?>", "")
                                htmlstring = htmlstring.Replace(vbLf, "")
                                htmlstring = htmlstring.Replace(vbTab, "")
                                ' Rows show the publish date and title. Pages keeps the title and
                                ' Pages_html keeps the raw summary for display on selection.
                                ListBox1.Items.Add(item.PublishDate.DateTime.ToString + " /" + Convert.ToString(item.Title.Text))
                                Pages_html.Add(item.Summary.Text)
                                Pages.Add(Convert.ToString(item.Title.Text))
                            Next

                        ElseIf ComboServer.SelectedItem = "ScoresPro" Then
                            TitleLabel.Text = feed.Title.Text

                            For Each item As Object In feed.Items
                                ' The list shows local time, while Pages keeps the feed's own
                                ' clock time, so the two can differ by the zone offset. Through
                                ' late binding, "id" resolves to SyndicationItem.Id.
                                ListBox1.Items.Add(Convert.ToString(item.PublishDate.LocalDateTime) + " " + Convert.ToString(item.Summary.Text))
                                Pages.Add(Convert.ToString(item.PublishDate.DateTime) + " " + Convert.ToString(item.Summary.Text))
                                GameLinks.Add(Convert.ToString(item.id))
                            Next
                        End If

                    End Using
                    ToolStripStatusLabel.Text = "Finished reading feed"
                    ' The preview is reset only while one of the application's forms is active and
                    ' visible.
                    If Form.ActiveForm IsNot Nothing AndAlso Form.ActiveForm.Visible = True Then
                        FrmPreview.ResetDisplay()
                    End If
                Catch ex As Exception
                    ' The browser is blanked first, then the exception text replaces its content.
                    WebBrowser1.Navigate("about:blank")
                    If (WebBrowser1.Document IsNot Nothing) Then
                        WebBrowser1.Document.Write(String.Empty)
                    End If
                    WebBrowser1.DocumentText = ex.ToString

                End Try
            End If
        End If

    End Sub

    Private Sub ButtonTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonTest.Click

        ' Clearing the snapshot normally makes the next comparison fail, so the call rebuilds the
        ' view from the last download at once. It does nothing while polling is disabled.
        XML_Str_Compare = ""
        TimerScanServer_Tick(sender, e)

    End Sub

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged

        ' The index is -1 after the list is cleared. The count checks guard lists that hold fewer
        ' entries than rows.
        If ListBox1.SelectedIndex = -1 Then Exit Sub
        If ComboServer.SelectedItem = "OPAP News" And ListBox1.SelectedIndex < Pages_html.Count Then
            ' For the lottery feed, the stored raw summary HTML is shown directly.
            WebBrowser1.DocumentText = Pages_html.Item(ListBox1.SelectedIndex)
        ElseIf ComboServer.SelectedItem = "News" And ListBox1.SelectedIndex < Pages_html.Count Then
            ' For news, the browser is blanked before the new HTML is set.
            WebBrowser1.Navigate("about:blank")
            If (WebBrowser1.Document IsNot Nothing) Then
                WebBrowser1.Document.Write(String.Empty)
            End If
            WebBrowser1.DocumentText = Pages_html.Item(ListBox1.SelectedIndex)
        ElseIf ComboServer.SelectedItem = "ScoresPro" And ListBox1.SelectedIndex < GameLinks.Count Then
            ' The item id stored for the row is used as the address to open.
            WebBrowser1.Navigate(GameLinks.Item(ListBox1.SelectedIndex))
        End If

    End Sub

    'Simulation Display....
    Private Sub SimulatorDisplayToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimulatorDisplayToolStripMenuItem.Click
        FrmPreview.Show()
    End Sub


    Private Sub MobileScreenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MobileScreenToolStripMenuItem.Click
        FrmMobileScreen.Show()
    End Sub

    Private Sub CheckRssEnable_CheckedChanged(sender As Object, e As EventArgs) Handles CheckRssEnable.CheckedChanged
        SaveSetting("LiveDisplay", "StartUp", "CheckRssEnable", CStr(CheckRssEnable.Checked))
    End Sub

    Private Sub CheckMobile_CheckedChanged(sender As Object, e As EventArgs) Handles CheckMobile.CheckedChanged
        SaveSetting("LiveDisplay", "StartUp", "CheckMobile", CStr(CheckMobile.Checked))
    End Sub

    'FTDI
    Private Sub TimerFTDI_Tick(sender As Object, e As EventArgs) Handles TimerFTDI.Tick
        Dim BufferSize As Integer

        ' Always Connect Automatic
        If CheckMobile.Checked = True Then
            ' While the mobile option is on, the mobile screen is reopened unless MobileFormClosed
            ' is set.
            If MobileFormClosed = False Then
                If FrmMobileScreen.Visible = False Then
                    FrmMobileScreen.Show()
                End If
            End If
        End If


        ' While no connect attempt is running, an open handle is checked with FT_GetQueueStatus.
        ' Any result other than FT_OK counts as unplugged: the handle is closed and cleared and
        ' the status turns red. An empty handle then starts the background search.
        If BackgroundWorkerFTDI.IsBusy <> True Then
            If lngHandle_terminal <> vbNullString Then
                If FT_GetQueueStatus(CInt(lngHandle_terminal), BufferSize) <> FT_DEVICE.FT_OK Then
                    CloseDevice(lngHandle_terminal)
                    lngHandle_terminal = vbNullString
                    ToolStripStatusLabel1.Text = "Device disconnected"
                    ToolStripStatusLabel1.ForeColor = Color.Red
                    ToolStripUSB.Image = My.Resources.ledCornerRed

                End If
            End If
            If lngHandle_terminal = vbNullString Then
                If Not BackgroundWorkerFTDI.IsBusy = True Then
                    ' Start the asynchronous operation.
                    BackgroundWorkerFTDI.WorkerSupportsCancellation = True
                    BackgroundWorkerFTDI.RunWorkerAsync()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs on a worker thread and counts the devices. It visits them by zero-based index (x - 1)
    ''' and opens the first whose description contains the fixed marker text. The handle goes into
    ''' lngHandle_terminal, which TimerFTDI_Tick then polls.
    ''' </summary>
    Private Sub BackgroundWorkerFTDI_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorkerFTDI.DoWork
        Dim strDIName As String = ""
        Dim strSerNumber As String = ""
        Try
            Dim x As Integer
            GetTotalDevices(TotalDevices, EnumListDevices.FTDI_LIST_BY_NUMBER_ONLY)
            For x = 1 To TotalDevices
                strDIName = vbNullString
                strSerNumber = vbNullString
                GetDescription(x - 1, strDIName)
                GetSerialNumber(x - 1, strSerNumber)

                If strDIName.Contains("SELTATRO") Then
                    If InitFTDI(x - 1, 100, 9600) Then
                        ' OpenDeviceNr reports its result as text, compared here with "FT_OK".
                        If OpenDeviceNr(x - 1, lngHandle_terminal) = "FT_OK" Then
                            ' UI controls belong to the form's thread, so updates from the worker
                            ' go through Invoke.
                            If Me.InvokeRequired Then
                                Me.Invoke(Sub() ToolStripUSB.Image = My.Resources.ledCornerGreen)
                                Me.Invoke(Sub() ToolStripStatusLabel1.ForeColor = Color.Green)
                                Me.Invoke(Sub() ToolStripStatusLabel1.Text = "Device connected!")
                            Else
                                ToolStripUSB.Image = My.Resources.ledCornerGreen
                                ToolStripStatusLabel1.ForeColor = Color.Green
                                ToolStripStatusLabel1.Text = "Device connected!"
                            End If
                            ' Only the first matching device is opened.
                            Exit For

                        End If
                    End If
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub

End Class
