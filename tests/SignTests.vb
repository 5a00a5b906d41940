''' <summary>The LED sign on the FTDI cable, and the Mobile Screen that sends to it.</summary>
Public Class SignTests
    ''' <summary>
    ''' Polls the status label until it reads connected or the time runs out.
    ''' </summary>
    Private Shared Function Connected(main As FrMain, Optional seconds As Double = 10) As Boolean
        Return WaitFor(Function() main.ToolStripStatusLabel1.Text = "Device connected!", seconds)
    End Function

    ''' <summary>Starts the program with the sign plugged in, once it is connected.</summary>
    Private Shared Function StartWithSign() As FrMain
        ' Unplugging first also deletes display.log, so Sign.Shown begins empty for the test.
        Sign.Unplug()
        Sign.Plug("SELTATRO LED")
        Dim main = StartMain()
        Assert.True(Connected(main))
        Return main
    End Function

    ''' <summary>
    ''' The mobile screen is the default instance that the menu item opens.
    ''' </summary>
    Private Shared Function StartMobile(main As FrMain) As FrmMobileScreen
        main.MobileScreenToolStripMenuItem.PerformClick()
        Return Forms.FrmMobileScreen
    End Function

    <Fact>
    Public Sub ASeltatroSignConnectsByItselfAndAgainAfterAReplug()
        OnUi(Sub()
                 Sign.Unplug()
                 Dim main = StartMain()
                 ' Plugging in after the program has started must still connect it, with no
                 ' restart needed.
                 Sign.Plug("SELTATRO LED")
                 Assert.True(Connected(main))
                 Assert.Equal(Color.Green, main.ToolStripStatusLabel1.ForeColor)

                 Sign.Unplug()
                 Assert.True(WaitFor(Function() main.ToolStripStatusLabel1.Text = "Device disconnected"))
                 Assert.Equal(Color.Red, main.ToolStripStatusLabel1.ForeColor)
                 ' Disconnecting also clears the stored handle, so the next connect opens the
                 ' device afresh.
                 Assert.Null(lngHandle_terminal)

                 Sign.Plug("SELTATRO LED")
                 Assert.True(Connected(main))
             End Sub)
    End Sub

    <Fact>
    Public Sub ADeviceWithAnotherDescriptionIsLeftAlone()
        OnUi(Sub()
                 Sign.Plug("USB Serial Converter")
                 Dim main = StartMain()
                 ' Three seconds is enough for several connect attempts; a description other than
                 ' SELTATRO LED is never opened.
                 Assert.False(Connected(main, 3))
                 Assert.Null(lngHandle_terminal)
             End Sub)
    End Sub

    <Fact>
    Public Sub TheMobileScreenOpensFromTheMenuSwitchesKeypadsAndStaysClosedAfterExit()
        OnUi(Sub()
                 Dim main = StartMain()
                 main.CheckMobile.Checked = True
                 Dim mobile = StartMobile(main)
                 Assert.True(mobile.Visible)
                 ' Each keypad holds 16 buttons, and the Set buttons show one keypad while hiding
                 ' the other.
                 Assert.Equal(16, mobile.GroupKeypad.Controls.OfType(Of Button).Count)
                 Assert.Equal(16, mobile.GroupKeypad2.Controls.OfType(Of Button).Count)

                 mobile.ButtonSet2.PerformClick()
                 Assert.True(mobile.GroupKeypad2.Visible)
                 Assert.False(mobile.GroupKeypad.Visible)
                 mobile.ButtonSet1.PerformClick()
                 Assert.True(mobile.GroupKeypad.Visible)
                 Assert.False(mobile.GroupKeypad2.Visible)

                 mobile.ButtExit.PerformClick()
                 Assert.True(mobile.IsDisposed)
                 ' "Mobile StartUp" is on, yet the next ticks leave it closed.
                 WaitFor(Function() False, 2.5)
                 ' Exiting the mobile screen keeps it closed for the rest of this run, even though
                 ' Mobile StartUp is checked.
                 Assert.Empty(Application.OpenForms.OfType(Of FrmMobileScreen))
             End Sub)
    End Sub

    <Fact>
    Public Sub BigFontAndMobileStartUpComeBackOnTheNextStart()
        OnUi(Sub()
                 Dim main = StartMain()
                 main.CheckMobile.Checked = True
                 StartMobile(main).CheckBigFont.Checked = True

                 ' Big Font and Mobile StartUp are saved, so the mobile screen reopens by itself
                 ' with Big Font still checked.
                 StartMain(fresh:=False)
                 Assert.True(WaitFor(Function() Application.OpenForms.OfType(Of FrmMobileScreen).Any(Function(f) f.Visible)))
                 Assert.True(Forms.FrmMobileScreen.CheckBigFont.Checked)
             End Sub)
    End Sub

    <Fact>
    Public Sub APresetSendsItsPagesAndAButtonPast16SendsItsName()
        OnUi(Sub()
                 Dim main = StartWithSign()
                 Dim mobile = StartMobile(main)

                 ' The first preset sends four pages in one go; a successful send turns ButtonSend
                 ' SpringGreen.
                 CType(mobile.GroupKeypad.Controls("KeyButton0"), Button).PerformClick()
                 ' Each line: option, banner flag (D6 reads Φ in cp1253, then 1 or 0) and text.
                 Assert.Equal({"""Φ1Α Ρ Γ Α", """Φ1ΚΙΝΔΥΝΟΣ", """Φ0SLOW DOWN", """Φ1DANGER"}, Sign.Shown())
                 Assert.Equal(Color.SpringGreen, mobile.ButtonSend.BackColor)
                 ' The display box shows the preset's words unspaced, unlike the spaced first page
                 ' that the sign received.
                 Assert.Equal("ΑΡΓΑ ΚΙΝΔΥΝΟΣ", mobile.TextDisplay.Text)

                 mobile.ButtonSet2.PerformClick()
                 ' A button beyond the presets sends its own name as one page with banner flag 0.
                 CType(mobile.GroupKeypad2.Controls("KeyButton20"), Button).PerformClick()
                 Assert.Equal("""Φ0Button20", Sign.Shown().Last)
             End Sub)
    End Sub

    <Theory>
    <InlineData(True, "1")>
    <InlineData(False, "0")>
    Public Sub FreeTextGoesAsOnePageWithTheBannerFlagOfBigFont(bigFont As Boolean, flag As String)
        OnUi(Sub()
                 Dim main = StartWithSign()
                 Dim mobile = StartMobile(main)
                 ' Big Font alone sets the banner flag of a free-text page, as the two theory
                 ' cases show.
                 mobile.CheckBigFont.Checked = bigFont
                 mobile.QuickText.Text = "ΠΡΟΣΟΧΗ ΟΜΙΧΛΗ"

                 mobile.ButtonSend.PerformClick()
                 Assert.Equal({"""Φ" & flag & "ΠΡΟΣΟΧΗ ΟΜΙΧΛΗ"}, Sign.Shown())
                 Assert.Equal("ΠΡΟΣΟΧΗ ΟΜΙΧΛΗ", mobile.TextDisplay.Text)
             End Sub)
    End Sub

    <Fact>
    Public Sub ASendWithoutTheSignTurnsRedAndIsRetriedUntilTheSignTakesIt()
        OnUi(Sub()
                 Sign.Unplug()
                 Dim main = StartMain()
                 Dim mobile = StartMobile(main)
                 mobile.QuickText.Text = "ΕΡΓΑ"

                 mobile.ButtonSend.PerformClick()
                 ' Without a sign, the send fails: the button turns red, the resend timer starts,
                 ' and the display box shows DISPLAY.
                 Assert.Equal(Color.Red, mobile.ButtonSend.BackColor)
                 Assert.True(mobile.TimerResend.Enabled)
                 Assert.Equal("DISPLAY", mobile.TextDisplay.Text)

                 ' Once the sign is plugged in, the timer's resend succeeds and stops itself.
                 Sign.Plug("SELTATRO LED")
                 Assert.True(WaitFor(Function() mobile.ButtonSend.BackColor = Color.SpringGreen))
                 Assert.False(mobile.TimerResend.Enabled)
                 Assert.Equal("ΕΡΓΑ", mobile.TextDisplay.Text)
                 ' The failed attempt wrote nothing to the log, so the only page logged is the
                 ' resend.
                 Assert.Equal({"""Φ0ΕΡΓΑ"}, Sign.Shown())
             End Sub)
    End Sub

    <Fact>
    Public Sub ALongFrameOfSeveralPagesReachesTheSignWhole()
        OnUi(Sub()
                 StartWithSign()
                 ' 2 pages of 6 + 60 bytes: the length byte is 5 + 1 + 132 + 1 = 139, past 127.
                 Dim text = String.Concat(Enumerable.Repeat("ΑΒΓΔΕΖΗΘΙΚ", 6))
                 ' Each row gives the text, then the banner flag, then the option character, and
                 ' the sign logs them as option, flag and text.
                 PagesToSend = {{text, Chr(&HD6) & "1", "#"}, {text.ToLower, Chr(&HD6) & "0", "$"}}
                 ' SentToDisplay returns True once the whole frame has been written.
                 Assert.True(SentToDisplay())
                 Assert.Equal({"#Φ1" & text, "$Φ0" & text.ToLower}, Sign.Shown())
             End Sub)
    End Sub
End Class
