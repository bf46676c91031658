<%@ Control Language="VB" AutoEventWireup="false" CodeBehind="TradeFinanceSGGrid.ascx.vb" Inherits="UserControls_TradeFinanceSGGrid" %>

<script>
    $(function() {
        $(".lc_link").click(function() {
            window.location = _sgpage + "sgid=" + $(this).text().substring(2);
        });
    });
</script>


<asp:GridView ID="uxSGTaskGrid" SkinID="GridView" runat="server" AllowPaging="true" AutoGenerateColumns="false" Width="100%">
    <Columns>
        <asp:TemplateField HeaderStyle-HorizontalAlign="Center" HeaderStyle-CssClass="grid-1">
            <ItemTemplate>
                <a href='#'>
                    <asp:Label ID="uxSGIDLabel" CssClass="lc_link" Text='<%# Eval("SGID") %>' runat="server" />
                </a>
            </ItemTemplate>
        </asp:TemplateField>
        <asp:BoundField HeaderText="Shipping Document No" DataField="ShippingDocumentNo" HeaderStyle-CssClass="grid-1"
            ItemStyle-HorizontalAlign="Left" HeaderStyle-HorizontalAlign="Center" />
        <asp:BoundField HeaderText="Type" DataField="SgStatus" HeaderStyle-CssClass="grid-1"
            ItemStyle-HorizontalAlign="Left" HeaderStyle-HorizontalAlign="Center" />
        <asp:BoundField HeaderText="Date" DataFormatString="{0:dd/MM/yyyy}" DataField="ShipmentDate"
            HeaderStyle-CssClass="grid-1" ItemStyle-HorizontalAlign="Left" HeaderStyle-HorizontalAlign="Center" />
        <asp:BoundField HeaderText="Applicant Name" DataField="ApplicantName" HeaderStyle-CssClass="grid-1"
            ItemStyle-HorizontalAlign="Left" HeaderStyle-HorizontalAlign="Center" />
        <asp:BoundField HeaderText="Issuer" DataField="CreatedBy" HeaderStyle-CssClass="grid-1"
            ItemStyle-HorizontalAlign="Left" HeaderStyle-HorizontalAlign="Center" />
        <asp:BoundField HeaderText="Goods Description" DataField="GoodsDescription" HeaderStyle-CssClass="grid-1"
            ItemStyle-HorizontalAlign="Left" HeaderStyle-HorizontalAlign="Center" />
    </Columns>
</asp:GridView>
