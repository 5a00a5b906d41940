' Shows a keypad of preset messages plus a free-text box, and sends the chosen message to the
' display as a table of pages through PagesToSend and SentToDisplay. On load it reads 32 button
' captions and the big-font choice from the VB settings store. It then builds 32 buttons across
' two group boxes that sit on top of each other, all wired to one click handler. A preset click or
' the Send button fills PagesToSend, tries SentToDisplay once, and colours the Send button yellow,
' then green or red. A failure enables TimerResend, whose ticks resend the same pages until one
' succeeds, while Key_Pressed tells the timer whether that message was a preset or free text.
Imports System.Deployment.Application
Public Class FrmMobileScreen
    ''' <summary>
    ''' Caption of the last preset pressed, or Nothing after a free-text send; TimerResend_Tick
    ''' reads it to decide whether the preview must be filled when a retry succeeds.
    ''' </summary>
    Public Key_Pressed As String = Nothing
    ''' <summary>
    ''' Buttons in creation order. Its Count before each Add is the new button's index, which sets
    ''' that button's name, tab order, group box and grid cell.
    ''' </summary>
    Dim KeyButton As New List(Of Button)
    ''' <summary>
    ''' The bound 32 gives 33 slots; only indexes 1 to 32 are filled and read, so index 0 stays
    ''' unused.
    ''' </summary>
    Public QuickSurvice(32) As String
    Private Sub MobileScreen_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' A network-deployed copy shows the deployment's published version rather than the
        ' assembly version.
        If ApplicationDeployment.IsNetworkDeployed Then
            Dim publishedVersion As Version = ApplicationDeployment.CurrentDeployment.CurrentVersion
            LabelVersion.Text = "Live Display - Version/Update: " & publishedVersion.ToString
        Else
            ' Outside a network deployment the assembly version is shown as Major.Minor.Revision,
            ' with the Build part left out.
            LabelVersion.Text = "Live Display - Version " & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & "." & My.Application.Info.Version.Revision
        End If


        ' GetSetting returns a string, so the stored "True" or "False" is converted implicitly to
        ' Boolean, with False used when nothing was saved. Assigning it can raise CheckedChanged,
        ' which simply writes the same value back.
        CheckBigFont.Checked = GetSetting("LiveDisplay", "StartUp", "CheckBigFont", False)
        ' Captions come from the keys QuickService1 to QuickService32 with these defaults. Editing
        ' a stored caption changes only the button text, because KeyButton_Checked picks the pages
        ' by button name.
        QuickSurvice(1) = GetSetting("LiveDisplay", "StartUp", "QuickService1", "ΑΡΓΑ ΚΙΝΔΥΝΟΣ")
        QuickSurvice(2) = GetSetting("LiveDisplay", "StartUp", "QuickService2", "ΑΡΓΑ ΑΤΥΧΗΜΑ")
        QuickSurvice(3) = GetSetting("LiveDisplay", "StartUp", "QuickService3", "ΑΡΓΑ ΕΡΓΑ")
        QuickSurvice(4) = GetSetting("LiveDisplay", "StartUp", "QuickService4", "ΕΡΓΑ >>>>>>")
        QuickSurvice(5) = GetSetting("LiveDisplay", "StartUp", "QuickService5", "ΕΡΓΑ <<<<<<")
        QuickSurvice(6) = GetSetting("LiveDisplay", "StartUp", "QuickService6", "ΕΡΓΑ <<<>>>")
        QuickSurvice(7) = GetSetting("LiveDisplay", "StartUp", "QuickService7", "ΑΤΥΧΗΜΑ  >>>>>>")
        QuickSurvice(8) = GetSetting("LiveDisplay", "StartUp", "QuickService8", "ΑΤΥΧΗΜΑ  <<<<<<")
        QuickSurvice(9) = GetSetting("LiveDisplay", "StartUp", "QuickService9", "ΑΤΥΧΗΜΑ  <<<>>>")
        QuickSurvice(10) = GetSetting("LiveDisplay", "StartUp", "QuickService10", ">>>>>>")
        QuickSurvice(11) = GetSetting("LiveDisplay", "StartUp", "QuickService11", "<<<<<<")
        QuickSurvice(12) = GetSetting("LiveDisplay", "StartUp", "QuickService12", "<<<>>>")
        QuickSurvice(13) = GetSetting("LiveDisplay", "StartUp", "QuickService13", "ΑΡΓΑ")
        QuickSurvice(14) = GetSetting("LiveDisplay", "StartUp", "QuickService14", "ΠΡΟΣΟΧΗ")
        QuickSurvice(15) = GetSetting("LiveDisplay", "StartUp", "QuickService15", "ΕΡΓΑ")
        QuickSurvice(16) = GetSetting("LiveDisplay", "StartUp", "QuickService16", "ΕΛΑΤΤΩΣΤΕ ΤΑΧΥΤΗΤΑ")
        QuickSurvice(17) = GetSetting("LiveDisplay", "StartUp", "QuickService17", "INSTRUCTION 17")
        QuickSurvice(18) = GetSetting("LiveDisplay", "StartUp", "QuickService18", "INSTRUCTION 18")
        QuickSurvice(19) = GetSetting("LiveDisplay", "StartUp", "QuickService19", "INSTRUCTION 19")
        QuickSurvice(20) = GetSetting("LiveDisplay", "StartUp", "QuickService20", "INSTRUCTION 20")
        QuickSurvice(21) = GetSetting("LiveDisplay", "StartUp", "QuickService21", "INSTRUCTION 21")
        QuickSurvice(22) = GetSetting("LiveDisplay", "StartUp", "QuickService22", "INSTRUCTION 22")
        QuickSurvice(23) = GetSetting("LiveDisplay", "StartUp", "QuickService23", "INSTRUCTION 23")
        QuickSurvice(24) = GetSetting("LiveDisplay", "StartUp", "QuickService24", "INSTRUCTION 24")
        QuickSurvice(25) = GetSetting("LiveDisplay", "StartUp", "QuickService25", "INSTRUCTION 25")
        QuickSurvice(26) = GetSetting("LiveDisplay", "StartUp", "QuickService26", "INSTRUCTION 26")
        QuickSurvice(27) = GetSetting("LiveDisplay", "StartUp", "QuickService27", "INSTRUCTION 27")
        QuickSurvice(28) = GetSetting("LiveDisplay", "StartUp", "QuickService28", "INSTRUCTION 28")
        QuickSurvice(29) = GetSetting("LiveDisplay", "StartUp", "QuickService29", "INSTRUCTION 29")
        QuickSurvice(30) = GetSetting("LiveDisplay", "StartUp", "QuickService30", "INSTRUCTION 30")
        QuickSurvice(31) = GetSetting("LiveDisplay", "StartUp", "QuickService31", "INSTRUCTION 31")
        QuickSurvice(32) = GetSetting("LiveDisplay", "StartUp", "QuickService32", "INSTRUCTION 32")

        ' Pins the form to the top-left corner of the screen.
        Me.Location = New Point(0, 0)


        Dim KeysName As New List(Of String)
        ' Copies the 32 captions in index order, so caption n ends up on the button named
        ' KeyButton(n-1).
        For x As Integer = 1 To 32
            KeysName.Add(QuickSurvice(x))
        Next

        Dim left As Integer
        Dim top As Integer

        For Each Caption As String In KeysName
            Dim NewKey = New Button()
            ' Names run KeyButton0 to KeyButton31; KeyButton_Checked relies on these exact names.
            NewKey.Name = "KeyButton" & KeyButton.Count
            NewKey.Text = Caption
            NewKey.Height = 70
            NewKey.Width = 220
            NewKey.Font = New Font(FontFamily.GenericSansSerif, 15, FontStyle.Bold)
            ' Indexes 0 to 15 go into GroupKeypad and 16 to 31 into GroupKeypad2, giving each box
            ' a 4 by 4 grid.
            If KeyButton.Count < 16 Then
                GroupKeypad.Controls.Add(NewKey)
            Else
                GroupKeypad2.Controls.Add(NewKey)
            End If
            ' The branches compute row and column as (index mod 16) \ 4 and index mod 4, with top
            ' holding row × 70. Example: index 21 falls in the "< 24" branch, giving top 70 and
            ' left 21 - 4 - 16 = 1.
            If KeyButton.Count < 4 Then
                top = 0
                left = KeyButton.Count
            ElseIf KeyButton.Count < 8 Then
                top = 70
                left = KeyButton.Count - 4
            ElseIf KeyButton.Count < 12 Then
                top = 140
                left = KeyButton.Count - 8
            ElseIf KeyButton.Count < 16 Then
                top = 210
                left = KeyButton.Count - 12
            ElseIf KeyButton.Count < 20 Then
                top = 0
                left = KeyButton.Count - 16
            ElseIf KeyButton.Count < 24 Then
                top = 70
                left = KeyButton.Count - 4 - 16
            ElseIf KeyButton.Count < 28 Then
                top = 140
                left = KeyButton.Count - 8 - 16
            Else
                top = 210
                left = KeyButton.Count - 12 - 16
            End If
            ' Columns step by 220, the button width, after a 30-pixel margin; rows step by 70, the
            ' button height, below a 40-pixel offset. Index 21 lands at (250, 110). The last
            ' column ends at 30 + 4 × 220 = 910 and the last row at 40 + 210 + 70 = 320, inside
            ' the 940 by 340 boxes sized after the loop.
            left = left * 220 + 30
            top = top + 40
            NewKey.Location = New Point(left, top)
            ' Tab order follows creation order; the count restarts at 16 in the second box, not at
            ' 0.
            NewKey.TabIndex = KeyButton.Count
            NewKey.UseVisualStyleBackColor = True
            NewKey.ForeColor = Color.DarkBlue
            KeyButton.Add(NewKey)
            ' Here we add the handler.  
            AddHandler NewKey.Click, AddressOf KeyButton_Checked
        Next
        ' set the size and the position of both group boxes
        GroupKeypad.Width = 940
        GroupKeypad.Height = 340
        GroupKeypad2.Width = 940
        GroupKeypad2.Height = 340
        ' The second box is moved onto the first, so they overlap. ButtonSet1 and ButtonSet2
        ' switch between them by toggling Visible.
        GroupKeypad2.Location = GroupKeypad.Location
    End Sub

    ''' <summary>
    ''' Handles every keypad button. Each row of QuickSurviceCode is one page: column 0 holds the
    ''' text, column 1 the banner flag and column 2 the option character. ReDim (n, 2) gives n + 1
    ''' pages, so (3, 2) sends four pages and (0, 2) sends one.
    ''' </summary>
    Private Sub KeyButton_Checked(sender As Object, e As EventArgs)
        Dim QuickSurviceCode(,) As String
        ' The two flags share the same leading character and differ only in the trailing digit.
        Dim nullMessage As String = Chr(&HD6) & "0" 'doesn't show the banner
        Dim bannerMessage As String = Chr(&HD6) & "1" 'show the banner
        ' """" is a one-character string holding a double quote.
        Dim optionMessage As String = """" ' or # or $
        Dim optionMessage1 As String = "#"
        Dim optionMessage2 As String = "$"
        ' The caption goes to the preview before the send is tried, so it stays shown even if the
        ' send fails and the timer has to retry.
        Key_Pressed = CType(sender, Button).Text
        TextDisplay.Text = CType(sender, Button).Text
        Dim NamePressed As String = CType(sender, Button).Name
        ' The case is chosen by the fixed button name, not by the caption, so stored captions
        ' never alter the pages sent.
        Select Case NamePressed
            Case "KeyButton0" 'ΑΡΓΑ 1+2+3+4
                ' Four pages: two Greek lines followed by two English ones, with the third page
                ' sent without the banner.
                ReDim QuickSurviceCode(3, 2)
                QuickSurviceCode(0, 0) = "Α Ρ Γ Α"
                QuickSurviceCode(0, 1) = bannerMessage
                QuickSurviceCode(0, 2) = optionMessage
                QuickSurviceCode(1, 0) = "ΚΙΝΔΥΝΟΣ"
                QuickSurviceCode(1, 1) = bannerMessage
                QuickSurviceCode(1, 2) = optionMessage
                QuickSurviceCode(2, 0) = "SLOW DOWN"
                QuickSurviceCode(2, 1) = nullMessage
                QuickSurviceCode(2, 2) = optionMessage
                QuickSurviceCode(3, 0) = "DANGER"
                QuickSurviceCode(3, 1) = bannerMessage
                QuickSurviceCode(3, 2) = optionMessage

            Case "KeyButton1" 'ΑΡΓΑ 1+2+3+4

                ReDim QuickSurviceCode(3, 2)
                QuickSurviceCode(0, 0) = "Α Ρ Γ Α"
                QuickSurviceCode(0, 1) = bannerMessage
                QuickSurviceCode(0, 2) = optionMessage
                QuickSurviceCode(1, 0) = "ΑΤΥΧΗΜΑ"
                QuickSurviceCode(1, 1) = bannerMessage
                QuickSurviceCode(1, 2) = optionMessage
                QuickSurviceCode(2, 0) = "SLOW DOWN"
                QuickSurviceCode(2, 1) = nullMessage
                QuickSurviceCode(2, 2) = optionMessage
                QuickSurviceCode(3, 0) = "ACCIDENT"
                QuickSurviceCode(3, 1) = bannerMessage
                QuickSurviceCode(3, 2) = optionMessage

            Case "KeyButton2" 'ΕΡΓΑ 
                ReDim QuickSurviceCode(3, 2)
                QuickSurviceCode(0, 0) = "Α Ρ Γ Α"
                QuickSurviceCode(0, 1) = bannerMessage
                QuickSurviceCode(0, 2) = optionMessage
                QuickSurviceCode(1, 0) = "Ε Ρ Γ Α"
                QuickSurviceCode(1, 1) = bannerMessage
                QuickSurviceCode(1, 2) = optionMessage
                QuickSurviceCode(2, 0) = "SLOW DOWN"
                QuickSurviceCode(2, 1) = nullMessage
                QuickSurviceCode(2, 2) = optionMessage
                QuickSurviceCode(3, 0) = "ROADWORKS"
                QuickSurviceCode(3, 1) = nullMessage
                QuickSurviceCode(3, 2) = optionMessage

            ' Every page within a preset carries the same option character. This one uses $ on all
            ' four pages, the next uses # and the default presets use the double quote.
            Case "KeyButton3" 'ΕΡΓΑ > > > > > >
                ReDim QuickSurviceCode(3, 2)
                QuickSurviceCode(0, 0) = "ΕΡΓΑ"
                QuickSurviceCode(0, 1) = bannerMessage
                QuickSurviceCode(0, 2) = optionMessage2
                QuickSurviceCode(1, 0) = "> > > > > >"
                QuickSurviceCode(1, 1) = bannerMessage
                QuickSurviceCode(1, 2) = optionMessage2
                QuickSurviceCode(2, 0) = "ROADWORKS"
                QuickSurviceCode(2, 1) = nullMessage
                QuickSurviceCode(2, 2) = optionMessage2
                QuickSurviceCode(3, 0) = "> > > > > >"
                QuickSurviceCode(3, 1) = bannerMessage
                QuickSurviceCode(3, 2) = optionMessage2

            Case "KeyButton4" 'ΕΡΓΑ < < < < < < Center
                ReDim QuickSurviceCode(3, 2)
                QuickSurviceCode(0, 0) = "Ε Ρ Γ Α"
                QuickSurviceCode(0, 1) = bannerMessage
                QuickSurviceCode(0, 2) = optionMessage1
                QuickSurviceCode(1, 0) = "< < < < < <"
                QuickSurviceCode(1, 1) = bannerMessage
                QuickSurviceCode(1, 2) = optionMessage1
                QuickSurviceCode(2, 0) = "ROADWORKS"
                QuickSurviceCode(2, 1) = nullMessage
                QuickSurviceCode(2, 2) = optionMessage1
                QuickSurviceCode(3, 0) = "< < < < < <"
                QuickSurviceCode(3, 1) = bannerMessage
                QuickSurviceCode(3, 2) = optionMessage1

            Case "KeyButton5" 'ΕΡΓΑ < < <-> > >

                ReDim QuickSurviceCode(3, 2)
                QuickSurviceCode(0, 0) = "Ε Ρ Γ Α"
                QuickSurviceCode(0, 1) = bannerMessage
                QuickSurviceCode(0, 2) = optionMessage
                QuickSurviceCode(1, 0) = "< < <-> > >"
                QuickSurviceCode(1, 1) = bannerMessage
                QuickSurviceCode(1, 2) = optionMessage
                QuickSurviceCode(2, 0) = "ROADWORKS"
                QuickSurviceCode(2, 1) = nullMessage
                QuickSurviceCode(2, 2) = optionMessage
                QuickSurviceCode(3, 0) = "< < <-> > >"
                QuickSurviceCode(3, 1) = bannerMessage
                QuickSurviceCode(3, 2) = optionMessage

            Case "KeyButton6" 'ΑΤΥΧΗΜΑ > > > > > > 
                ReDim QuickSurviceCode(3, 2)
                QuickSurviceCode(0, 0) = "ΑΤΥΧΗΜΑ"
                QuickSurviceCode(0, 1) = bannerMessage
                QuickSurviceCode(0, 2) = optionMessage2
                QuickSurviceCode(1, 0) = "> > > > > >"
                QuickSurviceCode(1, 1) = bannerMessage
                QuickSurviceCode(1, 2) = optionMessage2
                QuickSurviceCode(2, 0) = "ACCIDENT"
                QuickSurviceCode(2, 1) = bannerMessage
                QuickSurviceCode(2, 2) = optionMessage2
                QuickSurviceCode(3, 0) = "> > > > > >"
                QuickSurviceCode(3, 1) = bannerMessage
                QuickSurviceCode(3, 2) = optionMessage2

            Case "KeyButton7" 'ΑΤΥΧΗΜΑ < < < < < < Center

                ReDim QuickSurviceCode(3, 2)
                QuickSurviceCode(0, 0) = "ΑΤΥΧΗΜΑ"
                QuickSurviceCode(0, 1) = bannerMessage
                QuickSurviceCode(0, 2) = optionMessage1
                QuickSurviceCode(1, 0) = "< < < < < <"
                QuickSurviceCode(1, 1) = bannerMessage
                QuickSurviceCode(1, 2) = optionMessage1
                QuickSurviceCode(2, 0) = "ACCIDENT"
                QuickSurviceCode(2, 1) = bannerMessage
                QuickSurviceCode(2, 2) = optionMessage1
                QuickSurviceCode(3, 0) = "< < < < < <"
                QuickSurviceCode(3, 1) = bannerMessage
                QuickSurviceCode(3, 2) = optionMessage1

            Case "KeyButton8" 'ΑΤΥΧΗΜΑ<<<>>>

                ReDim QuickSurviceCode(3, 2)
                QuickSurviceCode(0, 0) = "ΑΤΥΧΗΜΑ"
                QuickSurviceCode(0, 1) = bannerMessage
                QuickSurviceCode(0, 2) = optionMessage
                QuickSurviceCode(1, 0) = "< < < > > >"
                QuickSurviceCode(1, 1) = bannerMessage
                QuickSurviceCode(1, 2) = optionMessage
                QuickSurviceCode(2, 0) = "ACCIDENT"
                QuickSurviceCode(2, 1) = bannerMessage
                QuickSurviceCode(2, 2) = optionMessage
                QuickSurviceCode(3, 0) = "< < <-> > >"
                QuickSurviceCode(3, 1) = bannerMessage
                QuickSurviceCode(3, 2) = optionMessage

            Case "KeyButton9" '> > > > > > 
                ' The arrow-only presets send a single page with the banner.
                ReDim QuickSurviceCode(0, 2)
                QuickSurviceCode(0, 0) = "> > > > > >"
                QuickSurviceCode(0, 1) = bannerMessage
                QuickSurviceCode(0, 2) = optionMessage2

            Case "KeyButton10" '< < < < < < Center
                ReDim QuickSurviceCode(0, 2)
                QuickSurviceCode(0, 0) = "< < < < < <"
                QuickSurviceCode(0, 1) = bannerMessage
                QuickSurviceCode(0, 2) = optionMessage1

            Case "KeyButton11" '< < <-> > >

                ReDim QuickSurviceCode(0, 2)
                QuickSurviceCode(0, 0) = "< < <-> > >"
                QuickSurviceCode(0, 1) = bannerMessage
                QuickSurviceCode(0, 2) = optionMessage

            Case "KeyButton12" 'ΑΡΓΑ2
                ' Two pages; the English page is sent without the banner.
                ReDim QuickSurviceCode(1, 2)
                QuickSurviceCode(0, 0) = "Α Ρ Γ Α"
                QuickSurviceCode(0, 1) = bannerMessage
                QuickSurviceCode(0, 2) = optionMessage
                QuickSurviceCode(1, 0) = "SLOW DOWN"
                QuickSurviceCode(1, 1) = nullMessage
                QuickSurviceCode(1, 2) = optionMessage


            Case "KeyButton13" 'ΠΡΟΣΟΧΗ
                ReDim QuickSurviceCode(1, 2)
                QuickSurviceCode(0, 0) = "ΠΡΟΣΟΧΗ"
                QuickSurviceCode(0, 1) = bannerMessage
                QuickSurviceCode(0, 2) = optionMessage
                QuickSurviceCode(1, 0) = "CAUTION"
                QuickSurviceCode(1, 1) = bannerMessage
                QuickSurviceCode(1, 2) = optionMessage

            Case "KeyButton14" 'ΕΡΓΑ2
                ReDim QuickSurviceCode(1, 2)
                QuickSurviceCode(0, 0) = "Ε Ρ Γ Α"
                QuickSurviceCode(0, 1) = bannerMessage
                QuickSurviceCode(0, 2) = optionMessage
                QuickSurviceCode(1, 0) = "ROADWORKS"
                QuickSurviceCode(1, 1) = nullMessage
                QuickSurviceCode(1, 2) = optionMessage


            Case "KeyButton15" 'ΕΛΑΤΤΩΣΤΕ ΤΑΧΥΤΗΤΑ 3 ROWS
                ' Three pages; only the middle page shows the banner.
                ReDim QuickSurviceCode(2, 2)
                QuickSurviceCode(0, 0) = "ΕΛΑΤΤΩΣΤΕ"
                QuickSurviceCode(0, 1) = nullMessage
                QuickSurviceCode(0, 2) = optionMessage
                QuickSurviceCode(1, 0) = "ΤΑΧΥΤΗΤΑ"
                QuickSurviceCode(1, 1) = bannerMessage
                QuickSurviceCode(1, 2) = optionMessage
                QuickSurviceCode(2, 0) = "SLOW DOWN"
                QuickSurviceCode(2, 1) = nullMessage
                QuickSurviceCode(2, 2) = optionMessage

            ' Reached for KeyButton16 to KeyButton31. The page text is the button name with "Key"
            ' removed, so "KeyButton20" sends "Button20", without the banner and whatever its
            ' caption says.
            Case Else 'OTHER BUTTONS
                ReDim QuickSurviceCode(0, 2)
                QuickSurviceCode(0, 0) = NamePressed.Replace("Key", "")
                QuickSurviceCode(0, 1) = nullMessage
                QuickSurviceCode(0, 2) = optionMessage


        End Select
        ' Replaces the pages to send; TimerResend_Tick resends this same array if the first try
        ' fails.
        PagesToSend = QuickSurviceCode


        ' Yellow marks a send in progress, green a success that stops retries, and red a failure
        ' that starts TimerResend.
        ButtonSend.BackColor = Color.Yellow
        If SentToDisplay() Then
            ButtonSend.BackColor = Color.SpringGreen
            TimerResend.Enabled = False
        Else
            ButtonSend.BackColor = Color.Red
            TimerResend.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Sets MobileFormClosed before disposing the form, so the flag is already true once the form
    ''' is gone.
    ''' </summary>
    Private Sub ButtExit_Click(sender As Object, e As EventArgs) Handles ButtExit.Click
        MobileFormClosed = True
        Me.Dispose()
    End Sub

    Private Sub ButtonSend_Click(sender As Object, e As EventArgs) Handles ButtonSend.Click
        ' Free text always goes out as a single page with the double-quote option character.
        Dim QuickSurviceCode(0, 2) As String
        Dim nullMessage As String = Chr(&HD6) & "0" 'doesn't show the banner
        Dim bannerMessage As String = Chr(&HD6) & "1" 'show the banner
        Dim optionMessage As String = """" ' or # or $

        ' The text is sent exactly as typed; an empty box sends a page with empty text.
        QuickSurviceCode(0, 0) = QuickText.Text
        QuickSurviceCode(0, 2) = optionMessage

        ' The Big Font box picks the banner flag for this page, unlike presets, whose flags are
        ' fixed per page.
        If CheckBigFont.Checked Then
            QuickSurviceCode(0, 1) = bannerMessage
        Else
            QuickSurviceCode(0, 1) = nullMessage
        End If


        PagesToSend = QuickSurviceCode
        ' Clearing Key_Pressed marks the pending message as free text, so a later successful retry
        ' copies QuickText into the preview.
        Key_Pressed = Nothing
        ButtonSend.BackColor = Color.Yellow
        If SentToDisplay() Then
            ButtonSend.BackColor = Color.SpringGreen
            TimerResend.Enabled = False
            ' Unlike a preset, free text reaches the preview only after a successful send.
            TextDisplay.Text = QuickText.Text
        Else
            ButtonSend.BackColor = Color.Red
            TimerResend.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Shows the box holding buttons 0 to 15 and hides the one holding 16 to 31.
    ''' </summary>
    Private Sub ButtonSet1_Click(sender As Object, e As EventArgs) Handles ButtonSet1.Click
        GroupKeypad2.Visible = False
        GroupKeypad.Visible = True
    End Sub

    ''' <summary>
    ''' Shows the box holding buttons 16 to 31 and hides the first box.
    ''' </summary>
    Private Sub ButtonSet2_Click(sender As Object, e As EventArgs) Handles ButtonSet2.Click
        GroupKeypad2.Visible = True
        GroupKeypad.Visible = False
    End Sub

    ''' <summary>
    ''' Resends the current PagesToSend on each tick while enabled. It is turned on only after a
    ''' failed send and turned off by the first success.
    ''' </summary>
    Private Sub TimerResend_Tick(sender As Object, e As EventArgs) Handles TimerResend.Tick
        ButtonSend.BackColor = Color.Yellow
        If SentToDisplay() Then
            ButtonSend.BackColor = Color.SpringGreen
            ' A preset's caption is already in the preview. A retried free text is shown once sent.
            If Key_Pressed Is Nothing Then TextDisplay.Text = QuickText.Text
            TimerResend.Enabled = False
        Else
            ' The timer stays enabled after a failure, so the next tick tries again.
            ButtonSend.BackColor = Color.Red
        End If
    End Sub

    Private Sub ButtExit_RightToLeftChanged(sender As Object, e As EventArgs) Handles ButtExit.RightToLeftChanged

    End Sub

    Private Sub CheckBigFont_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBigFont.CheckedChanged
        ' Saves the choice at once, so the next load of the form restores it.
        SaveSetting("LiveDisplay", "StartUp", "CheckBigFont", CheckBigFont.Checked)
    End Sub
End Class
