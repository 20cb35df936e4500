<%@ Page Language="VB" MasterPageFile="~/HelpDesk.master" AutoEventWireup="false" CodeBehind="StopPaymentRequest_IBL.aspx.vb" Inherits="StopPaymentRequest_IBL"
    Title="Stop Payment Request" Theme="bank_theme1" %>

<%@ Register Src="~/UserControls/PelraviaDatePicker.ascx" TagName="PelraviaDatePicker"
    TagPrefix="uc6" %>
<asp:Content ID="Content1" runat="server" ContentPlaceHolderID="CPH_HelpDesk">

    <script type="text/javascript">
        function RadioCheck(rb) {

            var gv = document.getElementById("<%=uxstoppaymentGrid.ClientID%>");
            var rbs = gv.getElementsByTagName("input");

            var row = rb.parentNode.parentNode;
            for (var i = 0; i < rbs.length; i++) {
                if (rbs[i].type == "radio") {
                    if (rbs[i].checked && rbs[i] != rb && rbs[i].parentNode.parentNode != row) {
                        rbs[i].checked = false;
                    }
                }
            }
        }
    </script>

    <script type="text/javascript">
        function SelectAllCheckboxes(chk) {
            var chkCount = 0;
            var n = 0;
            $('#<%=grdRangeCheckBook.ClientID %>').find("input:checkbox").each(function () {
                if ($(this)[0].id != chk.id) {
                    $(this).prop("checked", $("#" + chk.id).prop("checked"))
                    n = n + 1;
                }
                chkCount++;
            });
        }

    </script>

    <div class="col-md-12 pt-md-0">
        <div class="container">
            <div class="content-block login center-text">
                <fieldset>
                    <asp:ValidationSummary ID="vldSummary" runat="server" DisplayMode="BulletList" ShowMessageBox="true"
                        ShowSummary="false" HeaderText="Please refer following error(s)." />
                    <asp:Label ID="uxMessageInfo" runat="server" Visible="false" Font-Bold="true" ForeColor="Red"
                        Text="Label"></asp:Label>
                    <asp:GridView ID="uxstoppaymentGrid" runat="server" Width="98%" AutoGenerateColumns="False"
                        PageSize="5" DataKeyNames="OrgElementId" AllowPaging="true">
                        <Columns>
                            <asp:TemplateField HeaderStyle-HorizontalAlign="Left" HeaderStyle-CssClass=".meta1coin-th">
                                <ItemTemplate>
                                    <asp:RadioButton ID="uxselectrdo" runat="server" AutoPostBack="true" onclick="RadioCheck(this);"
                                        OnCheckedChanged="uxselectrdo_CheckedChanged" />
                                    <asp:HiddenField ID="hidgridaccountId" runat="server" Value='<%# Convert.ToString(Eval("AccountId")) %>' />
                                </ItemTemplate>
                            </asp:TemplateField>
                            <asp:BoundField HeaderStyle-CssClass=".meta1coin-th" DataField="FullAccountNumber"
                                HeaderText="Account Number" HeaderStyle-HorizontalAlign="Left" ItemStyle-HorizontalAlign="Left" />
                            <asp:BoundField HeaderStyle-CssClass=".meta1coin-th" DataField="AccountType" HeaderText="Account Type"
                                HeaderStyle-HorizontalAlign="Left" ItemStyle-HorizontalAlign="Left" />
                            <asp:BoundField HeaderStyle-CssClass=".meta1coin-th" DataField="BranchName" HeaderText="Branch Name"
                                HeaderStyle-HorizontalAlign="Left" ItemStyle-HorizontalAlign="Left" />
                            <asp:TemplateField HeaderText="Balance" HeaderStyle-HorizontalAlign="Left" HeaderStyle-CssClass=".meta1coin-th">
                                <ItemTemplate>
                                    <asp:LinkButton ID="uxShowBalance" runat="server" AutoPostBack="true" Text="Show Balance"
                                        CommandName="Edit" CausesValidation="false"></asp:LinkButton>
                                    <asp:HiddenField ID="hdBalance" runat="server" Value='<%# Convert.ToString(Eval("Balance")) %>' />
                                    <asp:LinkButton ID="uxHideBalance" runat="server" AutoPostBack="true" Text="Hide Balance"
                                        CommandName="Edit" Visible="false" CausesValidation="false"></asp:LinkButton>
                                </ItemTemplate>
                            </asp:TemplateField>
                        </Columns>
                    </asp:GridView>
                    <asp:Label ID="uxAccountNumberForDisplay" runat="server" Font-Bold="true"></asp:Label>
                    <div class="table-responsive mt-2 fonts">
                        <table class="table table-bordered">
                            <tr>
                                <td>
                                    <asp:RadioButton ID="uxSingleCheckNo" runat="server" Text="Single Cheque Number"
                                        GroupName="checkBook" AutoPostBack="true" />
                                    <asp:RadioButton ID="uxRangeCheckBook" Text="Range Of Leaf Number" runat="server"
                                        GroupName="checkBook" AutoPostBack="true" />
                                    <asp:RadioButton ID="uxfullCheckBook" Text="Full Cheque Book" runat="server" GroupName="checkBook"
                                        AutoPostBack="true" />
                                </td>
                            </tr>
                            <tr class="bg1">
                                <td class="bold">
                                    <asp:Literal ID="ucltrChequeNumber" runat="server" Text="Cheque Number:"></asp:Literal>
                                    <asp:Label ID="uxltrCompulsaryMark" runat="server" Style="color: red" Text="*"></asp:Label>
                                </td>
                                <td>
                                    <asp:TextBox ID="uxChequeNumber" runat="server" CssClass="form-control" MaxLength="15"
                                        onKeyPress="return MaskMoney(event)"></asp:TextBox>
                                </td>
                            </tr>
                            <tr class="bg2">
                                <td class="bold">
                                    <asp:Literal ID="ltrChequebook" runat="server" Text="Cheque Book Number:"></asp:Literal>
                                    <asp:Label ID="lblchequeComp" runat="server" Style="color: red" Text="*"></asp:Label>
                                </td>
                                <td>
                                    <asp:TextBox ID="uxChequebookNumber" runat="server" CssClass="form-control" MaxLength="5"
                                        onKeyPress="return MaskMoney(event)"></asp:TextBox>
                                </td>
                            </tr>
                            <tr class="bg1">
                                <td class="bold">
                                    <asp:Literal ID="uxlcheckdate" runat="server" Text="Request Date:"></asp:Literal>
                                </td>
                                <td>
                                    <uc6:PelraviaDatePicker ID="uxChequeDate" runat="server" />
                                </td>
                            </tr>
                            <tr class="bg2">
                                <td class="bold">
                                    <asp:Literal ID="uxlCheckPaidTo" runat="server" Text="Cheque Issued To:"></asp:Literal>
                                </td>
                                <td>
                                    <asp:TextBox ID="uxPartyName" runat="server" CssClass="form-control"></asp:TextBox>
                                </td>
                            </tr>
                            <tr class="bg1">
                                <td class="bold">
                                    <asp:Literal ID="uxlChequeAmount" runat="server" Text="Cheque Amount:"></asp:Literal>
                                </td>
                                <td>
                                    <asp:TextBox ID="uxChequeAmount" runat="server" CssClass="form-control" MaxLength="15"
                                        onKeyPress="return MaskMoney(event)"></asp:TextBox>
                                </td>
                            </tr>
                            <tr class="bg2">
                                <td class="bold">
                                    <asp:Literal ID="uxlRemarks" runat="server" Text="Remarks:"></asp:Literal>
                                </td>
                                <td>
                                    <asp:TextBox ID="uxRemarks" runat="server" CssClass="form-control" TextMode="MultiLine"
                                        Width="250px" Height="50px"></asp:TextBox>
                                </td>
                            </tr>
                            <tr>
                                <td>
                                </td>
                                <td>
                                    <asp:Button ID="uxStopSubmit" runat="server" CssClass="btn btn-default" Text="Submit" />
                                    <asp:Button ID="uxCancel" runat="server" CssClass="btn btn-default" Text="Cancel"
                                        CausesValidation="false" />
                                </td>
                            </tr>
                        </table>
                    </div>
                </fieldset>
                <fieldset>
                    <legend ID="ldgrange" runat="server" style="text-align: left;">Range Of Leaf
                                                Numbers</legend>
                    <table cellpadding="0" cellspacing="0" width="100%">
                        <tr>
                            <td width="100%">
                                <fieldset id="fldrangecheck" runat="server">
                                    <table cellpadding="0" cellspacing="0" width="100%">
                                        <tr>
                                            <td width="100%">
                                                <div class="table-responsive">
                                                    <asp:GridView ID="grdRangeCheckBook" runat="server" Width="100%" AutoGenerateColumns="False"
                                                        OnRowDataBound="grdRangeCheckBook_RowDataBound">
                                                        <Columns>
                                                            <asp:TemplateField HeaderStyle-HorizontalAlign="Left" HeaderStyle-CssClass="grid-1" HeaderStyle-Width="50px"
                                                                ItemStyle-HorizontalAlign="Left" ItemStyle-BorderWidth="1px">
                                                                <HeaderTemplate>
                                                                    <asp:CheckBox ID="chkb1" runat="server" Text="Select All" onclick="SelectAllCheckboxes(this);" />
                                                                </HeaderTemplate>
                                                                <ItemTemplate>
                                                                    <asp:CheckBox ID="uxCheck" runat="server" />
                                                                    <asp:HiddenField ID="hdnCheckPrintId" runat="server" Value='<%# Convert.ToString(Eval("ChequeBookDetailId")) %>' />
                                                                </ItemTemplate>
                                                            </asp:TemplateField>
                                                            <asp:BoundField HeaderText="Cheque Book Number" DataField="ChequeBookNumber" HeaderStyle-HorizontalAlign="Center" HeaderStyle-CssClass="grid-1"
                                                                ItemStyle-BorderWidth="1px" ItemStyle-HorizontalAlign="Right" />
                                                            <asp:BoundField HeaderText="Cheque Leaf Number" DataField="ChequeNumber" HeaderStyle-HorizontalAlign="Center" HeaderStyle-CssClass="grid-1"
                                                                ItemStyle-BorderWidth="1px" ItemStyle-HorizontalAlign="Right" />
                                                            <asp:BoundField HeaderText=" Cheque Leaf No From " DataField="chequefromNo" HeaderStyle-HorizontalAlign="Center" HeaderStyle-CssClass="grid-1"
                                                                ItemStyle-BorderWidth="1px" ItemStyle-HorizontalAlign="Right" />
                                                            <asp:BoundField HeaderText="Cheque Leaf No To " DataField="chequeToNo" HeaderStyle-HorizontalAlign="Center" HeaderStyle-CssClass="grid-1"
                                                                ItemStyle-BorderWidth="1px" ItemStyle-HorizontalAlign="Right" />
                                                            <asp:TemplateField HeaderText="Remark" HeaderStyle-CssClass="grid-1" ItemStyle-BorderWidth="1px"
                                                                HeaderStyle-HorizontalAlign="Center" ItemStyle-HorizontalAlign="Right">
                                                                <ItemTemplate>
                                                                    <asp:TextBox ID="uxRemarkRange" runat="server" Width="450px"></asp:TextBox>
                                                                </ItemTemplate>
                                                            </asp:TemplateField>
                                                        </Columns>
                                                    </asp:GridView>
                                                </div>
                                            </td>
                                        </tr>
                                    </table>
                                </fieldset>
                            </td>
                        </tr>
                    </table>
                </fieldset>
            </div>
        </div>
    </div>
</asp:Content>
