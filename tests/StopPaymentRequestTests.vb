' The jobs of StopPaymentRequest_IBL.aspx, each run in a fresh session of the sign-in stand-in's user.
Public Class StopPaymentRequestTests
    Private Const PagePath As String = "StopPaymentRequest_IBL.aspx"
    ''' <summary>
    ''' Each Browser has its own cookie container, and xUnit builds a new class instance for each
    ''' test, so each test runs in a new session.
    ''' </summary>
    Private ReadOnly b As New Browser()

    ''' <summary>
    ''' Opening the page is the session's first request, so Session_Start signs in the configured
    ''' user before the page lists that user's accounts.
    ''' </summary>
    Public Sub New()
        b.Open(PagePath)
    End Sub

    ''' <summary>
    ''' Input returns Nothing for a control that is not shown, so this throws a
    ''' NullReferenceException instead of returning False.
    ''' </summary>
    Private Function Checked(ByVal name As String) As Boolean
        Return b.Input(name).Contains("checked=")
    End Function

    ''' <summary>
    ''' The pattern is anchored at both ends, so any extra text fails it; for example, "…your
    ''' Request ID is [ 7 ]" gives 7. The message is passed to Assert.True so that an unexpected
    ''' alert appears in the failure.
    ''' </summary>
    Private Function RequestId(ByVal message As String) As Integer
        Dim m = Regex.Match(message, "^Stop Payment request submitted successfully and your Request ID is \[ (\d+) \]$")
        Assert.True(m.Success, message)
        Return CInt(m.Groups(1).Value)
    End Function

    <Fact>
    Public Sub OpenShowsTheUsersAccountsWithTheFirstChosen()
        ' Five account radios are on the first grid page; the sixth account is reached only by
        ' paging.
        Assert.Equal(5, Regex.Matches(b.Html, "\$uxselectrdo""").Count)
        ' Row(1, "uxselectrdo") builds "ctl00$CPH_HelpDesk$uxstoppaymentGrid$ctl02$uxselectrdo",
        ' because Row adds one to the row number.
        Assert.True(Checked(Browser.Row(1, "uxselectrdo")))
        Assert.False(Checked(Browser.Row(2, "uxselectrdo")))
        Assert.Equal("Savings Bank - 011-SB-1001", b.Text("uxAccountNumberForDisplay"))
        Assert.Contains("value=""uxSingleCheckNo"" checked=", b.Html)
        ' The rendered date must parse under the invariant culture. A date-only string parses to
        ' midnight, so it can equal Date.Today.
        Assert.Equal(Date.Today, Date.Parse(b.Fields(Browser.Prefix & "uxChequeDate$uxDate"), Globalization.CultureInfo.InvariantCulture))
    End Sub

    <Fact>
    Public Sub ChoosingAnAccountFollowsItAndRefusesFixedDeposits()
        b.ChooseAccount(3)
        Assert.Equal("Fixed Deposit - 011-FD-1003", b.Text("uxAccountNumberForDisplay"))
        Assert.Equal("There is no provision of Stop Payment Request for FD Accounts", b.Text("uxMessageInfo"))
        ' The page renders the submit button disabled, and Browser.Load leaves disabled inputs out
        ' of Fields.
        Assert.Contains("disabled", b.Input(Browser.Prefix & "uxStopSubmit"))
        b.ChooseAccount(2)
        Assert.Equal("Current Account - 011-CA-1002", b.Text("uxAccountNumberForDisplay"))
        ' Text gives Nothing when the element is absent, so this checks that the message is no
        ' longer rendered at all.
        Assert.Null(b.Text("uxMessageInfo"))
        Assert.DoesNotContain("disabled", b.Input(Browser.Prefix & "uxStopSubmit"))
        Assert.True(Checked(Browser.Row(2, "uxselectrdo")))
        Assert.False(Checked(Browser.Row(3, "uxselectrdo")))
    End Sub

    <Fact>
    Public Sub PageTwoListsTheSixthAccountAndChoosesIt()
        ' This sends what the grid pager's link posts. Afterwards the first row of page 2 is both
        ' checked and displayed.
        b.PostBack(Browser.Prefix & "uxstoppaymentGrid", "Page$2")
        Assert.Contains(">012-OD-1006<", b.Html)
        Assert.DoesNotContain(">011-SB-1001<", b.Html)
        Assert.True(Checked(Browser.Row(1, "uxselectrdo")))
        Assert.Equal("Overdraft - 012-OD-1006", b.Text("uxAccountNumberForDisplay"))
    End Sub

    <Fact>
    Public Sub ShowBalanceShowsCreditsAndDebitsAndHideBalanceHidesThem()
        b.PostBack(Browser.Row(1, "uxShowBalance"))
        ' In the element id, ctl02 is grid row 1, and the trailing _0 is the same row counted from
        ' 0.
        Assert.Equal("12500.50 Cr", b.Text("uxstoppaymentGrid_ctl02_uxShowBalance_0"))
        b.PostBack(Browser.Row(2, "uxShowBalance"))
        Assert.Equal("2500.00 Dr", b.Text("uxstoppaymentGrid_ctl03_uxShowBalance_1"))
        b.PostBack(Browser.Row(2, "uxHideBalance"))
        Assert.Equal("Show Balance", b.Text("uxstoppaymentGrid_ctl03_uxShowBalance_1"))
        Assert.Null(b.Text("uxstoppaymentGrid_ctl03_uxHideBalance_1"))
    End Sub

    <Fact>
    Public Sub EachRequestTypeShowsItsOwnFields()
        b.ChooseType("uxRangeCheckBook")
        ' The first account shows five leaf tick boxes, and the single-cheque number box is gone.
        Assert.Equal(5, Regex.Matches(b.Html, "\$uxCheck""").Count)
        Assert.Null(b.Input(Browser.Prefix & "uxChequeNumber"))
        b.ChooseType("uxfullCheckBook")
        Assert.NotNull(b.Input(Browser.Prefix & "uxChequebookNumber"))
        Assert.NotNull(b.Input(Browser.Prefix & "uxRemarks"))
        Assert.Null(b.Input(Browser.Prefix & "uxChequeNumber"))
        Assert.Null(b.Input(Browser.Prefix & "uxPartyName"))
        b.ChooseType("uxSingleCheckNo")
        For Each field In {"uxChequeNumber", "uxPartyName", "uxChequeAmount", "uxRemarks"}
            Assert.NotNull(b.Input(Browser.Prefix & field))
        Next
        Assert.Null(b.Input(Browser.Prefix & "uxChequebookNumber"))
        b.ChooseAccount(4)
        b.ChooseType("uxRangeCheckBook")
        ' Account 4 has no cheque leaves, so choosing range mode only alerts.
        Assert.Equal({"Record Not Found"}, b.Alerts())
    End Sub

    <Fact>
    Public Sub SubmitASingleChequeOnce()
        b.Click(Browser.Prefix & "uxStopSubmit")
        ' Alerts decodes each JavaScript string literal as JSON, which reverses MessageBox's
        ' encoding. Single() later requires exactly one alert.
        Assert.Equal({"Please Enter Cheque Number."}, b.Alerts())
        b.Fields(Browser.Prefix & "uxChequeNumber") = "100002"
        ' This amount does not parse as a number, so the page gives its general refusal, not a
        ' message about a particular field.
        b.Fields(Browser.Prefix & "uxChequeAmount") = "150.7.5"
        b.Click(Browser.Prefix & "uxStopSubmit")
        Assert.Equal({"Stop Payment request could not be submitted. Please check the details and try again."}, b.Alerts())
        b.Fields(Browser.Prefix & "uxChequeAmount") = "150.75"
        b.Click(Browser.Prefix & "uxStopSubmit")
        Assert.True(RequestId(b.Alerts().Single()) > 0)
        ' Fields come from the reloaded page, so an empty string means the page sent the box back
        ' empty after the save.
        Assert.Equal("", b.Fields(Browser.Prefix & "uxChequeNumber"))
        Assert.Equal("", b.Fields(Browser.Prefix & "uxChequeAmount"))
        ' The store matches on account, request type 1 and cheque number, so repeating the number
        ' is refused. The saved stop lasts for the life of the site, so this test expects the
        ' store not to hold cheque 100002 already.
        b.Fields(Browser.Prefix & "uxChequeNumber") = "100002"
        b.Click(Browser.Prefix & "uxStopSubmit")
        Assert.Equal({"Request already submitted."}, b.Alerts())
        b.ChooseAccount(4)
        b.Fields(Browser.Prefix & "uxChequeNumber") = "100002"
        b.Click(Browser.Prefix & "uxStopSubmit")
        ' The single-cheque refusal says "Cheque", while the full-book one says "Check", and both
        ' texts are matched exactly.
        Assert.Equal({"Selected Account Number do not have Cheque Book facility"}, b.Alerts())
    End Sub

    <Fact>
    Public Sub SubmitARangeOfTickedLeavesLocksThem()
        b.ChooseAccount(2)
        b.ChooseType("uxRangeCheckBook")
        b.Click(Browser.Prefix & "uxStopSubmit")
        Assert.Equal({"Please Check The Record"}, b.Alerts())
        For Each n In {2, 4}
            ' "on" is what a browser sends for a ticked box that has no value. Each remark becomes
            ' one entry in the $-joined leaf lists.
            b.Fields(Browser.Row(n, "uxCheck", "grdRangeCheckBook")) = "on"
            b.Fields(Browser.Row(n, "uxRemarkRange", "grdRangeCheckBook")) = "lost leaf " & n
        Next
        b.Click(Browser.Prefix & "uxStopSubmit")
        Dim first = RequestId(b.Alerts().Single())
        ' Choosing range mode again reloads the leaves. Each leaf with a saved stop comes back
        ' disabled, ticked and showing its remarks.
        b.ChooseType("uxRangeCheckBook")
        For Each n In {1, 2, 3, 4}
            Dim locked = n = 2 OrElse n = 4
            ' Because Load drops disabled inputs, the next submit does not send leaves 2 and 4
            ' again. The store would return 0 if any submitted leaf already had a stop.
            Assert.Equal(locked, b.Input(Browser.Row(n, "uxCheck", "grdRangeCheckBook")).Contains("disabled="))
            Assert.Equal(locked, Checked(Browser.Row(n, "uxCheck", "grdRangeCheckBook")))
            Assert.Equal(If(locked, "lost leaf " & n, ""), Regex.Match(b.Input(Browser.Row(n, "uxRemarkRange", "grdRangeCheckBook")), "value=""([^""]*)""").Groups(1).Value)
        Next
        b.Fields(Browser.Row(3, "uxCheck", "grdRangeCheckBook")) = "on"
        b.Click(Browser.Prefix & "uxStopSubmit")
        ' Each saved request takes the next number from one shared counter, so the second ID is
        ' larger.
        Assert.True(RequestId(b.Alerts().Single()) > first)
    End Sub

    <Fact>
    Public Sub SubmitAFullChequeBookOnce()
        b.ChooseType("uxfullCheckBook")
        b.Click(Browser.Prefix & "uxStopSubmit")
        Assert.Equal({"Please Enter Cheque Book Number"}, b.Alerts())
        b.Fields(Browser.Prefix & "uxChequebookNumber") = "2001"
        b.Click(Browser.Prefix & "uxStopSubmit")
        ' RequestId is called only for its check that the message is a success.
        RequestId(b.Alerts().Single())
        b.ChooseType("uxfullCheckBook")
        b.Fields(Browser.Prefix & "uxChequebookNumber") = "2001"
        b.Click(Browser.Prefix & "uxStopSubmit")
        Assert.Equal({"Request already submitted."}, b.Alerts())
        b.ChooseAccount(4)
        b.ChooseType("uxfullCheckBook")
        b.Fields(Browser.Prefix & "uxChequebookNumber") = "2001"
        b.Click(Browser.Prefix & "uxStopSubmit")
        ' Account 4 has no cheque book, so the full-book request is refused.
        Assert.Equal({"Selected Account Number do not have Check Book facility"}, b.Alerts())
    End Sub

    <Fact>
    Public Sub CancelEmptiesTheEntryAndGoesBackToSingleCheque()
        b.Fields(Browser.Prefix & "uxChequeNumber") = "100003"
        b.Fields(Browser.Prefix & "uxPartyName") = "A. Payee"
        b.Fields(Browser.Prefix & "uxChequeDate$uxDate") = "01/02/2026"
        ' The typed values are posted along with the type change, so Cancel must clear entries
        ' that the server has already received.
        b.ChooseType("uxfullCheckBook")
        b.Fields(Browser.Prefix & "uxChequebookNumber") = "2001"
        b.Click(Browser.Prefix & "uxCancel")
        Assert.Contains("value=""uxSingleCheckNo"" checked=", b.Html)
        Assert.Equal("", b.Fields(Browser.Prefix & "uxChequeNumber"))
        Assert.Equal("", b.Fields(Browser.Prefix & "uxPartyName"))
        Assert.Null(b.Input(Browser.Prefix & "uxChequebookNumber"))
        ' The date box goes back to today, not to the typed date.
        Assert.Equal(Date.Today, Date.Parse(b.Fields(Browser.Prefix & "uxChequeDate$uxDate"), Globalization.CultureInfo.InvariantCulture))
    End Sub
End Class
