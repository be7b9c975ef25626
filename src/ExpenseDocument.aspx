<%@ Page Language="C#" AutoEventWireup="false" Inherits="Expense_ExpenseDocument" %>
<%@ Register Assembly="AjaxControlToolkit" Namespace="AjaxControlToolkit" TagPrefix="ajaxToolkit" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <meta charset="utf-8" />
    <title>ประเภทค่าใช้จ่าย</title>
    <style>
        input[type=image] { width: 16px; height: 16px; border: 1px solid #999; }
        .popup { display: none; position: fixed; top: 60px; left: 50%; width: 440px; margin-left: -220px; padding: 12px; background: #fff; border: 1px solid #666; }
    </style>
</head>
<body>
<form id="form1" runat="server">
    <h3><asp:Label ID="lblnewsManager" runat="server" Text="ประเภทค่าใช้จ่ายและกลุ่มเอกสาร" /></h3>
    <asp:ScriptManager ID="ScriptManager1" runat="server" />
    <asp:UpdateProgress ID="UpdateProgress1" runat="server">
        <ProgressTemplate>กำลังโหลด...</ProgressTemplate>
    </asp:UpdateProgress>
    <asp:UpdatePanel ID="UpdatePanel1" runat="server">
        <ContentTemplate>
            <asp:ImageButton ID="ImgInsert" runat="server" ImageUrl="~/Images/add.gif" AlternateText="เพิ่ม" ToolTip="เพิ่ม" />
            <asp:Label ID="Label5" runat="server" Text="เพิ่มประเภทค่าใช้จ่าย" />
            <asp:GridView ID="GvExpense" runat="server" AutoGenerateColumns="False" DataKeyNames="ExpenseID">
                <Columns>
                    <asp:TemplateField>
                        <ItemTemplate>
                            <asp:ImageButton ID="ImgSearch" runat="server" ImageUrl="~/Images/menu_plus.gif" ToolTip="กลุ่มเอกสาร" OnClick="ImgSearch_Click" />
                            <asp:ImageButton ID="ImgUpdate" runat="server" ImageUrl="~/Images/edit.gif" ToolTip="แก้ไข" OnClick="ImgUpdate_Click" />
                            <asp:ImageButton ID="ImgDelete" runat="server" ImageUrl="~/Images/delete.gif" ToolTip="ลบ" OnClick="ImgDelete_Click" />
                        </ItemTemplate>
                    </asp:TemplateField>
                    <asp:TemplateField HeaderText="ชื่อค่าใช้จ่าย">
                        <ItemTemplate><asp:Label ID="LblExpenseName" runat="server" Text='<%# Eval("ExpenseName") %>' /></ItemTemplate>
                    </asp:TemplateField>
                    <asp:TemplateField HeaderText="รายละเอียด">
                        <ItemTemplate><asp:Label ID="LblExpenseDesp" runat="server" Text='<%# Eval("ExpenseDesp") %>' /></ItemTemplate>
                    </asp:TemplateField>
                    <asp:TemplateField HeaderText="คิดต้นทุน">
                        <ItemTemplate><asp:Label ID="LblCosting" runat="server" Text='<%# Eval("Costing") %>' /></ItemTemplate>
                    </asp:TemplateField>
                    <asp:TemplateField HeaderText="ลำดับ">
                        <ItemTemplate><asp:Label ID="LblOrdering" runat="server" Text='<%# Eval("Ordering") %>' /></ItemTemplate>
                    </asp:TemplateField>
                    <asp:TemplateField HeaderText="กลุ่มเอกสาร">
                        <ItemTemplate>
                            <asp:GridView ID="GvExpenseLink" runat="server" AutoGenerateColumns="False" ShowHeader="False" Visible="False">
                                <Columns><asp:BoundField DataField="GroupName" /></Columns>
                            </asp:GridView>
                        </ItemTemplate>
                    </asp:TemplateField>
                </Columns>
            </asp:GridView>
            <asp:Label ID="LblError" runat="server" ForeColor="Red" />
        </ContentTemplate>
    </asp:UpdatePanel>

    <asp:Panel ID="PnlHide" runat="server" style="display: none" />
    <ajaxToolkit:ModalPopupExtender ID="ModalPopupExtender1" runat="server" TargetControlID="PnlHide" PopupControlID="Pnl1" CancelControlID="ImgBtnCancel" />
    <asp:Panel ID="Pnl1" runat="server" CssClass="popup">
        <asp:ImageButton ID="ImgBtnCancel" runat="server" ImageUrl="~/Images/close.gif" ToolTip="ปิด" />
        <b>เพิ่มประเภทค่าใช้จ่าย</b>
        <asp:Panel ID="PnlShow" runat="server">
            <table>
                <tr><td><asp:Label ID="LblDeptCashID" runat="server" Text="ชื่อค่าใช้จ่าย" /></td>
                    <td><asp:UpdatePanel ID="UpdatePanel11" runat="server"><ContentTemplate><asp:TextBox ID="TxtExpenseName" runat="server" /></ContentTemplate></asp:UpdatePanel></td></tr>
                <tr><td><asp:Label ID="LblDept" runat="server" Text="รายละเอียด" /></td>
                    <td><asp:UpdatePanel ID="UpdatePanel12" runat="server"><ContentTemplate><asp:TextBox ID="TxtExpenseDesp" runat="server" /></ContentTemplate></asp:UpdatePanel></td></tr>
                <tr><td><asp:Label ID="lblCosting0" runat="server" Text="คิดต้นทุน" /></td>
                    <td><asp:UpdatePanel ID="UpdatePanel13" runat="server"><ContentTemplate>
                        <asp:RadioButtonList ID="RbtnCostingInsert" runat="server" RepeatDirection="Horizontal">
                            <asp:ListItem Value="1" Text="คิด" Selected="True" />
                            <asp:ListItem Value="0" Text="ไม่คิด" />
                        </asp:RadioButtonList>
                    </ContentTemplate></asp:UpdatePanel></td></tr>
                <tr><td><asp:Label ID="lblOrdering0" runat="server" Text="ลำดับ" /></td>
                    <td><asp:UpdatePanel ID="UpdatePanel8" runat="server"><ContentTemplate>
                        <asp:TextBox ID="TxtOrdering" runat="server" />
                        <ajaxToolkit:FilteredTextBoxExtender ID="FilteredTextBoxExtender1" runat="server" TargetControlID="TxtOrdering" FilterType="Numbers" />
                    </ContentTemplate></asp:UpdatePanel></td></tr>
                <tr><td>กลุ่มเอกสาร</td>
                    <td><asp:UpdatePanel ID="UpdatePanel14" runat="server"><ContentTemplate><asp:CheckBoxList ID="CkblDocInsert" runat="server" /></ContentTemplate></asp:UpdatePanel></td></tr>
            </table>
            <asp:UpdatePanel ID="UpdatePanel10" runat="server"><ContentTemplate><asp:Button ID="BtnInsert" runat="server" Text="บันทึก" /></ContentTemplate></asp:UpdatePanel>
        </asp:Panel>
    </asp:Panel>

    <asp:Panel ID="PnlHide2" runat="server" style="display: none" />
    <ajaxToolkit:ModalPopupExtender ID="ModalPopupExtender2" runat="server" TargetControlID="PnlHide2" PopupControlID="Pnl2" CancelControlID="ImgBtnCancel2" />
    <asp:Panel ID="Pnl2" runat="server" CssClass="popup">
        <asp:ImageButton ID="ImgBtnCancel2" runat="server" ImageUrl="~/Images/close.gif" ToolTip="ปิด" />
        <b>แก้ไขประเภทค่าใช้จ่าย</b>
        <asp:Panel ID="PnlShow2" runat="server">
            <table>
                <tr><td><asp:Label ID="Label8" runat="server" Text="ชื่อค่าใช้จ่าย" /></td>
                    <td><asp:UpdatePanel ID="UpdatePanel2" runat="server"><ContentTemplate><asp:TextBox ID="TxtExpenseNameEdit" runat="server" /></ContentTemplate></asp:UpdatePanel></td></tr>
                <tr><td><asp:Label ID="Label9" runat="server" Text="รายละเอียด" /></td>
                    <td><asp:UpdatePanel ID="UpdatePanel3" runat="server"><ContentTemplate><asp:TextBox ID="TxtExpenseDespEdit" runat="server" /></ContentTemplate></asp:UpdatePanel></td></tr>
                <tr><td><asp:Label ID="Label10" runat="server" Text="คิดต้นทุน" /></td>
                    <td><asp:UpdatePanel ID="UpdatePanel4" runat="server"><ContentTemplate>
                        <asp:RadioButtonList ID="RbtnCostingEdit" runat="server" RepeatDirection="Horizontal">
                            <asp:ListItem Value="1" Text="คิด" Selected="True" />
                            <asp:ListItem Value="0" Text="ไม่คิด" />
                        </asp:RadioButtonList>
                    </ContentTemplate></asp:UpdatePanel></td></tr>
                <tr><td><asp:Label ID="Label11" runat="server" Text="ลำดับ" /></td>
                    <td><asp:UpdatePanel ID="UpdatePanel5" runat="server"><ContentTemplate>
                        <asp:TextBox ID="TxtOrderingEdit" runat="server" />
                        <ajaxToolkit:FilteredTextBoxExtender ID="FilteredTextBoxExtender2" runat="server" TargetControlID="TxtOrderingEdit" FilterType="Numbers" />
                    </ContentTemplate></asp:UpdatePanel></td></tr>
                <tr><td>กลุ่มเอกสาร</td>
                    <td><asp:UpdatePanel ID="UpdatePanel6" runat="server"><ContentTemplate><asp:CheckBoxList ID="CkbDocEdit" runat="server" /></ContentTemplate></asp:UpdatePanel></td></tr>
            </table>
            <asp:UpdatePanel ID="UpdatePanel7" runat="server"><ContentTemplate><asp:Button ID="BtnUpdate" runat="server" Text="บันทึก" /></ContentTemplate></asp:UpdatePanel>
        </asp:Panel>
    </asp:Panel>
</form>
</body>
</html>
