<%@ Control Language="vb" AutoEventWireup="false" CodeBehind="TradeFinanceGrid.ascx.vb" Inherits="UserControls_TradeFinanceGrid" %>

<script>
    $(function() {
        $(".lc_link").click(function() {
            window.location = _page + "&id=" + $(this).text().substring(2);
        });
    });
</script>


<asp:GridView  SkinID="GridView" ID="uxLCTaskGrid" AllowPaging="true" AutoGenerateColumns="false"
    Width="100%" runat="server">
    <Columns>
        <asp:TemplateField>
            <ItemTemplate>
                <a href="#">
                    <asp:Label ID="uxLCIDLabel" CssClass="lc_link" runat="server" Text='<%# Bind("LCID") %>'></asp:Label>
                </a>
                
            </ItemTemplate>
            <HeaderStyle HorizontalAlign="Center" CssClass="grid-1" />
        </asp:TemplateField>
        <asp:BoundField HeaderText="Reference No" DataField="LCReferenceNo">
            <HeaderStyle CssClass="grid-1" HorizontalAlign="Center" />
            <ItemStyle HorizontalAlign="Left" />
        </asp:BoundField>
        <asp:BoundField HeaderText="Type" DataField="LcStatus">
            <HeaderStyle CssClass="grid-1" HorizontalAlign="Center" />
            <ItemStyle HorizontalAlign="Left" />
        </asp:BoundField>
        <asp:BoundField HeaderText="Date" DataFormatString="{0:dd/MM/yyyy}"
            DataField="LCDate">
            <HeaderStyle CssClass="grid-1" HorizontalAlign="Center" />
            <ItemStyle HorizontalAlign="Left" />
        </asp:BoundField>
        <asp:BoundField HeaderText="Beneficiary Name" DataField="BeneficiaryName">
            <HeaderStyle CssClass="grid-1" HorizontalAlign="Center" />
            <ItemStyle HorizontalAlign="Left" />
        </asp:BoundField>
        <asp:BoundField HeaderText="Issuer" DataField="CreatedBy">
            <HeaderStyle CssClass="grid-1" HorizontalAlign="Center" />
            <ItemStyle HorizontalAlign="Left" />
        </asp:BoundField>
        <asp:BoundField HeaderText="Description" HtmlEncode="true" DataField="LcDescription">
            <HeaderStyle CssClass="grid-1" HorizontalAlign="Center" />
            <ItemStyle HorizontalAlign="Left" />
        </asp:BoundField>
    </Columns>
</asp:GridView>
