Partial Public Class navigation_processnode

    '''<summary>
    '''SourceNodeValue control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SourceNodeValue As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''SourceNodeText control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SourceNodeText As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''SourceNodePrivate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SourceNodePrivate As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''SourceNodeFolder control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SourceNodeFolder As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''SourceNodePropagatePermissions control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents SourceNodePropagatePermissions As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''DestNodeValue control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents DestNodeValue As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''DestNodeText control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents DestNodeText As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''DestNodeFolder control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents DestNodeFolder As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''DestNodePropagatePermissions control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents DestNodePropagatePermissions As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''DestNodePrivate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents DestNodePrivate As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''ProcessNodeDropButton control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ProcessNodeDropButton As Global.System.Web.UI.WebControls.LinkButton

    '''<summary>
    '''ProcessNodeExpandButton control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ProcessNodeExpandButton As Global.System.Web.UI.WebControls.LinkButton

    '''<summary>
    '''ProcessNodeCollapseButton control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ProcessNodeCollapseButton As Global.System.Web.UI.WebControls.LinkButton

    '''<summary>
    '''CtrlPressed control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents CtrlPressed As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''ExpandStatus control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ExpandStatus As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''form1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm

End Class
