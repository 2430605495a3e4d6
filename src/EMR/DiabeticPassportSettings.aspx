<%@ Page Language="VB" AutoEventWireup="false" CodeFile="DiabeticPassportSettings.aspx.vb"
    Inherits="EMR_DiabeticPassportSettings" %>

<!DOCTYPE html>

<html>
<head id="Head1" runat="server">
    <title>Diabetic Passport Settings</title>
    <link href="../css/EMRStyle.css" rel="stylesheet" type="text/css"  />
     <link href="../jqueryui/css/cupertino/jquery-ui-1.10.0.custom.css" rel="stylesheet" />
    <link href="../css/EMRPatientRecord.css" rel="stylesheet" type="text/css" />
      <link href="../CSS/jquery-DT-pagination.css" rel="stylesheet" type="text/css" />
        <style>
         th.ui-state-default {
                   background: #003366;
                    color: #ffffff;
            }
              td.ui-state-default {
                   background: #003366;
                    color: #ffffff;
            }
              .Cls.resultType select {
                   width: 96%;
            }
               .Cls.fieldType select {
                   width: 96%;
            }
        </style>
        <script type="text/javascript">
            // The save's answers and its checks reach the user here.
            function ShowError(type, message) {
                alert(message);
            }
            // The save reads the hidden copies of the boxes that the user edits: keep them in step. The
            // procedure's box holds its name and the copy its code, so only emptying the box clears the code.
            document.addEventListener('input', function (e) {
                var copy = { txtOrder: 'hdnOrder', txtVitals: 'hdnField', txtProcedure: 'hdnPdcode' }[(e.target.name || '').split('$').pop()];
                if (copy && (copy != 'hdnPdcode' || e.target.value == ''))
                    document.getElementsByName(e.target.name.replace(/[^$]*$/, copy))[0].value = e.target.value;
            });
            // Close[Alt+O] closes the window without posting the form; Alt+S saves.
            document.addEventListener('click', function (e) {
                if (e.target.id == 'btClose') {
                    e.preventDefault();
                    window.close();
                }
            });
            document.addEventListener('keydown', function (e) {
                if (e.altKey && e.keyCode == 83) {
                    e.preventDefault();
                    document.getElementById('btSave').click();
                }
            });
        </script>
</head>
<body>
    <form id="form1" runat="server">
    <asp:ScriptManager ID="ScriptManager1" runat="server">
    </asp:ScriptManager>
    <asp:UpdateProgress ID="updateProgress1" runat="server">
        <ProgressTemplate>
            <div class="divLoadStatus" style="top: 40px">
                Working...Please Wait...</div>
        </ProgressTemplate>
    </asp:UpdateProgress>
    <div id="divTitle" runat="server" class="TitleDisplay">
        Diabetic Passport Settings</div>
    <asp:UpdatePanel ID="updPanel1" runat="server">
        <ContentTemplate>
                    <asp:Repeater ID="rptTemplate" runat="server">
                        <HeaderTemplate>
            <table id="tblTemplate" style=" width:100%; font-size: x-small;border-collapse:collapse;table-layout:fixed">
                <thead style="height: 25px; font-weight: bold;">
                <th style="width: 2%;">Sl#
                </th>
                 <th style="width: 20%;">Procedure
                </th>
                 <th style="width: 25%;">Field Description
                </th>
                <th style="width: 15%;">Vitals  
                </th>
                 <th style="width: 10%; text-align: right;">Result Type 
                </th>
                 <th style="width: 10%; text-align: right;">
                     Field Type 
                </th>
                <th style="width: 13%; text-align: right;">
                     Drop Down  Data
                </th>
                <th style="width: 5%; text-align: right;">
                     Order
                </th>
                </thead>
                        </HeaderTemplate>
                        <ItemTemplate>
                            <tr class="TableData">
                                <td style="width: 2%;">
                                    <%# Container.ItemIndex + 1 %>
                                    <input id="hdnSlno" type="hidden" runat="server" value='<%# Container.DataItem("DPN_SLNO") %>' />
                                    <input id="hdnName" type="hidden" runat="server" value='<%# Container.DataItem("DPC_DESC") %>' />
                                    <input id="hdnType" type="hidden" runat="server" value='<%# Container.DataItem("DGC_DESC") %>' />
                                    <input id="hdnField" type="hidden" runat="server" value='<%# Container.DataItem("DPC_VITALFIELD") %>' />
                                    <input id="hdnOrder" type="hidden" runat="server" value='<%# Container.DataItem("DPN_ORDER") %>' />
                                    <input id="hdnTempId" type="hidden" runat="server" value='<%# Container.DataItem("DPN_SLNO") %>' />
                                    <input id="hdnPdcode" type="hidden" runat="server" value='<%# Container.DataItem("PD_CODE") %>' />
                                    <input id="hdnSaved" type="hidden" runat="server" value='<%# Container.DataItem("saved") %>' />
                                    <input id="hdnRemoved" type="hidden" runat="server" value='<%# Container.DataItem("Removed") %>' />
                                    <input id="hdnResultType" type="hidden" runat="server" value='<%# Container.DataItem("DPC_ResultType") %>' />
                                    <input id="hdnFieldType" type="hidden" runat="server" value='<%# Container.DataItem("DPC_FIELDTYPE") %>' />
                                </td>
                                <td style="width: 20%;">
                                    <%# Container.DataItem("DPC_DESC") %>
                                </td>
                                <td style="width: 25%;">
                                     <input id="txtProcedure" type="text" runat="server" data-name="txtProcedure" style="width: 98%;" pasteable="" value='<%# Container.DataItem("PDC_DESC") %>' />
                                </td>
                                <td style="width: 15%;"><input id="txtVitals" type="text" runat="server" data-name="txtVitals" style="width: 98%;" pasteable="" value='<%# Container.DataItem("DPC_VITALFIELD") %>' />
                                </td>
                                <td style="width: 10%; text-align: right;">                                       
                                    <select id="cmbResultType" style="width: 96%;" runat="server">
                                        <option value="N">--Select--</option>
                                        <option value="V">Result Value</option>
                                        <option value="R">Result Date</option>
                                        <option value="B">Bill Date</option>
                                        <option value="F">GFR Formula</option>
                                    </select>
                                </td>
                                <td style="width: 10%; text-align: right;">
                                     <select id="cmbFieldType" style="width: 96%;" class="ClsDropDownlis" runat="server">
                                        <option value="N">--Select--</option>
                                        <option value="T">Text</option>
                                        <option value="D">Date</option>
                                        <option value="C">Check Box</option>
                                        <option value="L">Drop Down</option>
                                        <option value="F">Text Area</option>
                                    </select>
                                </td>
                                <td style="width:13%; ">
                                    <input id="txtDropdownData" type="text" runat="server" style="width: 96%;" pasteable="" value='<%# Container.DataItem("DPC_DROPDOWNDATA") %>' />
                                </td>
                                <td style="width: 5%; text-align: right;">
                                    <input id="txtOrder" type="text" runat="server" style="width: 96%;text-align: right;" pasteable="" value='<%# Container.DataItem("DPN_ORDER") %>' />
                                </td>
                            </tr>
                        </ItemTemplate>
                        <FooterTemplate>                            
                           
                            </table>
                        </FooterTemplate>
                    </asp:Repeater>
                </ContentTemplate>
        <Triggers>
            <asp:AsyncPostBackTrigger ControlID="btSave" EventName="ServerClick" />
        </Triggers>
    </asp:UpdatePanel>
    <div style="width: 100%; height: 31px; background-color: #003366; position: fixed;
        bottom: 0px;">
        <button id="btSave" runat="server" class="NewButton eventSave" style="height: 30px;
            width: 100px;">
            Save[Alt+S]</button>
        <button id="btClose" class="NewButton" accesskey="O" style="height: 30px; width: 100px;">
            Close[Alt+O]</button>
    </div>
    </form>
</body>
</html>
