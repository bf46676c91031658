Partial Public Class UserControls_TradeFinanceSGGrid

    '''<summary>
    '''uxSGTaskGrid control.
    '''</summary>
    Protected WithEvents uxSGTaskGrid As Global.System.Web.UI.WebControls.GridView

End Class
