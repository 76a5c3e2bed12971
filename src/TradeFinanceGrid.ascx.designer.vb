Partial Public Class UserControls_TradeFinanceGrid

    '''<summary>
    '''uxLCTaskGrid control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents uxLCTaskGrid As Global.System.Web.UI.WebControls.GridView
End Class
