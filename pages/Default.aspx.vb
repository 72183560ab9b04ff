Option Strict On
Option Explicit On

''' <summary>
''' The example page of site/Default.aspx. The CP theme hides every Menu, so the page shows its two
''' menus here, after the skins are applied, and binds the grid's rows.
''' </summary>
Public Class _Default
    Inherits System.Web.UI.Page

    Protected menuReports As System.Web.UI.WebControls.Menu

    Protected menuMain As System.Web.UI.WebControls.Menu

    Protected grid As System.Web.UI.WebControls.GridView

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)
        Me.menuReports.Visible = True
        Me.menuMain.Visible = True
        Me.grid.DataSource = New String() {"North", "South", "East"}
        Me.grid.DataBind()
    End Sub
End Class
