' Defines a page theme that pairs four linked style sheets with ten control skins, each skin being
' a builder method that sets look-and-feel properties on one control. The constructor fills the
' skin dictionary, keying every builder by control type plus SkinID. The overridden properties
' then hand that dictionary and the style sheet list to ASP.NET. When the framework skins a
' control whose type and SkinID match a key, it calls the stored builder. The builder casts the
' control, sets its properties and passes sub-styles such as hover, row or header styles to small
' helper methods. The static skin keys are shared by every instance.
Option Strict On
Option Explicit On

Namespace ASP
<Global.System.Runtime.CompilerServices.CompilerGlobalScopeAttribute()>  _
Public Class CP
    Inherits System.Web.UI.PageTheme
    
    ''' <summary>
    ''' Maps each skin key to its ControlSkin, with an initial size of ten for the ten entries the
    ''' constructor adds. ControlSkins exposes this same object, so the keys stored here are the
    ''' ones ASP.NET looks up.
    ''' </summary>
    Private __controlSkins As System.Collections.Specialized.HybridDictionary = New System.Collections.Specialized.HybridDictionary(10)
    
    ''' <summary>
    ''' Style sheet paths returned by LinkedStyleSheets; assigned once, in the constructor.
    ''' </summary>
    Private __linkedStyleSheets() As String
    
    Private Shared __initialized As Boolean
    
    ''' <summary>
    ''' A key combines a control type with a SkinID. A Menu whose SkinID is sknReports gets
    ''' BuildReportsMenuSkin, while a Menu with no SkinID matches the empty-SkinID key below and
    ''' gets BuildMenuSkin.
    ''' </summary>
    Private Shared __reportsMenuSkinKey As Object = System.Web.UI.PageTheme.CreateSkinKey(GetType(System.Web.UI.WebControls.Menu), "sknReports")
    
    ''' <summary>
    ''' The empty SkinID makes this the default skin for every Menu that sets no SkinID; the other
    ''' empty-SkinID keys work the same way for their types.
    ''' </summary>
    Private Shared __menuSkinKey As Object = System.Web.UI.PageTheme.CreateSkinKey(GetType(System.Web.UI.WebControls.Menu), "")
    
    Private Shared __textBoxSkinKey As Object = System.Web.UI.PageTheme.CreateSkinKey(GetType(System.Web.UI.WebControls.TextBox), "")
    
    Private Shared __labelSkinKey As Object = System.Web.UI.PageTheme.CreateSkinKey(GetType(System.Web.UI.WebControls.Label), "")
    
    Private Shared __panelSkinKey As Object = System.Web.UI.PageTheme.CreateSkinKey(GetType(System.Web.UI.WebControls.Panel), "")
    
    Private Shared __buttonSkinKey As Object = System.Web.UI.PageTheme.CreateSkinKey(GetType(System.Web.UI.WebControls.Button), "")
    
    Private Shared __dropDownListSkinKey As Object = System.Web.UI.PageTheme.CreateSkinKey(GetType(System.Web.UI.WebControls.DropDownList), "")
    
    Private Shared __fileUploadSkinKey As Object = System.Web.UI.PageTheme.CreateSkinKey(GetType(System.Web.UI.WebControls.FileUpload), "")
    
    ''' <summary>
    ''' This is the second Label key. A Label with SkinID headertext gets CssClass headertext from
    ''' BuildHeaderTextLabelSkin, while a Label without a SkinID gets CssClass all from
    ''' BuildLabelSkin.
    ''' </summary>
    Private Shared __headerTextLabelSkinKey As Object = System.Web.UI.PageTheme.CreateSkinKey(GetType(System.Web.UI.WebControls.Label), "headertext")
    
    Private Shared __gridViewSkinKey As Object = System.Web.UI.PageTheme.CreateSkinKey(GetType(System.Web.UI.WebControls.GridView), "")
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Sub New()
        MyBase.New
        ' An upper bound of 3 gives four slots, one per path below. Adding a sheet means raising
        ' the bound too, or the extra assignment throws IndexOutOfRangeException.
        Dim __styleSheets(3) As String
        ' The tilde makes each path relative to the application root rather than to the requesting
        ' page.
        __styleSheets(0) = "~/App_Themes/CP/Default.css"
        __styleSheets(1) = "~/App_Themes/CP/hoverbox.css"
        __styleSheets(2) = "~/App_Themes/CP/ie_fixes.css"
        __styleSheets(3) = "~/App_Themes/CP/jqueryslidemenu.css"
        Me.__linkedStyleSheets = __styleSheets
        ' Each ControlSkin pairs a control type with a builder delegate bound to this instance.
        ' The type here must match the type in the key, because the builder casts the control to
        ' it.
        Me.__controlSkins(CP.__reportsMenuSkinKey) = New System.Web.UI.ControlSkin(GetType(System.Web.UI.WebControls.Menu), AddressOf Me.BuildReportsMenuSkin)
        Me.__controlSkins(CP.__menuSkinKey) = New System.Web.UI.ControlSkin(GetType(System.Web.UI.WebControls.Menu), AddressOf Me.BuildMenuSkin)
        Me.__controlSkins(CP.__textBoxSkinKey) = New System.Web.UI.ControlSkin(GetType(System.Web.UI.WebControls.TextBox), AddressOf Me.BuildTextBoxSkin)
        Me.__controlSkins(CP.__labelSkinKey) = New System.Web.UI.ControlSkin(GetType(System.Web.UI.WebControls.Label), AddressOf Me.BuildLabelSkin)
        Me.__controlSkins(CP.__panelSkinKey) = New System.Web.UI.ControlSkin(GetType(System.Web.UI.WebControls.Panel), AddressOf Me.BuildPanelSkin)
        Me.__controlSkins(CP.__buttonSkinKey) = New System.Web.UI.ControlSkin(GetType(System.Web.UI.WebControls.Button), AddressOf Me.BuildButtonSkin)
        Me.__controlSkins(CP.__dropDownListSkinKey) = New System.Web.UI.ControlSkin(GetType(System.Web.UI.WebControls.DropDownList), AddressOf Me.BuildDropDownListSkin)
        Me.__controlSkins(CP.__fileUploadSkinKey) = New System.Web.UI.ControlSkin(GetType(System.Web.UI.WebControls.FileUpload), AddressOf Me.BuildFileUploadSkin)
        Me.__controlSkins(CP.__headerTextLabelSkinKey) = New System.Web.UI.ControlSkin(GetType(System.Web.UI.WebControls.Label), AddressOf Me.BuildHeaderTextLabelSkin)
        Me.__controlSkins(CP.__gridViewSkinKey) = New System.Web.UI.ControlSkin(GetType(System.Web.UI.WebControls.GridView), AddressOf Me.BuildGridViewSkin)
        If Not CP.__initialized Then
            CP.__initialized = True
        End If
    End Sub
    
    ''' <summary>
    ''' Fixed directory reported to ASP.NET as the home of this theme's files. It includes the
    ''' application folder name, so it must change if the site runs under another path.
    ''' </summary>
    Protected Overrides ReadOnly Property AppRelativeTemplateSourceDirectory() As String
        Get
            Return "/MIMA_ASP/App_Themes/CP/"
        End Get
    End Property
    
    ''' <summary>
    ''' Returns the dictionary filled by the constructor, not a copy.
    ''' </summary>
    Protected Overrides ReadOnly Property ControlSkins() As System.Collections.IDictionary
        Get
            Return Me.__controlSkins
        End Get
    End Property
    
    ''' <summary>
    ''' Returns the same four-element array on every call, in the order the constructor assigned.
    ''' </summary>
    Protected Overrides ReadOnly Property LinkedStyleSheets() As String()
        Get
            Return Me.__linkedStyleSheets
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Sub BuildReportsMenuStaticItemStyle(ByVal style As System.Web.UI.WebControls.MenuItemStyle)
        ' 135 px matches the static hover width, so top-level items keep their width when hovered.
        style.Width = New System.Web.UI.WebControls.Unit(135, System.Web.UI.WebControls.UnitType.Pixel)
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Sub BuildReportsMenuDynamicItemStyle(ByVal style As System.Web.UI.WebControls.MenuItemStyle)
        ' Submenu items are 280 by 20 px, the same as the dynamic hover style, so hovering does
        ' not resize them.
        style.Width = New System.Web.UI.WebControls.Unit(280, System.Web.UI.WebControls.UnitType.Pixel)
        style.Height = New System.Web.UI.WebControls.Unit(20, System.Web.UI.WebControls.UnitType.Pixel)
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Sub BuildReportsMenuStaticHoverStyle(ByVal style As System.Web.UI.WebControls.Style)
        ' FromArgb with three components gives an opaque colour (alpha 255). A value outside
        ' 0 to 255 throws rather than wrapping.
        style.BorderColor = System.Drawing.Color.FromArgb(40, 78, 152)
        style.BorderStyle = System.Web.UI.WebControls.BorderStyle.Solid
        ' With a width of 0, the solid style and colour set above draw no visible border; raise
        ' this value to show one.
        style.BorderWidth = New System.Web.UI.WebControls.Unit(0, System.Web.UI.WebControls.UnitType.Pixel)
        style.Height = New System.Web.UI.WebControls.Unit(20, System.Web.UI.WebControls.UnitType.Pixel)
        style.Width = New System.Web.UI.WebControls.Unit(135, System.Web.UI.WebControls.UnitType.Pixel)
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Sub BuildReportsMenuDynamicHoverStyle(ByVal style As System.Web.UI.WebControls.Style)
        ' Same as the static hover style except for the width, which is 280 px to match the
        ' dynamic items.
        style.BorderColor = System.Drawing.Color.FromArgb(40, 78, 152)
        style.BorderStyle = System.Web.UI.WebControls.BorderStyle.Solid
        style.BorderWidth = New System.Web.UI.WebControls.Unit(0, System.Web.UI.WebControls.UnitType.Pixel)
        style.Height = New System.Web.UI.WebControls.Unit(20, System.Web.UI.WebControls.UnitType.Pixel)
        style.Width = New System.Web.UI.WebControls.Unit(280, System.Web.UI.WebControls.UnitType.Pixel)
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function BuildReportsMenuSkin(ByVal ctrl As System.Web.UI.Control) As System.Web.UI.Control
        Dim __ctrl As System.Web.UI.WebControls.Menu
        __ctrl = CType(ctrl,System.Web.UI.WebControls.Menu)
        ' Reports variant of the menu: the same layout as BuildMenuSkin, but with a near-white
        ' background and a different text colour.
        __ctrl.Orientation = System.Web.UI.WebControls.Orientation.Horizontal
        __ctrl.BackColor = System.Drawing.Color.FromArgb(252, 252, 252)
        __ctrl.Font.Bold = true
        __ctrl.ForeColor = System.Drawing.Color.FromArgb(0, 102, 153)
        __ctrl.Font.Names = New String() {"Verdana"}
        ' The font size is 11 px, given as a pixel Unit wrapped in a FontUnit.
        __ctrl.Font.Size = New System.Web.UI.WebControls.FontUnit(New System.Web.UI.WebControls.Unit(11, System.Web.UI.WebControls.UnitType.Pixel))
        ' Top-level items with children show no default pop-out arrow image.
        __ctrl.StaticEnableDefaultPopOutImage = false
        __ctrl.StaticSubMenuIndent = System.Web.UI.WebControls.Unit.Empty
        __ctrl.Height = New System.Web.UI.WebControls.Unit(20, System.Web.UI.WebControls.UnitType.Pixel)
        ' Menus skinned here start hidden. A page theme's settings override the values in markup,
        ' so the menu appears only if page code sets Visible to True later.
        __ctrl.Visible = false
        ' The CSS class menuItem is set before the helper calls. The helpers change only size and
        ' border, so the class stays in place.
        __ctrl.DynamicMenuItemStyle.CssClass = "menuItem"
        __ctrl.StaticMenuItemStyle.CssClass = "menuItem"
        ' Each helper receives a style object owned by the menu and changes it in place, so
        ' nothing needs to be assigned back.
        Me.BuildReportsMenuStaticItemStyle(__ctrl.StaticMenuItemStyle)
        Me.BuildReportsMenuDynamicItemStyle(__ctrl.DynamicMenuItemStyle)
        Me.BuildReportsMenuStaticHoverStyle(__ctrl.StaticHoverStyle)
        Me.BuildReportsMenuDynamicHoverStyle(__ctrl.DynamicHoverStyle)
        ' Returns the same control instance that was passed in.
        Return __ctrl
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Sub BuildMenuStaticItemStyle(ByVal style As System.Web.UI.WebControls.MenuItemStyle)
        style.Width = New System.Web.UI.WebControls.Unit(135, System.Web.UI.WebControls.UnitType.Pixel)
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Sub BuildMenuDynamicItemStyle(ByVal style As System.Web.UI.WebControls.MenuItemStyle)
        style.Width = New System.Web.UI.WebControls.Unit(280, System.Web.UI.WebControls.UnitType.Pixel)
        style.Height = New System.Web.UI.WebControls.Unit(20, System.Web.UI.WebControls.UnitType.Pixel)
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Sub BuildMenuStaticHoverStyle(ByVal style As System.Web.UI.WebControls.Style)
        style.BorderColor = System.Drawing.Color.FromArgb(40, 78, 152)
        style.BorderStyle = System.Web.UI.WebControls.BorderStyle.Solid
        style.BorderWidth = New System.Web.UI.WebControls.Unit(0, System.Web.UI.WebControls.UnitType.Pixel)
        style.Height = New System.Web.UI.WebControls.Unit(20, System.Web.UI.WebControls.UnitType.Pixel)
        style.Width = New System.Web.UI.WebControls.Unit(135, System.Web.UI.WebControls.UnitType.Pixel)
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Sub BuildMenuDynamicHoverStyle(ByVal style As System.Web.UI.WebControls.Style)
        style.BorderColor = System.Drawing.Color.FromArgb(40, 78, 152)
        style.BorderStyle = System.Web.UI.WebControls.BorderStyle.Solid
        style.BorderWidth = New System.Web.UI.WebControls.Unit(0, System.Web.UI.WebControls.UnitType.Pixel)
        style.Height = New System.Web.UI.WebControls.Unit(20, System.Web.UI.WebControls.UnitType.Pixel)
        ' The hover width is 250 px while dynamic items are 280 px; the reports menu uses 280 px
        ' for both.
        style.Width = New System.Web.UI.WebControls.Unit(250, System.Web.UI.WebControls.UnitType.Pixel)
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function BuildMenuSkin(ByVal ctrl As System.Web.UI.Control) As System.Web.UI.Control
        Dim __ctrl As System.Web.UI.WebControls.Menu
        __ctrl = CType(ctrl,System.Web.UI.WebControls.Menu)
        __ctrl.Orientation = System.Web.UI.WebControls.Orientation.Horizontal
        __ctrl.Font.Bold = true
        ' Differs from the reports menu in text colour and in leaving BackColor unset.
        __ctrl.ForeColor = System.Drawing.Color.FromArgb(51, 51, 51)
        __ctrl.Font.Names = New String() {"Verdana"}
        __ctrl.Font.Size = New System.Web.UI.WebControls.FontUnit(New System.Web.UI.WebControls.Unit(11, System.Web.UI.WebControls.UnitType.Pixel))
        __ctrl.StaticEnableDefaultPopOutImage = false
        __ctrl.StaticSubMenuIndent = System.Web.UI.WebControls.Unit.Empty
        __ctrl.Height = New System.Web.UI.WebControls.Unit(20, System.Web.UI.WebControls.UnitType.Pixel)
        ' Hidden, as in the reports skin, until page code shows it.
        __ctrl.Visible = false
        __ctrl.DynamicMenuItemStyle.CssClass = "menuItem"
        __ctrl.StaticMenuItemStyle.CssClass = "menuItem"
        Me.BuildMenuStaticItemStyle(__ctrl.StaticMenuItemStyle)
        Me.BuildMenuDynamicItemStyle(__ctrl.DynamicMenuItemStyle)
        Me.BuildMenuStaticHoverStyle(__ctrl.StaticHoverStyle)
        Me.BuildMenuDynamicHoverStyle(__ctrl.DynamicHoverStyle)
        Return __ctrl
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function BuildTextBoxSkin(ByVal ctrl As System.Web.UI.Control) As System.Web.UI.Control
        Dim __ctrl As System.Web.UI.WebControls.TextBox
        ' CType throws InvalidCastException for anything other than a TextBox. The constructor
        ' registers this builder only under the TextBox key.
        __ctrl = CType(ctrl,System.Web.UI.WebControls.TextBox)
        ' Only the class name is set here; the rest of the appearance depends on CSS rules for
        ' textbox.
        __ctrl.CssClass = "textbox"
        Return __ctrl
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function BuildLabelSkin(ByVal ctrl As System.Web.UI.Control) As System.Web.UI.Control
        Dim __ctrl As System.Web.UI.WebControls.Label
        __ctrl = CType(ctrl,System.Web.UI.WebControls.Label)
        __ctrl.CssClass = "all"
        Return __ctrl
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function BuildPanelSkin(ByVal ctrl As System.Web.UI.Control) As System.Web.UI.Control
        Dim __ctrl As System.Web.UI.WebControls.Panel
        __ctrl = CType(ctrl,System.Web.UI.WebControls.Panel)
        __ctrl.CssClass = "all"
        Return __ctrl
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function BuildButtonSkin(ByVal ctrl As System.Web.UI.Control) As System.Web.UI.Control
        Dim __ctrl As System.Web.UI.WebControls.Button
        __ctrl = CType(ctrl,System.Web.UI.WebControls.Button)
        __ctrl.CssClass = "btn"
        Return __ctrl
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function BuildDropDownListSkin(ByVal ctrl As System.Web.UI.Control) As System.Web.UI.Control
        Dim __ctrl As System.Web.UI.WebControls.DropDownList
        __ctrl = CType(ctrl,System.Web.UI.WebControls.DropDownList)
        ' DropDownList and FileUpload both receive the class combo.
        __ctrl.CssClass = "combo"
        Return __ctrl
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function BuildFileUploadSkin(ByVal ctrl As System.Web.UI.Control) As System.Web.UI.Control
        Dim __ctrl As System.Web.UI.WebControls.FileUpload
        __ctrl = CType(ctrl,System.Web.UI.WebControls.FileUpload)
        __ctrl.CssClass = "combo"
        Return __ctrl
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function BuildHeaderTextLabelSkin(ByVal ctrl As System.Web.UI.Control) As System.Web.UI.Control
        Dim __ctrl As System.Web.UI.WebControls.Label
        __ctrl = CType(ctrl,System.Web.UI.WebControls.Label)
        __ctrl.CssClass = "headertext"
        Return __ctrl
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Sub BuildGridViewHeaderStyle(ByVal style As System.Web.UI.WebControls.TableItemStyle)
        ' Dark header background with bold, white, 12 px text.
        style.BackColor = System.Drawing.Color.FromArgb(26, 47, 76)
        style.Font.Bold = true
        style.ForeColor = System.Drawing.Color.White
        style.Font.Size = New System.Web.UI.WebControls.FontUnit(New System.Web.UI.WebControls.Unit(12, System.Web.UI.WebControls.UnitType.Pixel))
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Sub BuildGridViewRowStyle(ByVal style As System.Web.UI.WebControls.TableItemStyle)
        style.BackColor = System.Drawing.Color.White
        style.ForeColor = System.Drawing.Color.FromArgb(51, 51, 51)
        ' Only normal rows get the CSS class all; the alternating row style sets no class.
        style.CssClass = "all"
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Sub BuildGridViewAlternatingRowStyle(ByVal style As System.Web.UI.WebControls.TableItemStyle)
        ' Uses the same colours as normal rows, so the rows show no alternating shading.
        style.BackColor = System.Drawing.Color.White
        style.ForeColor = System.Drawing.Color.FromArgb(51, 51, 51)
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function BuildGridViewSkin(ByVal ctrl As System.Web.UI.Control) As System.Web.UI.Control
        Dim __ctrl As System.Web.UI.WebControls.GridView
        __ctrl = CType(ctrl,System.Web.UI.WebControls.GridView)
        __ctrl.BackColor = System.Drawing.Color.White
        __ctrl.BorderColor = System.Drawing.Color.FromArgb(242, 242, 242)
        __ctrl.BorderStyle = System.Web.UI.WebControls.BorderStyle.Solid
        __ctrl.BorderWidth = New System.Web.UI.WebControls.Unit(1, System.Web.UI.WebControls.UnitType.Pixel)
        ' Adds 4 px of padding inside every cell.
        __ctrl.CellPadding = 4
        __ctrl.ForeColor = System.Drawing.Color.Black
        ' Vertical draws only the lines between columns, with no lines between rows.
        __ctrl.GridLines = System.Web.UI.WebControls.GridLines.Vertical
        ' Sub-styles are filled after the grid-level colours, so the header's white ForeColor
        ' takes the place of the grid's black in header cells.
        Me.BuildGridViewHeaderStyle(__ctrl.HeaderStyle)
        Me.BuildGridViewRowStyle(__ctrl.RowStyle)
        Me.BuildGridViewAlternatingRowStyle(__ctrl.AlternatingRowStyle)
        Return __ctrl
    End Function
End Class
End Namespace
