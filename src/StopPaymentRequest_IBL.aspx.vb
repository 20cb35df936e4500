Imports System.Data
Imports MelleLio.WsHelpDesk
Imports Pelravia.UserControls
Imports Pelravia.WebLibrary
Imports Pelravia.Bank

Partial Class StopPaymentRequest_IBL
    Inherits System.Web.UI.Page



    ''' <summary>
    ''' Lets the user pick an account from a grid and file a stop-payment request for a single
    ''' cheque, for chosen leaves from a range grid, or for a whole cheque book. On the first
    ''' request, Page_Load resets the form, binds the account grid with the first row checked, and
    ''' calls Gridselectindex. Gridselectindex stores the chosen account in ViewState and Session,
    ''' shows its number, and enables or disables Submit by account type. The three mode radio
    ''' handlers switch which inputs are visible, and range mode fills grdRangeCheckBook, whose
    ''' RowDataBound locks leaves that already have a request. On submit, the page reads the checked
    ''' account row's id and OrgElementId, checks cheque-book facility for single and full requests,
    ''' and calls SaveStopPaymentRequest_IBL. Submit and RowDataBound share the page-level
    ''' proxyRequest, which is closed in submit's Finally and in Page_Unload.
    ''' </summary>
    Protected Sub uxselectrdo_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim radio As RadioButton
        Dim row As GridViewRow

        ' Gridselectindex scans every row on its own, so it runs once for each checked row found
        ' here; hiding the range grid first means only Gridselectindex rebinds it, and only when
        ' range mode is on.
        For Each row In uxstoppaymentGrid.Rows
            radio = TryCast(row.Cells(0).FindControl("uxselectrdo"), RadioButton)

            If radio.Checked Then
                grdRangeCheckBook.Visible = False
                Gridselectindex()
            End If
        Next

    End Sub

    ''' <summary>
    ''' The checked mode radio sets requestType to 1 (single), 2 (range) or 3 (full). If none is
    ''' checked, result stays 0 and the "already submitted" message is shown.
    ''' </summary>
    Protected Sub uxStopSubmit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uxStopSubmit.Click

        Try
            Dim strstatus As String = String.Empty
            Dim result As Integer

            '1=single,2=range,3=full
            Dim requestType As Integer = 0
            If uxSingleCheckNo.Checked = True Then
                requestType = 1

                If String.IsNullOrEmpty(uxChequeNumber.Text.Trim) = True Then
                    MessageBox.Show("Please Enter Cheque Number.")
                    Exit Sub
                End If

                ' Scans all rows for the checked radio; if more than one is checked, the last one
                ' wins. accthidden is kept so the cheque-book check below uses the same row's
                ' account id.
                Dim accountId As String = String.Empty
                Dim accthidden As HiddenField = Nothing
                For Each rows As GridViewRow In uxstoppaymentGrid.Rows
                    Dim aselectedrdo As RadioButton = TryCast(rows.Cells(0).FindControl("uxselectrdo"), RadioButton)
                    Dim hiddenacct As HiddenField = TryCast(rows.Cells(0).FindControl("hidgridaccountId"), HiddenField)
                    If aselectedrdo.Checked Then
                        accountId = hiddenacct.Value
                        accthidden = hiddenacct
                    End If
                Next
                Dim orgElementId As Integer
                Dim rwCnt As Integer
                ' The OrgElementId comes from the grid's DataKeys at the same index as the checked
                ' row, so the grid's DataKeyNames must include OrgElementId or Convert.ToInt32
                ' fails.
                For rwCnt = 0 To uxstoppaymentGrid.Rows.Count - 1
                    Dim aselectedRadio As RadioButton = CType(Me.uxstoppaymentGrid.Rows(rwCnt).Cells(0).FindControl("uxselectrdo"), RadioButton)
                    If (aselectedRadio.Checked) Then
                        orgElementId = Convert.ToInt32(uxstoppaymentGrid.DataKeys(rwCnt)("OrgElementId"))
                    End If
                Next

                ' The facility flag is read from the "value" column of the first row of the first
                ' table. With no table or no rows, strstatus stays empty, Val returns 0, and the
                ' request is rejected below.
                Dim chequeBookStatus As DataSet = proxyRequest.CheckChequeBookExistorNot(accthidden.Value, orgElementId)
                If chequeBookStatus.Tables.Count > 0 AndAlso chequeBookStatus.Tables(0).Rows.Count > 0 Then
                    strstatus = chequeBookStatus.Tables(0).Rows(0)("value").ToString()
                End If

                ' Only a flag that Val reads as 1 lets the save go ahead; any other value shows
                ' the message and resets the whole form.
                If Val(strstatus) = 1 Then
                    ' Single request: a blank amount is sent as CDbl("0") = 0, "0" fills the
                    ' cheque-book-number slot, the six range strings are empty, and requestType is
                    ' passed in both positions the service takes.
                    result = proxyRequest.SaveStopPaymentRequest_IBL(SessionHelper.User.UserId, orgElementId, accountId, uxChequeNumber.Text.Trim, uxChequeDate.Text, uxPartyName.Text, CDbl(IIf(String.IsNullOrEmpty(uxChequeAmount.Text.Trim), "0", uxChequeAmount.Text.Trim)), uxRemarks.Text, "0", requestType, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, requestType)
                Else
                    MessageBox.Show("Selected Account Number do not have Cheque Book facility")
                    ClearRequest()
                    Exit Sub
                End If

            ElseIf uxRangeCheckBook.Checked Then

                requestType = 2
                Dim strChequeBookNumbers As String = String.Empty
                Dim strRemarks As String = String.Empty
                Dim strFromNumbers As String = String.Empty
                Dim strChequeBookDetailIds As String = String.Empty
                Dim strToNumbers As String = String.Empty
                Dim strLeafNumbers As String = String.Empty

                ' Builds six parallel strings, each item ending in "$", one item per row that is
                ' checked and whose remark box is enabled. Rows locked by RowDataBound are checked
                ' but disabled, so they are skipped. For example, two new rows whose cell 1 reads
                ' A and B give "A$B$", and the other strings line up with them by position.
                For Each row As GridViewRow In grdRangeCheckBook.Rows
                    Dim chkChequeNumber = TryCast(row.Cells(0).FindControl("uxCheck"), CheckBox)
                    Dim txtremarks = TryCast(row.Cells(0).FindControl("uxRemarkRange"), TextBox)
                    Dim hiddenCheckPrintId = TryCast(row.Cells(0).FindControl("hdnCheckPrintId"), HiddenField)
                    If chkChequeNumber.Checked Then
                        If txtremarks.Enabled Then
                            strChequeBookNumbers += row.Cells(1).Text + "$"
                            strLeafNumbers += row.Cells(2).Text + "$"
                            strFromNumbers += row.Cells(3).Text + "$"
                            strToNumbers += row.Cells(4).Text + "$"
                            strRemarks += txtremarks.Text.Trim + "$"
                            strChequeBookDetailIds += hiddenCheckPrintId.Value.Trim + "$"

                        End If
                    End If

                Next

                ' Each qualifying row adds at least a "$", so an empty string means no new leaf
                ' was selected.
                If String.IsNullOrEmpty(strChequeBookNumbers) = True Then
                    MessageBox.Show("Please Check The Record")
                    Exit Sub
                End If

                Dim accountId As String = String.Empty
                For Each rows As GridViewRow In uxstoppaymentGrid.Rows
                    Dim aselectedrdo As RadioButton = TryCast(rows.Cells(0).FindControl("uxselectrdo"), RadioButton)
                    Dim hiddenacct As HiddenField = TryCast(rows.Cells(0).FindControl("hidgridaccountId"), HiddenField)
                    If aselectedrdo.Checked Then
                        accountId = hiddenacct.Value
                    End If
                Next

                Dim orgElementId As Integer
                Dim rwCnt As Integer
                For rwCnt = 0 To uxstoppaymentGrid.Rows.Count - 1
                    Dim aselectedRadio As RadioButton = CType(Me.uxstoppaymentGrid.Rows(rwCnt).Cells(0).FindControl("uxselectrdo"), RadioButton)
                    If (aselectedRadio.Checked) Then
                        orgElementId = Convert.ToInt32(uxstoppaymentGrid.DataKeys(rwCnt)("OrgElementId"))
                    End If
                Next
                ' Range request: no cheque-book facility check is made, a blank cheque number is
                ' sent as "0", and the six "$"-joined strings are passed in the order the service
                ' expects.
                result = proxyRequest.SaveStopPaymentRequest_IBL(SessionHelper.User.UserId, orgElementId, accountId, IIf(String.IsNullOrEmpty(uxChequeNumber.Text.Trim), "0", uxChequeNumber.Text.Trim), uxChequeDate.Text, uxPartyName.Text, CDbl(IIf(String.IsNullOrEmpty(uxChequeAmount.Text.Trim), "0", uxChequeAmount.Text.Trim)), uxRemarks.Text, "0", requestType, strChequeBookNumbers, strFromNumbers, strToNumbers, strRemarks, strLeafNumbers, strChequeBookDetailIds, requestType)


            ElseIf uxfullCheckBook.Checked Then
                requestType = 3


                ' A full-book request needs the cheque book number, which goes into the slot where
                ' single requests send "0".
                If String.IsNullOrEmpty(uxChequebookNumber.Text.Trim) = True Then
                    MessageBox.Show("Please Enter Cheque Book Number")
                    Exit Sub
                End If

                Dim accountId As String = String.Empty
                Dim accthidden As HiddenField = Nothing
                For Each rows As GridViewRow In uxstoppaymentGrid.Rows
                    Dim aselectedrdo As RadioButton = TryCast(rows.Cells(0).FindControl("uxselectrdo"), RadioButton)
                    Dim hiddenacct As HiddenField = TryCast(rows.Cells(0).FindControl("hidgridaccountId"), HiddenField)
                    If aselectedrdo.Checked Then
                        accountId = hiddenacct.Value
                        accthidden = hiddenacct
                    End If
                Next
                Dim orgElementId As Integer
                Dim rwCnt As Integer
                For rwCnt = 0 To uxstoppaymentGrid.Rows.Count - 1
                    Dim aselectedRadio As RadioButton = CType(Me.uxstoppaymentGrid.Rows(rwCnt).Cells(0).FindControl("uxselectrdo"), RadioButton)
                    If (aselectedRadio.Checked) Then
                        orgElementId = Convert.ToInt32(uxstoppaymentGrid.DataKeys(rwCnt)("OrgElementId"))
                    End If
                Next

                ' Same facility check as for a single cheque: a missing table, missing rows or any
                ' flag other than 1 rejects the request and clears the form.
                Dim chequeBookStatus As DataSet = proxyRequest.CheckChequeBookExistorNot(accthidden.Value, orgElementId)
                If chequeBookStatus.Tables.Count > 0 AndAlso chequeBookStatus.Tables(0).Rows.Count > 0 Then
                    strstatus = chequeBookStatus.Tables(0).Rows(0)("value").ToString()
                End If

                If Val(strstatus) = 1 Then
                    result = proxyRequest.SaveStopPaymentRequest_IBL(SessionHelper.User.UserId, orgElementId, accountId, IIf(String.IsNullOrEmpty(uxChequeNumber.Text.Trim), "0", uxChequeNumber.Text.Trim), uxChequeDate.Text, uxPartyName.Text, CDbl(IIf(String.IsNullOrEmpty(uxChequeAmount.Text.Trim), "0", uxChequeAmount.Text.Trim)), uxRemarks.Text, uxChequebookNumber.Text.Trim, requestType, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, requestType)
                Else
                    MessageBox.Show("Selected Account Number do not have Check Book facility")
                    ClearRequest()
                    Exit Sub
                End If
            End If

            ' The service returns the new request ID when it is positive; zero or less is reported
            ' as a duplicate.
            If (result > 0) Then
                MessageBox.Show(String.Format("Stop Payment request submitted successfully and your Request ID is [ {0} ]", result))
                ClearRequest()
            Else
                MessageBox.Show("Request already submitted.")
            End If

        Catch ex As Exception
            ' Any failure, including a service error or CDbl on a non-numeric amount, gives only
            ' this generic message.
            MessageBox.Show("Stop Payment request could not be submitted. Please check the details and try again.")
        Finally
            ' Finally also runs after each Exit Sub inside the Try, so the shared proxy is closed
            ' and set to Nothing on every submit path.
            proxyRequest.Close()
            proxyRequest = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' One request proxy per page instance, created with the page and used by submit and by
    ''' grdRangeCheckBook_RowDataBound.
    ''' </summary>
    Dim proxyRequest As New MelleLio.WsHelpDesk.Proxy.RequestClient
    ''' <summary>
    ''' Makes one service call per data row, using the row's hidden detail id. Any returned row
    ''' means a request already exists, so the leaf is shown checked, both controls are locked, and
    ''' the saved remark is shown. Otherwise the leaf is left unchecked and editable.
    ''' </summary>
    Protected Sub grdRangeCheckBook_RowDataBound(ByVal sender As Object, ByVal e As GridViewRowEventArgs)

        If e.Row.RowType = DataControlRowType.DataRow Then
            Dim chkChequeNumber = TryCast(e.Row.Cells(0).FindControl("uxCheck"), CheckBox)
            Dim CheckPrintDetailId As HiddenField
            Dim txtremarks = TryCast(e.Row.Cells(0).FindControl("uxRemarkRange"), TextBox)
            CheckPrintDetailId = TryCast(e.Row.Cells(0).FindControl("hdnCheckPrintId"), HiddenField)
            Dim chequeBookDetailId = CheckPrintDetailId.Value.Trim
            Dim ds As DataSet = proxyRequest.GetCheckDetailID(chequeBookDetailId)
            If ds.Tables.Count > 0 AndAlso ds.Tables(0).Rows.Count > 0 Then
                chkChequeNumber.Checked = True
                chkChequeNumber.ToolTip = "Request Already Submitted"
                chkChequeNumber.Enabled = False
                txtremarks.Enabled = False
                txtremarks.Text = ds.Tables(0).Rows(0)("Remarks").ToString
            Else
                chkChequeNumber.Checked = False
                chkChequeNumber.Enabled = True
                txtremarks.Enabled = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Full-book mode hides the payee, amount, cheque-number inputs and the range section, shows
    ''' the book-number input, keeps remarks visible, and clears the remark text.
    ''' </summary>
    Protected Sub uxfullCheckBook_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles uxfullCheckBook.CheckedChanged
        uxlCheckPaidTo.Visible = False
        uxlChequeAmount.Visible = False
        uxPartyName.Visible = False
        uxChequeAmount.Visible = False
        uxRemarks.Visible = True
        fldrangecheck.Visible = False

        ldgrange.Visible = False
        uxChequeNumber.Visible = False
        ltrChequebook.Visible = True
        lblchequeComp.Visible = True
        uxChequebookNumber.Visible = True


        ucltrChequeNumber.Visible = False
        uxltrCompulsaryMark.Visible = False
        uxlRemarks.Visible = True
        uxRemarks.Text = String.Empty
    End Sub


    ''' <summary>
    ''' Single mode restores the same visibility ClearRequest sets. Of the field values, it clears
    ''' only the remarks.
    ''' </summary>
    Protected Sub uxSingleCheckNo_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles uxSingleCheckNo.CheckedChanged
        uxlCheckPaidTo.Visible = True
        uxlChequeAmount.Visible = True
        uxlRemarks.Visible = True
        uxPartyName.Visible = True
        uxChequeAmount.Visible = True
        uxRemarks.Visible = True
        fldrangecheck.Visible = False

        ucltrChequeNumber.Visible = True
        uxltrCompulsaryMark.Visible = True
        ldgrange.Visible = False
        uxChequeNumber.Visible = True
        ltrChequebook.Visible = False
        lblchequeComp.Visible = False
        uxChequebookNumber.Visible = False
        uxRemarks.Text = String.Empty



    End Sub

    ''' <summary>
    ''' Range mode uses its own proxy. Binding the range grid fires grdRangeCheckBook_RowDataBound
    ''' for each row, and that handler uses the page-level proxyRequest instead.
    ''' </summary>
    Protected Sub uxRangeCheckBook_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles uxRangeCheckBook.CheckedChanged
        Dim proxyWsRequest As New MelleLio.WsHelpDesk.Proxy.RequestClient
        Dim ds As DataSet
        uxChequebookNumber.Visible = False
        uxlCheckPaidTo.Visible = False
        uxlChequeAmount.Visible = False
        uxlRemarks.Visible = False
        uxPartyName.Visible = False
        uxChequeAmount.Visible = False
        uxRemarks.Visible = False
        fldrangecheck.Visible = True
        Dim accountId As String = String.Empty
        Dim accthidden As HiddenField = Nothing
        For Each rows As GridViewRow In uxstoppaymentGrid.Rows
            Dim aselectedrdo As RadioButton = TryCast(rows.Cells(0).FindControl("uxselectrdo"), RadioButton)
            accthidden = TryCast(rows.Cells(0).FindControl("hidgridaccountId"), HiddenField)
            If aselectedrdo.Checked Then
                accountId = accthidden.Value
            End If
        Next
        Dim orgElementId As Integer
        Dim rwCnt As Integer
        For rwCnt = 0 To uxstoppaymentGrid.Rows.Count - 1
            Dim aselectedRadio As RadioButton = CType(Me.uxstoppaymentGrid.Rows(rwCnt).Cells(0).FindControl("uxselectrdo"), RadioButton)
            If (aselectedRadio.Checked) Then
                orgElementId = Convert.ToInt32(uxstoppaymentGrid.DataKeys(rwCnt)("OrgElementId"))
            End If
        Next
        ' The account id comes from the ViewState entry written by Gridselectindex, paired with
        ' the OrgElementId of the checked row found above.
        ds = proxyWsRequest.GetRangeCheckbook_IBL(Me.ViewState("AccountId"), orgElementId)
        proxyWsRequest.Close()
        If ds.Tables.Count > 0 AndAlso ds.Tables(0).Rows.Count > 0 Then
            grdRangeCheckBook.Visible = True
            grdRangeCheckBook.DataSource = ds.Tables(0)
            grdRangeCheckBook.DataBind()
        Else
            MessageBox.Show("Record Not Found")
        End If

        uxChequeNumber.Visible = False
        ucltrChequeNumber.Visible = False
        uxltrCompulsaryMark.Visible = False
        ldgrange.Visible = True
        ltrChequebook.Visible = False
        lblchequeComp.Visible = False
        uxChequebookNumber.Visible = False


    End Sub
    ''' <summary>
    ''' Runs only on the first request. ClearRequest must come before BindAccountGrid, and
    ''' BindAccountGrid checks the first row so Gridselectindex finds a selection. Any error along
    ''' the way shows one generic message.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Try

            If Not IsPostBack Then
                ClearRequest()
                BindAccountGrid()
                Gridselectindex()
                uxSingleCheckNo.Checked = True
                uxRangeCheckBook.Checked = False
                uxfullCheckBook.Checked = False
            End If
        Catch ex As Exception
            MessageBox.Show("Accounts could not be loaded. Please try again later.")
        End Try
    End Sub

    Protected Sub Page_Unload(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Unload
        ' Skips the close if submit has already closed and released the proxy.
        If proxyRequest IsNot Nothing Then proxyRequest.Close()
    End Sub
    ''' <summary>
    ''' Loads the user's accounts through the authentication proxy, using the user id and
    ''' Session("ParentLoginId"), and binds the "Account" table. Reading Rows(0) needs at least one
    ''' row on the current page.
    ''' </summary>
    Sub BindAccountGrid()

        Dim proxyAuthentication As New MelleLio.WsHelpDesk.Proxy.AuthenticationClient
        Dim dtsAccounts As DataSet
        dtsAccounts = proxyAuthentication.GetHdAccountsAndMenus(SessionHelper.User.UserId, Session("ParentLoginId"))
        proxyAuthentication.Close()
        uxstoppaymentGrid.DataSource = dtsAccounts.Tables("Account")
        uxstoppaymentGrid.DataBind()

        Dim rdo As RadioButton

        rdo = CType(Me.uxstoppaymentGrid.Rows(0).Cells(0).FindControl("uxselectrdo"), RadioButton)
        rdo.Checked = True

    End Sub
    ''' <summary>
    ''' Works only on the checked row. OrgElementId is still read from DataKeys for every row first,
    ''' so every row needs a convertible key.
    ''' </summary>
    Public Sub Gridselectindex()
        Dim ds As DataSet
        Dim row As Integer

        For row = 0 To uxstoppaymentGrid.Rows.Count - 1
            Dim rdo As RadioButton = CType(Me.uxstoppaymentGrid.Rows(row).Cells(0).FindControl("uxselectrdo"), RadioButton)

            Dim accthidden As HiddenField = CType(Me.uxstoppaymentGrid.Rows(row).Cells(0).FindControl("hidgridaccountId"), HiddenField)
            Dim orgElementId As Integer = Convert.ToInt32(uxstoppaymentGrid.DataKeys(row)("OrgElementId"))
            If rdo.Checked Then

                ' The account id is stored as a string in ViewState and as an integer in Session;
                ' CInt throws if the hidden value is not numeric.
                ViewState("AccountId") = accthidden.Value
                Session.Add("accountId", CInt(accthidden.Value))
                Dim proxyWsClient As New MelleLio.WsHelpDesk.Proxy.ClientClient
                ds = proxyWsClient.GetAccountDetails(orgElementId, accthidden.Value)
                proxyWsClient.Close()
                ' The display number comes from Session("HelpDesk_AccountList"), not from the
                ' account details call; the loop stops at the first row whose accountid matches.
                Dim acctNumberDisplaysession As DataSet = Session("HelpDesk_AccountList")

                Dim dr As DataRow
                For Each dr In acctNumberDisplaysession.Tables("account").Rows

                    If CInt(dr("accountid")) = CInt(accthidden.Value) Then
                        uxAccountNumberForDisplay.Text = dr("AccountNumberWithHead")
                        Exit For

                    End If
                Next
                ' When range mode is already on, the range grid is reloaded for the newly chosen
                ' account, using this row's account id directly.
                If uxRangeCheckBook.Checked Then
                    Dim proxyWsRequest As New MelleLio.WsHelpDesk.Proxy.RequestClient
                    Dim dsRange As DataSet
                    dsRange = proxyWsRequest.GetRangeCheckbook_IBL(accthidden.Value, orgElementId)
                    proxyWsRequest.Close()

                    If dsRange.Tables.Count > 0 AndAlso dsRange.Tables(0).Rows.Count > 0 Then
                        grdRangeCheckBook.Visible = True
                        grdRangeCheckBook.DataSource = dsRange.Tables(0)
                        grdRangeCheckBook.DataBind()
                    Else
                        MessageBox.Show("Record Not Found")

                    End If
                End If
                ' Uses AccountTypeCode from the first row of the account details. Code 75 shows
                ' the message and disables Submit; 78, 79, 81, 82 and 83 hide the message and
                ' enable Submit; any other code leaves both as they were.
                Select Case CInt(ds.Tables(0).Rows(0)("AccountTypeCode").ToString())
                    Case 75
                        uxMessageInfo.Visible = True
                        uxMessageInfo.Text = "There is no provision of Stop Payment Request for FD Accounts "
                        PageHelper.ResetControls(eControlState.Disable, uxStopSubmit)
                    Case 81
                        uxMessageInfo.Visible = False
                        PageHelper.ResetControls(eControlState.Enable, uxStopSubmit)
                    Case 79
                        uxMessageInfo.Visible = False
                        PageHelper.ResetControls(eControlState.Enable, uxStopSubmit)
                    Case 82
                        uxMessageInfo.Visible = False
                        PageHelper.ResetControls(eControlState.Enable, uxStopSubmit)
                    Case 78
                        uxMessageInfo.Visible = False
                        PageHelper.ResetControls(eControlState.Enable, uxStopSubmit)
                    Case 83
                        uxMessageInfo.Visible = False
                        PageHelper.ResetControls(eControlState.Enable, uxStopSubmit)
                End Select

            End If
        Next
    End Sub
    ''' <summary>
    ''' Returns the form to single-cheque mode. The listed inputs go through ResetControls in
    ''' Display state, and the mode radios are set directly without firing their CheckedChanged
    ''' handlers.
    ''' </summary>
    Private Sub ClearRequest()
        PageHelper.ResetControls(eControlState.Display, uxChequeNumber, uxPartyName, uxChequeAmount, uxRemarks, uxMessageInfo)
        ' Assigning the Date to Text converts it to a string using the current culture.
        uxChequeDate.Text = Now.Date
        uxlCheckPaidTo.Visible = True
        uxlChequeAmount.Visible = True
        uxlRemarks.Visible = True
        uxPartyName.Visible = True
        uxChequeAmount.Visible = True
        uxRemarks.Visible = True
        fldrangecheck.Visible = False

        ucltrChequeNumber.Visible = True
        uxltrCompulsaryMark.Visible = True
        uxSingleCheckNo.Checked = True
        uxRangeCheckBook.Checked = False
        uxfullCheckBook.Checked = False
        ldgrange.Visible = False
        ltrChequebook.Visible = False
        lblchequeComp.Visible = False
        uxChequebookNumber.Visible = False
        uxChequeNumber.Visible = True

        uxChequeNumber.Text = String.Empty
        uxChequebookNumber.Text = String.Empty

    End Sub

    Protected Sub uxCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uxCancel.Click
        ClearRequest()
    End Sub


    ''' <summary>
    ''' After the page changes, the grid is rebound, BindAccountGrid checks the first row of the new
    ''' page, and Gridselectindex refreshes the details for it.
    ''' </summary>
    Protected Sub uxstoppaymentGrid_PageIndexChanging(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewPageEventArgs) Handles uxstoppaymentGrid.PageIndexChanging
        uxstoppaymentGrid.PageIndex = e.NewPageIndex
        BindAccountGrid()
        Gridselectindex()
    End Sub


    ''' <summary>
    ''' The grid's edit command works as a balance toggle; the grid's EditIndex is never changed. If
    ''' the link reads "Show Balance", it is replaced with the absolute balance to two decimals plus
    ''' " Cr " when the balance is positive, otherwise " Dr ". For example, "-1250.5" becomes
    ''' "1250.50 Dr ", and 0 also shows Dr.
    ''' </summary>
    Private Sub uxstoppaymentGrid_RowEditing(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewEditEventArgs) Handles uxstoppaymentGrid.RowEditing
        If CType(Me.uxstoppaymentGrid.Rows(e.NewEditIndex).FindControl("uxShowBalance"), LinkButton).Text = "Show Balance" Then
            Dim value As String = CType(Me.uxstoppaymentGrid.Rows(e.NewEditIndex).FindControl("hdBalance"), HiddenField).Value
            CType(Me.uxstoppaymentGrid.Rows(e.NewEditIndex).FindControl("uxShowBalance"), LinkButton).Text = Math.Abs(CDbl(value)).ToString("F2") + IIf(CDbl(value) > 0, " Cr ", " Dr ")
            CType(Me.uxstoppaymentGrid.Rows(e.NewEditIndex).FindControl("uxShowBalance"), LinkButton).ForeColor = System.Drawing.Color.Navy
            CType(Me.uxstoppaymentGrid.Rows(e.NewEditIndex).FindControl("uxHideBalance"), LinkButton).Visible = True
        Else
            ' Any other link text counts as "shown", so the hide link is hidden and the original
            ' caption is restored.
            CType(Me.uxstoppaymentGrid.Rows(e.NewEditIndex).FindControl("uxHideBalance"), LinkButton).Visible = False
            CType(Me.uxstoppaymentGrid.Rows(e.NewEditIndex).FindControl("uxShowBalance"), LinkButton).Text = "Show Balance"

        End If
    End Sub

End Class
