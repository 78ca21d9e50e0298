<%@ Page Language="VB" AutoEventWireup="false" CodeBehind="PatientFeedBackEntry.aspx.vb"
    Inherits="PF_PatientFeedBackEntry" %>

<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">

<html xmlns="http://www.w3.org/1999/xhtml">
<head id="Head1" runat="server">
    <title>Patient Feed Back Entry</title>
    <link href="../css/EMRStyle.css" rel="stylesheet" type="text/css" />
    <link href="../css/LaundryStyle.css" rel="stylesheet" type="text/css" />
    <link href="../jqueryui/css/cupertino/jquery-ui-1.10.0.custom.css" rel="stylesheet" />
    <link href="../css/NSStyle.css" rel="stylesheet" type="text/css" />
    <script src="../node_modules/jquery/jquery.min.js" type="text/javascript"></script>
    <script src="../jqueryui/js/jquery-ui.js" type="text/javascript"></script>
    <script src="../node_modules/datatables/media/js/jquery.dataTables.min.js" type="text/javascript"></script>
    <script src="PatientFeedBackEntry.js" type="text/javascript"></script>
    <style type="text/css">
        .required {
            color: #f00;
            width: 5%;
        }

            .required:before {
                content: "*";
            }

        .grdItemStyle td {
            padding-left: 10px;
            height: 17px;
            font-family: Verdana;
            font-size: 9pt;
            color: #000000;
            vertical-align: top;
        }

        .grdAlterItemStyle td {
            padding-left: 10px;
            background-color: #f7faff;
            border: 1px solid white;
            height: 17px;
            font-family: Verdana;
            font-size: 9pt;
            color: #000000;
            vertical-align: top;
        }

        .whitespace {
            white-space: pre-line;
        }

        .pgr a {
            background-color: #96b2dc;
            color: #FFF;
            padding: 1px 3px 1px 3px;
            text-decoration: none;
        }

            .pgr a:hover {
                background-color: #96b2dc;
                color: #fff;
                padding: 1px 3px 1px 3px;
                text-decoration: none;
            }

        .btnReset {
            background-image: url(../images/resetbtn.png);
            background-repeat: no-repeat;
            cursor: pointer;
            font-size: 13px;
            font-weight: bold;
            color: #4e537a;
            height: 30px;
            width: 100px;
            display: inline-table;
            margin-top: -3px;
            vertical-align: middle;
            text-align: center;
        }

        .PTUnTxT {
            text-align: center;
            background-repeat: no-repeat;
            font-size: 13px;
            font-weight: bold;
        }

        #divOption {
            background-color: antiquewhite;
            height: calc(100vh - 100px);
            width: 20%;
            float: left;
        }

        input[type='checkbox'] {
            width: 15px;
            height: 15px;
            margin-top: -15px;
        }
    </style>
</head>
<body>
    <form id="form1" runat="server">
        <asp:ScriptManager ID="ScriptManager1" runat="server">
        </asp:ScriptManager>
        <asp:UpdateProgress ID="divLoadMessage" runat="server">
            <ProgressTemplate>
                <div class="divLoadStatus">
                    Processing.. Please Wait...
                </div>
            </ProgressTemplate>
        </asp:UpdateProgress>

        <asp:UpdatePanel ID="UpdatePanel1" runat="server">
            <ContentTemplate>
                <table id="tblIp" runat="server" class="TableStyle"
                    style="width: 100%; height: 10%; margin-bottom: 0px; background-color: rgb(240, 240, 240); box-sizing: border-box;">
                    <tr>
                        <td style="width: 8%">IP#
                        </td>
                        <td style="width: 12%">
                            <input type="text" id="txtIpNo" class="clrtxt" style="width: 93%;" runat="server" readonly="readonly" />
                        </td>
                        <td style="width: 11%">Patient ID
                        </td>
                        <td style="width: 12%">
                            <input type="text" id="txtPtNo" class="clrtxt" style="width: 93%;" runat="server" readonly="readonly" />
                        </td>
                        <td style="width: 11%">Patient Name
                        </td>
                        <td style="width: 12%">
                            <input type="text" id="txtPtName" class="clrtxt" style="width: 93%;" runat="server" readonly="readonly" />
                        </td>
                        <td style="width: 4%">Gender                              
                        </td>
                        <td style="width: 12%">
                            <input type="text" id="txtGender" class="clrtxt" style="width: 93%;" runat="server" readonly="readonly" />
                        </td>
                        <td style="width: 5%">Age
                        </td>
                        <td style="width: 12%">
                            <input type="text" id="txtAge0" class="clrtxt" style="width: 93%;" runat="server" readonly="readonly" />
                        </td>
                    </tr>

                    <tr>
                        <td style="width: 8%;">Room/Bed
                        </td>
                        <td style="width: 12%">
                            <input type="text" id="txtRoom" class="clrtxt" style="width: 93%;" runat="server" readonly="readonly" />
                        </td>
                        <td style="width: 11%">Admission Date
                        </td>
                        <td style="width: 12%">
                            <input type="text" id="txtAdmnDate" class="clrtxt" style="width: 93%;" runat="server" readonly="readonly" />
                        </td>
                        <td style="width: 11%">Discharge Date
                        </td>
                        <td style="width: 12%">
                            <input type="text" id="txtDiscDate" class="clrtxt" style="width: 93%;" runat="server" readonly="readonly" />
                        </td>
                        <td style="width: 4%">Doctor
                        </td>
                        <td style="width: 12%">
                            <input type="text" id="txtDoctor" class="clrtxt" style="width: 93%;" runat="server" readonly="readonly" />
                        </td>
                    </tr>
                </table>
                <table id="tblOp" style="width: 100%" runat="server">
                    <tr>
                        <td style="width: 12%">Patient ID
                        </td>
                        <td style="width: 17%">
                            <input type="text" id="txtOpPatientId" class="clrtxt" style="width: 95%;" runat="server" readonly="readonly" />
                        </td>
                        <td style="width: 9%">Patient Name
                        </td>
                        <td style="width: 17%">
                            <input type="text" id="txtOpPtName" class="clrtxt" style="width: 95%;" runat="server" readonly="readonly" />
                        </td>
                        <td style="width: 7%">Gender
                        </td>
                        <td style="width: 17%">
                            <input type="text" id="txtOpGender" class="clrtxt" style="width: 95%;" runat="server" readonly="readonly" />
                        </td>
                        <td style="width: 4%">Age
                        </td>
                        <td style="width: 17%">
                            <input type="text" id="txtOpAge1" class="clrtxt" style="width: 95%;" runat="server" readonly="readonly" />
                        </td>

                    </tr>
                    <tr>
                        <td style="width: 12%">Consultation Room
                        </td>
                        <td style="width: 17%">
                            <input type="text" id="txtOpConsRoom" class="clrtxt" style="width: 95%;" runat="server" readonly="readonly" />
                        </td>
                        <td style="width: 9%">Consult Date
                        </td>
                        <td style="width: 17%">
                            <input type="text" id="txtOpConsDate" class="clrtxt" style="width: 95%;" runat="server" readonly="readonly" />
                        </td>
                        <td style="width: 7%">Next Of Kin
                        </td>
                        <td style="width: 17%">
                            <input type="text" id="txtopNOK" class="clrtxt" style="width: 95%;" runat="server" readonly="readonly" />
                        </td>
                        <td style="width: 4%">Doctor
                        </td>
                        <td style="width: 17%">
                            <input type="text" id="txtOpDoctor" class="clrtxt" style="width: 95%;" runat="server" readonly="readonly" />
                        </td>
                    </tr>
                </table>
                <input type="hidden" id="val0" runat="server" />
                <input type="hidden" id="val1" runat="server" />
                <input type="hidden" id="val2" runat="server" />
                <input type="hidden" id="val3" runat="server" />
                <input type="hidden" id="val4" runat="server" />
                <input type="hidden" id="val5" runat="server" />
                <input type="hidden" id="hdnptno" runat="server" />
                <input type="hidden" id="hdnIpNo" runat="server" />
                <input type="hidden" id="hdnFormSlNo" runat="server" />
                <input type="hidden" id="hdnFBSlNo" runat="server" />
                <input type="hidden" id="hdnFbDate" runat="server" />
                <input type="hidden" id="hdnType" runat="server" />
                <div runat="server" id="DivRank" style="color: black; text-align: center; width: 100%; float: left; border-radius: 10px; font-size: 16px; margin-top: -10px;">
                    &nbsp;
                </div>
                <div style="width: 5%; float: right; height: 10px">
                </div>
                <br />
                <br />
                <div style="width: 100%;">
                    <asp:GridView ID="grdOptions" Style="border-collapse: inherit" runat="server" AutoGenerateColumns="False"
                        BorderStyle="None" CellPadding="4" CssClass="CommonTable dataTable"
                        GridLines="None" Width="100%" DataKeyNames="PFOP_SLNO,GR_CODE,SG_CODE">
                        <RowStyle CssClass="grdItemStyle" Height="30px" />
                        <AlternatingRowStyle CssClass="grdItemStyle" Height="30px" />
                        <HeaderStyle Height="30px" />
                        <PagerSettings FirstPageText="First" LastPageText="Last" Mode="NumericFirstLast" NextPageText="Next"
                            PreviousPageText="Prev." />
                        <PagerStyle CssClass="pgr" />
                        <Columns>
                            <asp:TemplateField HeaderText="Sl#">
                                <ItemTemplate>
                                    <%# Container.DataItemIndex + 1 %>
                                </ItemTemplate>
                            </asp:TemplateField>

                            <asp:BoundField DataField="GRC_DESC" HeaderText="Group">
                                <HeaderStyle HorizontalAlign="Left" />
                                <ItemStyle HorizontalAlign="Left" />
                            </asp:BoundField>
                            <asp:BoundField DataField="SGC_DESC" HeaderText="Sub Group">
                                <HeaderStyle HorizontalAlign="Left" />
                                <ItemStyle HorizontalAlign="Left" />
                            </asp:BoundField>
                            <asp:BoundField DataField="PFC_OPTION" HeaderText="Option/Question">
                                <HeaderStyle HorizontalAlign="Left" />
                                <ItemStyle CssClass="whitespace" HorizontalAlign="Left" />
                            </asp:BoundField>
                            <asp:TemplateField HeaderText="5" HeaderStyle-CssClass="centeralign" Visible="false">
                                <ItemTemplate>
                                    <input type="checkbox" id="chk5" class="chk" runat="server" />
                                </ItemTemplate>
                                <HeaderStyle CssClass="centeralign" HorizontalAlign="Center" />
                                <ItemStyle HorizontalAlign="Center" />
                            </asp:TemplateField>
                            <asp:TemplateField HeaderText="4" HeaderStyle-CssClass="centeralign" Visible="false">
                                <ItemTemplate>
                                    <input type="checkbox" id="chk4" class="chk" runat="server" />
                                </ItemTemplate>
                                <HeaderStyle CssClass="centeralign" HorizontalAlign="Center" />
                                <ItemStyle HorizontalAlign="Center" />
                            </asp:TemplateField>
                            <asp:TemplateField HeaderText="3" HeaderStyle-CssClass="centeralign" Visible="false">
                                <ItemTemplate>
                                    <input type="checkbox" id="chk3" class="chk" runat="server" />
                                </ItemTemplate>
                                <HeaderStyle CssClass="centeralign" HorizontalAlign="Center" />
                                <ItemStyle HorizontalAlign="Center" />
                            </asp:TemplateField>
                            <asp:TemplateField HeaderText="2" HeaderStyle-CssClass="centeralign" Visible="false">
                                <ItemTemplate>
                                    <input type="checkbox" id="chk2" class="chk" runat="server" />
                                </ItemTemplate>
                                <HeaderStyle CssClass="centeralign" HorizontalAlign="Center" />
                                <ItemStyle HorizontalAlign="Center" />
                            </asp:TemplateField>
                            <asp:TemplateField HeaderText="1" HeaderStyle-CssClass="centeralign" Visible="false">
                                <ItemTemplate>
                                    <input type="checkbox" id="chk1" class="chk" runat="server" />
                                </ItemTemplate>
                                <HeaderStyle CssClass="centeralign" HorizontalAlign="Center" />
                                <ItemStyle HorizontalAlign="Center" />
                            </asp:TemplateField>
                            <asp:TemplateField HeaderText="0" HeaderStyle-CssClass="centeralign" Visible="false">
                                <ItemTemplate>
                                    <input type="checkbox" id="chk0" class="chk" runat="server" />
                                </ItemTemplate>
                                <HeaderStyle CssClass="centeralign" HorizontalAlign="Center" />
                                <ItemStyle HorizontalAlign="Center" />
                            </asp:TemplateField>
                            <asp:TemplateField HeaderText="Remarks">
                                <ItemTemplate>
                                    <asp:TextBox ID="txtRemarks" runat="server" Height="18px"
                                        TextMode="MultiLine" Style="resize: none;" CssClass="txt"
                                        Width="220px" MaxLength="4000"></asp:TextBox>
                                </ItemTemplate>
                                <ControlStyle Width="220px" />
                                <FooterStyle Width="220px" />
                                <HeaderStyle Width="220px" />
                                <ItemStyle Width="220px" />
                            </asp:TemplateField>
                            <asp:TemplateField HeaderText="Action">
                                <ItemTemplate>
                                    <input type="checkbox" id="chkActionReq" runat="server" />
                                </ItemTemplate>
                                <HeaderStyle CssClass="Right1" HorizontalAlign="Center" VerticalAlign="Middle" />
                                <ItemStyle HorizontalAlign="Center" VerticalAlign="Middle" />
                            </asp:TemplateField>
                        </Columns>
                    </asp:GridView>
                    <div runat="server" id="DivNoContent" style="height: 190px; top: -302px; left: 0px;">
                    </div>
                </div>
                <div style="margin-left: 5px; margin-top: 10px; background-color: #96b2dc; padding-bottom: 5px; height: 40px; padding-top: 10px; z-index: 111; width: 100%;">
                    <asp:Button ID="btnSave" Style="height: 30px; width: 110px;" AccessKey="S" Text="Save [Alt+S]" CssClass="NewButton"
                        runat="server" UseSubmitBehavior="false" />
                    <asp:Button ID="btnSaveAndPrint" Style="height: 30px; width: 110px;" Text="Save & Print" CssClass="NewButton"
                        runat="server" UseSubmitBehavior="false" />
                    <input id="btnPrint" runat="server" class="NewButton" value="Print[Alt+P]" type="button"
                        accesskey="P" style="height: 30px; width: 110px;" />
                    <input name="CloseButton" type="button" class="NewButton" id="CloseButton" value=" Close[Alt+O]" accesskey="O"
                        style="height: 30px; width: 110px;">
                    <input type="button" id="hidPrint" runat="server" style="display:none;" />
                </div>
            </ContentTemplate>
        </asp:UpdatePanel>
    </form>
</body>
</html>
