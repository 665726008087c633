<%@ Page Language="vb" AutoEventWireup="false" Inherits="FrontDesk_ProcedureRateTabular"
    CodeFile="~/FrontDesk/ProcedureRateTabular.aspx.vb" %>

<!DOCTYPE html>
<html xmlns="http://www.w3.org/1999/xhtml">
<head>
    <title>Procedure Rate Tabular</title>
    <link href="../BlueTheme/css/smoothness/jquery-ui.css" rel="stylesheet" type="text/css" />
    <link href="../BlueTheme/css/main.css" rel="stylesheet" type="text/css" />
    <link href="../BlueTheme/css/demo_table_jui.css" rel="stylesheet" type="text/css" />
    <script src="../Include/JS/jquery-min-3.2.1.js" type="text/javascript"></script>
    <script src="../Include/JS/jQuery.alert.js" type="text/javascript"></script>
    <script src="../Include/JS/common.js" type="text/javascript"></script>
    <script src="../Include/JS/FrontDeskJs/ProcedureRate.js" type="text/javascript"></script>
    <script type="text/javascript">

    </script>
    <script type="text/javascript">
        var height = $(window).height();
        document.getElementById("hidHeight").value = height;
    </script>
</head>
<body>
    <form id="frmPatientSearch" runat="server">
    <asp:ScriptManager ID="ScriptManger1" runat="server">
    </asp:ScriptManager>
    <asp:UpdateProgress ID="UpdateProgess1" runat="server">
            <ProgressTemplate>
                <div class="divLoadStatus">
                    Processing.. Please Wait...
                </div>
            </ProgressTemplate>
    </asp:UpdateProgress>
    <div>
        <asp:UpdatePanel ID="UpdatePanel1" runat="server">
            <ContentTemplate>
                <div id="PatientSearch" runat="server" style="width: 100%; box-sizing: border-box;
                    height: 95px; padding: 8px; margin-top: -6px;">
                        <div class="input_div" style="width: 21% !Important">
                            <p>
                                Procedure</p>
                            <input type="text" class="input_single" pasteable placeholder="Procedure Name" name='txtPocedure'
                                id='txtPocedure' value="" runat="server" maxlength="100" />
                        </div>
                        <div class="input_div">
                            <p>
                                Category</p>
                            <select class="input_single2" runat="server" id="cmbCategory" name="cmbCategory">
                            </select>
                        </div>
                        <div class="input_div" style="width: 6% !Important">
                            <p>
                                OP &nbsp<input type="radio" id="chkOP" name="chkIPOP" tabindex="X"
                                    runat="server" checked value="O">
                                <span></span>
                            </p>
                        </div>
                        <div class="input_div" style="width: 6% !Important">
                            <p>
                                IP &nbsp<input type="radio" id="chkIP" name="chkIPOP" tabindex="X"
                                    runat="server" value="I">
                                <span></span>
                            </p>
                        </div>
                        <div class="input_div" style="width: 9% !Important">
                            <p>
                                Scheme &nbsp;<asp:CheckBox ID="chkScheme" runat="server"
                                    AutoPostBack="true" /><span></span></p>
                        </div>
                        <div class="input_div" id="divScheme" runat="server" style="display: none;">
                            <p>
                                Scheme</p>
                            <select class="input_single2" runat="server" id="cmbScheme" name="cmbScheme">
                            </select>
                        </div>
                        <div class="input_div" style="width:21% !important;">
                            <p>
                                &nbsp</p>
                            <asp:Button ID="btnProcedureSearch" runat="server" AccessKey="R"
                                CssClass="NewButton" Text="Search[Alt+R]" ToolTip="Search Procedure" UseSubmitBehavior="true"
                                Style="width: 100px;
                                height: 30px;" />
                            <input type="button" id='btnClear' runat="server" class="NewButton" style="width: 100px;
                                height: 30px;" title="Click for Clear" accesskey="C" value="Clear[Alt+C]" />
                        </div>
                        <div class="input_div">
                            <p>
                                Lab &nbsp<input type="checkbox" id="chkLab" name="chkLab" tabindex="X"
                                    runat="server">
                                <span></span>
                            </p>
                        </div>
                        <div class="input_div">
                            <p>
                                Radiology &nbsp<input type="checkbox" id="chkRadiology" name="chkRadiology"
                                    tabindex="X" runat="server">
                                <span></span>
                            </p>
                        </div>
                        <div class="input_div">
                            <p>
                                Registration & Consultation fee &nbsp<input type="checkbox" id="chkRegANDCon"
                                    name="chkRegANDCon" tabindex="X" runat="server">
                                <span></span>
                            </p>
                        </div>
                        <div class="input_div">
                            <p>
                                Doctor Procedure &nbsp<input type="checkbox" id="chkDocProcedure" name="chkDocProcedure"
                                    tabindex="X" runat="server">
                                <span></span>
                            </p>
                        </div>
                        <div class="input_div">
                            <p>
                                Others &nbsp<input type="checkbox" id="chkOthers" name="chkOthers"
                                    tabindex="X" runat="server">
                                <span></span>
                            </p>
                        </div>
                    <input type="hidden" id="hidHeight" value="" runat="server" />
                    <input type="hidden" id="hiddecimalcount" runat="server" />
                    <div id="divMessage" class="divLoadStatus" style="display: none">
                    </div>
                    <input type='hidden' id='hdnIpOp' runat="server" />
                    <input type='hidden' id='hdnScheme' runat="server" />
                    <div class="clear">
                    </div>
                </div>
                <div id="divProRate" runat="server" style="margin: 0px; padding: 0px; box-sizing: border-box;">
                </div>
                <div>
                    <div style="width: 100%; box-sizing: border-box; height: auto !important;
                        overflow: auto; height: 550px;" id="divProcedureGrid">
                        <input type="hidden" id='hdnColCount' runat="server" value="0" />
                        <asp:GridView ID="grdProcedure" runat="server" CssClass="CommonTable dataTable grdPatient"
                            BorderStyle="None" CellSpacing="0" CellPadding="4" AllowPaging="true" AutoGenerateColumns="true"
                            PageSize="10" GridLines="None" Width="100%">
                            <RowStyle Height="25px" />
                            <PagerSettings Mode="NumericFirstLast" FirstPageText="First" NextPageText="Next"
                                PreviousPageText="Prev." LastPageText="Last" />
                            <PagerStyle CssClass="pgr" />
                        </asp:GridView>
                    </div>
                </div>
                </ContentTemplate>
            <Triggers>
                <asp:AsyncPostBackTrigger ControlID="btnProcedureSearch" EventName="Click" />
                <asp:AsyncPostBackTrigger ControlID="btnClear" EventName="ServerClick" />
            </Triggers>
        </asp:UpdatePanel>
        <div id="divdemmy" runat="server" style="height: 20px; position: fixed; bottom: 23px;
            text-align: center; width: 100%; display: none;">
            <ul id="btnDiv" runat="server" class="ftr_btn" style="border-top: 0px; text-align: right;
                padding: 8px; background-color: #e4e4e4;">
                <li>
                    <input type="button" id="btnExportExcel" runat="server" class="NewButton" value="Export to Excel"
                        title="Click to Download as Excel" />
                </li>
                <li>
                    <input type="button" id="btnExit" runat="server" class="NewButton" value="Close"
                        title="Clear Search Data" />
                </li>
            </ul>
        </div>
    </div>
    <!--container-->
    </form>
</body>
</html>
