<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="IP_Package_Selection.aspx.vb" Inherits="IP_PackageSelection" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <title>In-Patient Package Selection</title>
    <script src="/javascript/jquery/jquery.min.js"></script>
    <script type="text/javascript">
        function ShowError(title, msg) {
            $(function () { $('#divMsg').text(title + ': ' + msg).show(); });
        }
        function GetEndDate() {
            if ($('#txtStdate').val() != '' && $('#txtDuration').val() != '') {
                PageMethods.GetEndDate({ StDate: $('#txtStdate').val(), Duration: $('#txtDuration').val() }, function (r) {
                    if (r.Enddate == 'N') ShowError('Warning', 'Enter the start date as dd/MM/yyyy');
                    else $('#txtEndDate').val(r.Enddate);
                });
            }
            return false;
        }
        function GetPackage() {
            if ($.trim($('#txtPackName').val()) == '') return;
            PageMethods.GetPackage({ Package: $('#txtPackName').val(), RtCode: $('#hidRtcode').val() }, function (r) {
                if (r.Pkcode == 'N') {
                    $('#hidPkcode').val('');
                    ShowError('Warning', 'No such package for this room type');
                    return;
                }
                $('#hidPkcode').val(r.Pkcode);
                $('#txtPackName').val(r.PackName);
                $('#txtAmount').val(r.Amount);
                $('#txtPackAmount').val(r.PackAmount);
                if ($('#hidPackageMode').val() == 'N' && $('#hidEdit').val() == '') {
                    var rows = $('.pkrow').length;
                    $('#txtDiscountPer').val(rows == 1 ? $('#hidSecPackDiscount').val() : rows == 2 ? $('#hidThdPackDiscount').val() : 0);
                }
            });
        }
        function pageLoad() {
            $('#txtDiscountPer').prop('readonly', $('#hidEditright').val() != 'Y');
            $('.enddate').toggle($('#hidShowPakageDuration').val() == 'Y');
        }
    </script>
</head>
<body>
    <form id="form1" runat="server">
        <asp:ScriptManager ID="ScriptManger1" runat="server" EnablePageMethods="true" />
        <h3 id="titile" runat="server">In-Patient Package Selection</h3>
        <asp:UpdateProgress ID="UpdateProgess1" runat="server" AssociatedUpdatePanelID="UpdatePanel1">
            <ProgressTemplate>Please wait...</ProgressTemplate>
        </asp:UpdateProgress>
        <asp:UpdatePanel ID="UpdatePanel1" runat="server">
            <ContentTemplate>
                <div id="divMsg" style="display: none; color: #b00000; font-weight: bold"></div>
                <input type="hidden" id="hidIpno" runat="server" />
                <input type="hidden" id="hidDecimal" runat="server" />
                <input type="hidden" id="hidPackageMode" runat="server" />
                <input type="hidden" id="hidSecPackDiscount" runat="server" />
                <input type="hidden" id="hidThdPackDiscount" runat="server" />
                <input type="hidden" id="hidEditright" runat="server" />
                <input type="hidden" id="hidSccode" runat="server" />
                <input type="hidden" id="hidShowPakageDuration" runat="server" />
                <input type="hidden" id="hidDisdate" runat="server" />
                <input type="hidden" id="hidRccode" runat="server" />
                <input type="hidden" id="hidRtcode" runat="server" />
                <table>
                    <tr>
                        <td>Patient ID</td>
                        <td><input type="text" id="txtPatientID" runat="server" />
                            <asp:Button ID="btnPatientSearch" runat="server" Text="Search" /></td>
                        <td>IP No</td>
                        <td><input type="text" id="txtIpno" runat="server" readonly="readonly" /></td>
                    </tr>
                    <tr>
                        <td>Name</td>
                        <td><input type="text" id="txtSalutation" runat="server" readonly="readonly" size="4" />
                            <input type="text" id="txtName" runat="server" readonly="readonly" /></td>
                        <td>Age</td>
                        <td><input type="text" id="txtAge" runat="server" readonly="readonly" /></td>
                    </tr>
                    <tr>
                        <td>Address</td>
                        <td colspan="3"><input type="text" id="txtAddress1" runat="server" readonly="readonly" />
                            <input type="text" id="txtAddress2" runat="server" readonly="readonly" />
                            <input type="text" id="txtAddress3" runat="server" readonly="readonly" />
                            <input type="text" id="txtAddress4" runat="server" readonly="readonly" /></td>
                    </tr>
                    <tr>
                        <td>Admission Date</td>
                        <td><input type="text" id="txtAdmissionDate" runat="server" readonly="readonly" /></td>
                        <td>Bed</td>
                        <td><input type="text" id="txtBed" runat="server" readonly="readonly" /></td>
                    </tr>
                    <tr>
                        <td>Room Category</td>
                        <td><input type="text" id="txtRoomCategory" runat="server" readonly="readonly" /></td>
                        <td>Doctor</td>
                        <td><input type="text" id="txtDocAdmitted" runat="server" readonly="readonly" /></td>
                    </tr>
                </table>
                <fieldset>
                    <legend>Package</legend>
                    <table>
                        <tr>
                            <td>Package (code or name)</td>
                            <td><input type="text" id="txtPackName" runat="server" onchange="GetPackage();" />
                                <asp:HiddenField ID="hidPkcode" runat="server" />
                                <asp:HiddenField ID="hidEdit" runat="server" /></td>
                            <td>Amount</td>
                            <td><input type="text" id="txtAmount" runat="server" readonly="readonly" /></td>
                        </tr>
                        <tr>
                            <td>Start Date (dd/MM/yyyy)</td>
                            <td><input type="text" id="txtStdate" runat="server" onchange="GetEndDate();" /></td>
                            <td>Duration (days)</td>
                            <td><input type="text" id="txtDuration" runat="server" onchange="GetEndDate();" />
                                <asp:Button ID="btnGetDate" runat="server" Text="End Date" OnClientClick="return GetEndDate();" />
                                <span class="enddate"><input type="text" id="txtEndDate" runat="server" readonly="readonly" /></span></td>
                        </tr>
                        <tr id="trPack" runat="server">
                            <td>Package Amount</td>
                            <td><input type="text" id="txtPackAmount" runat="server" readonly="readonly" /></td>
                            <td>Discount %</td>
                            <td><input type="text" id="txtDiscountPer" runat="server" /></td>
                        </tr>
                    </table>
                    <button type="button" id="btAddPack" runat="server">Add</button>
                    <button type="button" id="btClearPack" runat="server">Clear Package</button>
                </fieldset>
                <div id="DvDataTable" runat="server">
                    <asp:Label ID="label1" runat="server" Text="Packages" />
                    <table id="tblPackage" border="1">
                        <tr><th>Sl No</th><th>Package</th><th>Amount</th><th>Start Date</th><th>Duration</th><th>End Date</th><th>Package Amount</th><th>Discount %</th><th></th><th></th></tr>
                        <asp:Repeater ID="rptPackage" runat="server">
                            <ItemTemplate>
                                <tr class="pkrow">
                                    <td><%# Eval("Slno") %></td>
                                    <td><%# Eval("Pkc_Desc") %></td>
                                    <td><%# Eval("Amount") %></td>
                                    <td><%# Eval("Stdate") %></td>
                                    <td><%# Eval("Duration") %></td>
                                    <td><%# Eval("EndDate") %></td>
                                    <td><%# Eval("Actualamount") %></td>
                                    <td><%# Eval("DiscountPer") %>
                                        <input type="hidden" id="hidPkcode" runat="server" value='<%# Eval("Pk_Code") %>' />
                                        <input type="hidden" id="hidPkcDesc" runat="server" value='<%# Eval("Pkc_Desc") %>' />
                                        <input type="hidden" id="hidAmount" runat="server" value='<%# Eval("Amount") %>' />
                                        <input type="hidden" id="hidStdate" runat="server" value='<%# Eval("Stdate") %>' />
                                        <input type="hidden" id="hidDuration" runat="server" value='<%# Eval("Duration") %>' />
                                        <input type="hidden" id="hidEndDate" runat="server" value='<%# Eval("EndDate") %>' />
                                        <input type="hidden" id="hidActualAmount" runat="server" value='<%# Eval("Actualamount") %>' />
                                        <input type="hidden" id="hidDiscountPer" runat="server" value='<%# Eval("DiscountPer") %>' /></td>
                                    <td><asp:LinkButton ID="lnkEdit" runat="server" CommandName="Edit" CommandArgument='<%# Eval("Pk_Code") %>' Text="Edit" /></td>
                                    <td><asp:LinkButton ID="lnkDelete" runat="server" CommandName="Delete" CommandArgument='<%# Eval("Pk_Code") %>' Text="Delete" /></td>
                                </tr>
                            </ItemTemplate>
                        </asp:Repeater>
                    </table>
                </div>
                <div id="SummaryDiv" runat="server">
                    <asp:Button ID="btSave" runat="server" Text="Save" UseSubmitBehavior="false" OnClientClick="this.disabled=true;" />
                    <input type="button" id="btnSave" runat="server" visible="false" />
                    <asp:Button ID="btClear" runat="server" Text="Clear" />
                    <asp:Button ID="btnClose" runat="server" Text="Close" OnClientClick="window.close(); return false;" />
                </div>
            </ContentTemplate>
        </asp:UpdatePanel>
    </form>
</body>
</html>
