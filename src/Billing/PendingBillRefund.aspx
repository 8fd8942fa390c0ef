<%@ Page Language="vb" AutoEventWireup="false" MasterPageFile="~/Billing/BillingHome.master"
    CodeFile="PendingBillRefund.aspx.vb" Inherits="Billing_PendingBillRefund" %>
<asp:Content ID="content1" ContentPlaceHolderID="Masterhead" runat="server">
    <script type="text/javascript" src="PendingBillRefund.js"></script>
</asp:Content>
<asp:Content ID="Content2" ContentPlaceHolderID="DoctorContentPlaceHolder" runat="server">
    <div>       
        <div id="DivPatInfo" class="LGShadow LGBorder" style="display: none;">
        </div>
        <div style="padding-left: 10px;">
            <asp:UpdateProgress ID="UpdateProgess1" runat="server">
                <ProgressTemplate>
                    <div class="divLoadStatus">
                        Processing.. Please Wait...</div>
                </ProgressTemplate>
            </asp:UpdateProgress>
            <asp:UpdatePanel ID="UpdatePanel1" runat="server" UpdateMode="Conditional">
                <ContentTemplate>
                    <div id="SummaryDiv" style="width: 100%; height: 480px;">
                        <input type="hidden" id="hdnreason" runat="server" />
                        <input type="hidden" id="hdnauthcode" runat="server" />
                        <div id="divSearch" class="RegularFont" style="width: 99%; margin-bottom: 5px; border-radius: 7px;">
                            <div class="floatRight" style="display:none; padding: 3px">
                                <table id="tblSearchControls" style="width: 100%;">
                                    <tbody>
                                        <tr>
                                            <td>From Date</td>
                                            <td><input type="text" id="txtSearchFromdate" runat="server" style="width: 75px;" /></td>
                                    <td>To</td>
                                    <td><input type="text" id="txtSearchToDate" runat="server" style="width: 75px;" /></td>
                                      <td>Patient ID</td>
                                    <td><input type="text" id="txtSearchPatientID" runat="server" maxlength="10" style="width: 90%;" /></td>
                                    <td>Patient Name</td>
                                    <td><input type="text" id="txtSearchPatientName" runat="server" maxlength="100" style="width: 90%;" /></td>
                                      <td  style="width:110px;"><input type="button" id="btnSearchPendBillRefund" class="NewButton" runat="server"
                                                    style="width: 100px;" accesskey="R" title="click to search pending bill refund"
                                                    value="Search [Alt+R]" /></td>
                                    <td><input type="button" id="btnClearSearch" class="NewButton" runat="server" style="width: 100px;"
                                                    accesskey="C" title="click to clear" value="Clear [Alt+C]" />
                                            </td>
                                        </tr>
                                    </tbody>
                                </table>
                            </div>
                        </div>
                        <div id="dvbillrefundgrid">
                            <table id="tblBillRFDReg" class="tblGrid RegularFont" style="width: 100%;">
                                <thead>
                                    <tr class="RegularFont">
                                        <th class="GridHeader_Left" style="width: 3%;">
                                            <asp:Repeater ID="rptBillrefund" runat="server">
                                                <HeaderTemplate>
                                                    <tr class="RegularFont">
                                                        <th class="GridHeader_Left" style="width: 3%;">
                                                            <input type="checkbox" id="ChkAll" runat="server" title="Click to select all" class="Checkbox" />
                                                </th>
                                            </tr>
                                        </thead>
                                </HeaderTemplate>
                                                <ItemTemplate>
                                    <body>
                                        <tr class="ClassReqRow">
                                            <td style="width: 3%; text-align:left">
                                                <%# Container.ItemIndex + 1 %>
                                            </td>
                                            <td style="width: 8%; text-align: left">
                                                <%# HttpUtility.HtmlEncode(Convert.ToString(Container.DataItem("RFD_DATE")))%>
                                                <input type="hidden" id="hidRefundNo" runat="server" value='<%# Container.DataItem("RRC_SLNO") %>' />
                                              
                                            </td>
                                          
                                            <td style="width: 8%; text-align:left">
                                          <%# HttpUtility.HtmlEncode(Convert.ToString(Container.DataItem("BM_NO")))%> 
                                                <input type="hidden" id="hidBillType" runat="server" value='<%# Container.DataItem("BMC_CACR") %>' />
                                            </td>
                                            <td style="width: 12%; text-align: left">
                                                <%# HttpUtility.HtmlEncode(Convert.ToString(Container.DataItem("OUC_DESC")))%>
                                            </td>
                                            <td id="tdRemarks" style="width: 12%; text-align: left">
                                                <%# HttpUtility.HtmlEncode(Convert.ToString(Container.DataItem("PT_NO")))%>
                                                   <input type="hidden" id="hidPtNO" runat="server" value='<%# Container.DataItem("PT_NO") %>' />
                                                <input type="hidden" id="hidBillNo" runat="server" value='<%# Container.DataItem("BM_NO") %>' />
                                                <input type="hidden" id="hidBilledDate" runat="server" value='<%# Container.DataItem("BMD_DATE") %>' />
                                                <input type="hidden" id="hidRefundMode" runat="server" value='<%# Container.DataItem("RFC_REFPAYMODE") %>' />
                                            </td>
                                            <td class="PInfoTd" style="width: 20%; text-align: left">
                                               
                                                  <img id="imgPatient" class="PLink" style="width: 20px;" src='<%#HttpUtility.HtmlEncode(Convert.ToString(iif(Eval("PtPhoto").ToString()= "", "../Img/nophoto.png",Eval("Photo") & Eval("PtPhoto"))))%>'
                                               data-ptno='<%#HttpUtility.HtmlEncode(Convert.ToString(Eval("PT_NO")))%>'     alt="" />
                                                <asp:Label ID="lblPatientName" runat="server" CssClass="spnPatientName" Text='<%# HttpUtility.HtmlEncode(Eval("PTC_PTNAME").ToString()) %>'></asp:Label>
                                            </td>
                                            <td style="width: 10%; text-align: left">
                                                <%# HttpUtility.HtmlEncode(Convert.ToString(Container.DataItem("USC_NAME")))%>
                                            </td>
                                              <td style="width: 10%; text-align: left" title='<%# HttpUtility.HtmlEncode(Convert.ToString(Container.DataItem("RFC_REMARKS")))%>'>
                                                  <label class="spnPatientName">
                                                      <%# HttpUtility.HtmlEncode(Convert.ToString(Container.DataItem("RFC_REMARKS")))%>
                                                  </label>
                                                
                                            </td>
                                            <td style="width: 10%; text-align: center;"  class="tdAction">
                                                 <input type="checkbox" id="chkRefundCancel" runat="server" style="vertical-align: middle;" />
                                            </td>
                                        </tr>
                                    </body>
                                </ItemTemplate>
                                                <FooterTemplate>
                                    </table>
                                </FooterTemplate>
                                            </asp:Repeater>
                                        </th>
                                    </tr>
                                </thead>
                            </table>
                        </div>
                        <div style="width: 100%; margin-bottom: 10px; margin-top: 10px;">
                            <div id="DivRemarksPnl" style="float: left; width: 100%">
                                <asp:Button ID="btnCancelRefund" class="NewButton" type="button" runat="server" Text="Cancel [Alt+C]" ToolTip="Cancel  [Alt+C]"
                                    Style="display:none;text-align: center;margin-right: 25px; float: right;margin-bottom: 5px;
                            width: 91px;" />   
                        <input type="Button" ID="btnRefreshReturn" runat="server" value="Refresh Pending List" style="display:none;"/>
                            </div>
                        </div>
                        <div style="width: 100%; margin-bottom: 10px; margin-top: 10px; padding-top: 5px;">
                            <div id="Div2">
                                <table id="tblRefundDetails" class="" style="width: 100%;">
                                    <tr>
                                        <td style="width: 20%; text-align: right">
                                            <label class="spnPatientName">
                                                Remark<span>*</span>:</label>
                                        </td>
                                        <td style="width: 70%;">
                                            <asp:TextBox ID="txtreason" CssClass="Mandatory" runat="server" MaxLength="100" Style="width: 85%;"></asp:TextBox>
                                        </td>
                                        <td style="width: 30%; text-align: right">
                                            
                                        </td>
                                        
                                           <td style="width: 20%; text-align: right">
                                            <label class="spnPatientName">
                                               Reason<span>*</span>:</label>
                                        </td>
                                     
                                        <td style="width: 70%;">
                                               <asp:DropDownList ID="DdlAuthority" runat="server" class="chooseCombo Mandatory" Width="88%">
                                                                                        <asp:ListItem Text="--Select--"></asp:ListItem>
                                                                                       
                                                                                    </asp:DropDownList>
                            </td>
                        </tr>
                    </table>
                </div>

                    </div>
                     <input type="hidden" id="hdnScreen" />

                    <div id="DivRightSummary" runat="server" style="display: none;">
                    </div>
                     
                </ContentTemplate>
            </asp:UpdatePanel>
        </div>        
    </div>
</asp:Content>
