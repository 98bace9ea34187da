' Builds this dashboard-settings page's control tree in code and relies on the base
' Laundry_UserGroupwiseDashboardSettings for the fields it fills and the logic that uses them.
' FrameworkInitialize points the page at a shared string resource and then calls
' __BuildControlTree, which nests the doctype, the head and a form. The form holds a ScriptManager
' and an UpdatePanel whose template contains the user-group list, a hidden div with a Repeater of
' dashboard rows, and the Reset, Save and Close buttons. Static markup between controls comes from
' inline literals or from consecutive slices of that resource, which the first constructor loads
' once into shared fields.
Imports System.Globalization
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
    ''' <summary>
    ''' Page class for the user-group dashboard chart settings screen. It builds the page's control
    ''' tree in code and inherits the page logic from Laundry_UserGroupwiseDashboardSettings, so
    ''' members like cmbUsers and RptDasboard are assigned here and used there.
    ''' </summary>
    <System.Runtime.CompilerServices.CompilerGlobalScopeAttribute()> _
    Public Class laundry_usergroupwisedashboardsettings_aspx
        Inherits Global.Laundry_UserGroupwiseDashboardSettings
        Implements System.Web.SessionState.IRequiresSessionState

        ''' <summary>
        ''' Shared across every instance of the page type. It is set only after the resource and
        ''' dependency fields below are stored, so later constructions skip that work and reuse the
        ''' stored values.
        ''' </summary>
        Private Shared __initialized As Boolean
        ''' <summary>
        ''' Holds the page's string resource, read once by the first constructor.
        ''' FrameworkInitialize passes it to SetStringResourcePointer, and every
        ''' CreateResourceBasedLiteralControl call below reads its markup slice from it.
        ''' </summary>
        Private Shared __stringResource As Object
        ''' <summary>
        ''' Holds the wrapped list of the .aspx and .aspx.vb paths. FrameworkInitialize registers it
        ''' on every request, so both files are recorded as dependencies of each response.
        ''' </summary>
        Private Shared __fileDependencies As Object

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub New()
            MyBase.New()
            ' Set before anything else because relative URLs such as "../css/NSStyle.css" in the
            ' head links resolve against the ~/Laundry/ folder taken from this path.
            Me.AppRelativeVirtualPath = "~/Laundry/UserGroupwiseDashboardSettings.aspx"
            ' Loads the resource and dependencies only for the first instance. After that,
            ' __initialized stays True for the life of the application domain.
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                ' In VB the bound is the upper index, so this array has two slots, 0 and 1, one
                ' for each file path below.
                Dim dependencies(1) As String
                dependencies(0) = "~/Laundry/UserGroupwiseDashboardSettings.aspx"
                dependencies(1) = "~/Laundry/UserGroupwiseDashboardSettings.aspx.vb"
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
            ' ScriptTimeout is measured in seconds. Because this line sits outside the one-time
            ' block, it runs on every construction.
            Me.Server.ScriptTimeout = 30000000
        End Sub

        ''' <summary>
        ''' With automatic events off, ASP.NET does not wire Page_Load-style methods by their names.
        ''' Any handlers in the base class have to be attached with Handles or AddHandler to run.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Private Function __BuildControl__control3() As HtmlTitle
            Dim __ctrl As HtmlTitle
            __ctrl = New HtmlTitle()
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Private Function __BuildControl__control4() As HtmlLink
            Dim __ctrl As HtmlLink
            __ctrl = New HtmlLink()
            ' HtmlLink has no Rel property, so rel is written as a raw attribute through
            ' IAttributeAccessor. The same applies to rel and type on the stylesheet links below.
            CType(__ctrl, IAttributeAccessor).SetAttribute("rel", "shortcut icon")
            __ctrl.Href = "../Img/favicon.ico"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Private Function __BuildControl__control5() As HtmlLink
            Dim __ctrl As HtmlLink
            __ctrl = New HtmlLink()
            __ctrl.Href = "../css/EMRStyle.css"
            CType(__ctrl, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "text/css")
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Private Function __BuildControl__control6() As HtmlLink
            Dim __ctrl As HtmlLink
            __ctrl = New HtmlLink()
            __ctrl.Href = "../CSS/EMRPatientRecord.css"
            CType(__ctrl, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "text/css")
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Private Function __BuildControl__control7() As HtmlLink
            Dim __ctrl As HtmlLink
            __ctrl = New HtmlLink()
            __ctrl.Href = "../css/NSStyle.css"
            CType(__ctrl, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "text/css")
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Private Function __BuildControl__control8() As HtmlLink
            Dim __ctrl As HtmlLink
            __ctrl = New HtmlLink()
            __ctrl.Href = "../jqueryui/css/cupertino/jquery-ui-1.10.0.custom.css"
            CType(__ctrl, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Private Function __BuildControl__control2() As HtmlHead
            Dim __ctrl As HtmlHead
            ' A server-side HtmlHead gives the page a Header to work with. The ID "head" is what
            ' its client ID renders as.
            __ctrl = New HtmlHead("head")
            Dim __ctrl1 As HtmlTitle = Me.__BuildControl__control3()
            Dim __ctrl2, __ctrl3, __ctrl4, __ctrl5, __ctrl6 As HtmlLink
            Dim __parser As IParserAccessor = __ctrl
            __parser.AddParsedSubObject(__ctrl1)
            __ctrl2 = Me.__BuildControl__control4()
            __parser.AddParsedSubObject(__ctrl2)
            __ctrl3 = Me.__BuildControl__control5()
            __parser.AddParsedSubObject(__ctrl3)
            __ctrl4 = Me.__BuildControl__control6()
            __parser.AddParsedSubObject(__ctrl4)
            __ctrl5 = Me.__BuildControl__control7()
            __parser.AddParsedSubObject(__ctrl5)
            __ctrl6 = Me.__BuildControl__control8()
            __parser.AddParsedSubObject(__ctrl6)
            ' Copies 7032 characters starting at offset 0 of the string resource. The header
            ' template continues at offset 7032, so the slices follow one another with no gaps.
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(0, 7032, True))
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Private Function __BuildControlscripmanager1() As ScriptManager
            Dim __ctrl As ScriptManager
            __ctrl = New ScriptManager()
            ' Assigning the new control to the inherited field lets the base class code reach it
            ' by name.
            Me.scripmanager1 = __ctrl
            __ctrl.ID = "scripmanager1"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Private Function __BuildControlcmbUsers() As DropDownList
            Dim __ctrl As DropDownList
            __ctrl = New DropDownList()
            Me.cmbUsers = __ctrl
            __ctrl.TemplateControl = Me
            ' The theme's stylesheet skin is applied before the explicit settings below, so
            ' AutoPostBack, ID and TabIndex win over any skin values. No items are added here, so
            ' the list has no items unless code fills it before rendering.
            __ctrl.ApplyStyleSheetSkin(Me)
            ' Choosing a user group posts back straight away. The list sits inside UpdParameter, so the
            ' postback is a partial, asynchronous one rather than a full page reload.
            __ctrl.AutoPostBack = True
            __ctrl.ID = "cmbUsers"
            __ctrl.TabIndex = CType(1, Short)
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Private Function __BuildControl__control11() As HtmlInputCheckBox
            Dim __ctrl As HtmlInputCheckBox
            __ctrl = New HtmlInputCheckBox()
            __ctrl.TemplateControl = Me
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            __ctrl.ID = "chkAll"
            CType(__ctrl, IAttributeAccessor).SetAttribute("onclick", "CheckAll(this);")
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Private Sub __BuildControl__control10(ByVal __ctrl As Control)
            Dim __ctrl1 As HtmlInputCheckBox
            Dim __parser As IParserAccessor = __ctrl
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(7032, 1285, True))
            __ctrl1 = Me.__BuildControl__control11()
            __parser.AddParsedSubObject(__ctrl1)
            __parser.AddParsedSubObject(New LiteralControl("&nbsp;<b>Active</b>" & vbCrLf & "                                        </th>" & vbCrLf & "                                    </tr>" & vbCrLf & "                           </thead>" & vbCrLf & "                           <tbody>" & vbCrLf & "                            "))
        End Sub

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Private Function __BuildControl__control13() As DataBoundLiteralControl
            Dim __ctrl As DataBoundLiteralControl
            ' The constructor arguments are the number of static strings (4) and the number of
            ' data-bound strings (3). They must match the index ranges used by SetStaticString and
            ' SetDataBoundString.
            __ctrl = New DataBoundLiteralControl(4, 3)
            __ctrl.TemplateControl = Me
            __ctrl.SetStaticString(0, vbCrLf & "                               " & vbCrLf & "                                        <tr>" & vbCrLf & "                                            <td style=""width: 3%;text-align:center"">" & vbCrLf & "                                                ")
            __ctrl.SetStaticString(1, vbCrLf & "                                            </td>" & vbCrLf & "                                            <td style=""width: 40%;"" >" & vbCrLf & "                                            <span class=""spnDisplayName"">")
            __ctrl.SetStaticString(2, "</span>" & vbCrLf & "                                            <span class=""spnDashNotes"">")
            __ctrl.SetStaticString(3, "</span>" & vbCrLf & "                                                ")
            AddHandler __ctrl.DataBinding, AddressOf Me.__DataBind__control13
            Return __ctrl
        End Function

        ''' <summary>
        ''' Runs on DataBinding for each row. ItemIndex is zero-based, so adding 1 gives a 1-based
        ''' serial number: the third row, ItemIndex 2, shows "3". The column lookups on DataItem are
        ''' late-bound, so a missing column fails only when that row binds. A DBNull value converts
        ''' to an empty string.
        ''' </summary>
        Public Sub __DataBind__control13(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim Container As RepeaterItem
            Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            ' The cast succeeds only because this literal lives in the ItemTemplate, which makes
            ' its binding container a RepeaterItem. Binding it from the header or footer would
            ' fail here.
            Container = CType(target.BindingContainer, RepeaterItem)
            target.SetDataBoundString(0, Convert.ToString(Container.ItemIndex + 1, CultureInfo.CurrentCulture))
            target.SetDataBoundString(1, Convert.ToString(Container.DataItem("DBC_DISPLAYNAME"), CultureInfo.CurrentCulture))
            target.SetDataBoundString(2, Convert.ToString(Container.DataItem("DBC_DASHBOARDNOTE"), CultureInfo.CurrentCulture))
        End Sub

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Private Function __BuildControl__control14() As HtmlInputHidden
            Dim __ctrl As HtmlInputHidden
            __ctrl = New HtmlInputHidden()
            __ctrl.TemplateControl = Me
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            __ctrl.ID = "hiddbslno"
            AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control14
            Return __ctrl
        End Function

        ''' <summary>
        ''' Copies DB_CODE from the row's data item into the hidden field's value. As with the other
        ''' bindings, DBNull becomes an empty string.
        ''' </summary>
        Public Sub __DataBinding__control14(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim Container As RepeaterItem
            Dim dataBindingExpressionBuilderTarget As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Container = CType(dataBindingExpressionBuilderTarget.BindingContainer, RepeaterItem)
            dataBindingExpressionBuilderTarget.Value = Convert.ToString(Container.DataItem("DB_CODE"), CultureInfo.CurrentCulture)
        End Sub

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Private Function __BuildControl__control16() As ListItem
            Dim __ctrl As ListItem
            __ctrl = New ListItem()
            __ctrl.Value = "CO"
            __ctrl.Text = "Column Chart"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Private Function __BuildControl__control17() As ListItem
            Dim __ctrl As ListItem
            __ctrl = New ListItem()
            __ctrl.Value = "PI"
            __ctrl.Text = "Pie Chart"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Private Function __BuildControl__control18() As ListItem
            Dim __ctrl As ListItem
            __ctrl = New ListItem()
            __ctrl.Value = "DO"
            __ctrl.Text = "Doughnut Chart"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Private Function __BuildControl__control15() As HtmlSelect
            Dim __ctrl As HtmlSelect
            __ctrl = New HtmlSelect()
            __ctrl.TemplateControl = Me
            __ctrl.ID = "cmbType"
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "width:72%;")
            Dim __ctrl1 As ListItem = Me.__BuildControl__control16()
            Dim __ctrl2, __ctrl3 As ListItem
            Dim __parser As IParserAccessor = __ctrl
            ' The order in which options are added is the order they appear in the list, and the
            ' first one added becomes the default selection.
            __parser.AddParsedSubObject(__ctrl1)
            __ctrl2 = Me.__BuildControl__control17()
            __parser.AddParsedSubObject(__ctrl2)
            __ctrl3 = Me.__BuildControl__control18()
            __parser.AddParsedSubObject(__ctrl3)
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Private Function __BuildControl__control20() As ListItem
            Dim __ctrl As ListItem
            __ctrl = New ListItem()
            __ctrl.Value = "2D"
            __ctrl.Text = "2D"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Private Function __BuildControl__control21() As ListItem
            Dim __ctrl As ListItem
            __ctrl = New ListItem()
            __ctrl.Value = "3D"
            __ctrl.Text = "3D"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Private Function __BuildControl__control19() As HtmlSelect
            Dim __ctrl As HtmlSelect
            __ctrl = New HtmlSelect()
            __ctrl.TemplateControl = Me
            __ctrl.ID = "cmbDimension"
            Dim __ctrl1 As ListItem = Me.__BuildControl__control20()
            Dim __ctrl2 As ListItem
            Dim __parser As IParserAccessor = __ctrl
            __parser.AddParsedSubObject(__ctrl1)
            __ctrl2 = Me.__BuildControl__control21()
            __parser.AddParsedSubObject(__ctrl2)
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Private Function __BuildControl__control22() As HtmlInputText
            Dim __ctrl As HtmlInputText
            __ctrl = New HtmlInputText()
            __ctrl.TemplateControl = Me
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "text")
            __ctrl.ID = "txtOrder"
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "width: 90%;text-align:center;")
            AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control22
            Return __ctrl
        End Function

        ''' <summary>
        ''' Binds DISPLAYORDER into the box's value. With CurrentCulture, a non-integer number would
        ''' show the culture's decimal separator.
        ''' </summary>
        Public Sub __DataBinding__control22(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim Container As RepeaterItem
            Dim dataBindingExpressionBuilderTarget As HtmlInputText = CType(sender, HtmlInputText)
            Container = CType(dataBindingExpressionBuilderTarget.BindingContainer, RepeaterItem)
            dataBindingExpressionBuilderTarget.Value = Convert.ToString(Container.DataItem("DISPLAYORDER"), CultureInfo.CurrentCulture)
        End Sub

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Private Function __BuildControl__control23() As HtmlInputCheckBox
            Dim __ctrl As HtmlInputCheckBox
            __ctrl = New HtmlInputCheckBox()
            __ctrl.TemplateControl = Me
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            CType(__ctrl, IAttributeAccessor).SetAttribute("class", "chkclass")
            __ctrl.ID = "chkActive"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Private Sub __BuildControl__control12(ByVal __ctrl As Control)
            Dim __ctrl1 As DataBoundLiteralControl = Me.__BuildControl__control13()
            Dim __ctrl2 As HtmlInputHidden
            Dim __ctrl3, __ctrl4 As HtmlSelect
            Dim __ctrl5 As HtmlInputText
            Dim __ctrl6 As HtmlInputCheckBox
            Dim __parser As IParserAccessor = __ctrl
            __parser.AddParsedSubObject(__ctrl1)
            __ctrl2 = Me.__BuildControl__control14()
            __parser.AddParsedSubObject(__ctrl2)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            </td>" & vbCrLf & "                                            <td style=""width: 22%;"">" & vbCrLf & "                                                "))
            __ctrl3 = Me.__BuildControl__control15()
            __parser.AddParsedSubObject(__ctrl3)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            </td>" & vbCrLf & "                                            <td style=""width:14%;"">" & vbCrLf & "                                                "))
            __ctrl4 = Me.__BuildControl__control19()
            __parser.AddParsedSubObject(__ctrl4)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            </td>" & vbCrLf & "                                            <td style=""width:10%; text-align:center"">" & vbCrLf & "                                                "))
            __ctrl5 = Me.__BuildControl__control22()
            __parser.AddParsedSubObject(__ctrl5)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            </td>" & vbCrLf & "                                            <td style=""width :10%; text-align:center"">" & vbCrLf & "                                                "))
            __ctrl6 = Me.__BuildControl__control23()
            __parser.AddParsedSubObject(__ctrl6)
            ' Closes the row's last cell and the tr that the bound literal's first static string
            ' opened. Header and item markup only balance when this close is present.
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            </td>" & vbCrLf & "                                        </tr>" & vbCrLf & "                                    " & vbCrLf & "                             " & vbCrLf & "                            "))
        End Sub

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Private Sub __BuildControl__control24(ByVal __ctrl As Control)
            Dim __parser As IParserAccessor = __ctrl
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </tbody>" & vbCrLf & "                            </table>" & vbCrLf & "                            "))
        End Sub

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Private Function __BuildControlRptDasboard() As Repeater
            Dim __ctrl As Repeater
            __ctrl = New Repeater()
            Me.RptDasboard = __ctrl
            ' CompiledTemplateBuilder wraps each build method, so every instantiation adds a fresh
            ' set of child controls to the RepeaterItem it receives.
            __ctrl.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control10))
            __ctrl.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control12))
            __ctrl.FooterTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control24))
            __ctrl.ID = "RptDasboard"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Private Function __BuildControldivDash() As HtmlGenericControl
            Dim __ctrl As HtmlGenericControl
            __ctrl = New HtmlGenericControl("div")
            Me.divDash = __ctrl
            __ctrl.TemplateControl = Me
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "width: 100%;display:none;  color: Black;margin-top:1px")
            __ctrl.ID = "divDash"
            CType(__ctrl, IAttributeAccessor).SetAttribute("class", "LGBorder")
            Dim __ctrl1 As Repeater
            Dim __parser As IParserAccessor = __ctrl
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "               " & vbCrLf & "                     " & vbCrLf & "                       <div style=""width: 100%;padding:0px;color: Black;"">" & vbCrLf & "                      "))
            __ctrl1 = Me.__BuildControlRptDasboard()
            __parser.AddParsedSubObject(__ctrl1)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "              </div>" & vbCrLf & "                "))
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Private Function __BuildControlbtnReset() As HtmlInputButton
            Dim __ctrl As HtmlInputButton
            __ctrl = New HtmlInputButton()
            Me.btnReset = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.ID = "btnReset"
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "button")
            CType(__ctrl, IAttributeAccessor).SetAttribute("accesskey", "o")
            CType(__ctrl, IAttributeAccessor).SetAttribute("class", "NewButton")
            __ctrl.Value = " Reset to Default  "
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", vbCrLf & "                        height: 30px; display :none; ")
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Private Function __BuildControlbtnSave() As HtmlInputButton
            Dim __ctrl As HtmlInputButton
            __ctrl = New HtmlInputButton()
            Me.btnSave = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.ID = "btnSave"
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "button")
            CType(__ctrl, IAttributeAccessor).SetAttribute("accesskey", "s")
            CType(__ctrl, IAttributeAccessor).SetAttribute("class", "NewButton")
            __ctrl.Value = " Save[Alt+S]  "
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", vbCrLf & "                        height: 30px; width: 100px;")
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Private Function __BuildControlbtnClose() As HtmlInputButton
            Dim __ctrl As HtmlInputButton
            __ctrl = New HtmlInputButton()
            Me.btnClose = __ctrl
            __ctrl.TemplateControl = Me
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "button")
            __ctrl.ID = "btnClose"
            CType(__ctrl, IAttributeAccessor).SetAttribute("accesskey", "o")
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", vbCrLf & "                        height: 30px;  margin-right:17px; width: 100px;")
            __ctrl.Value = "Close [Alt+O]"
            CType(__ctrl, IAttributeAccessor).SetAttribute("class", "NewButton")
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Private Sub __BuildControl__control9(ByVal __ctrl As Control)
            Dim __ctrl1 As DropDownList
            Dim __ctrl2 As HtmlGenericControl
            Dim __ctrl3, __ctrl4, __ctrl5 As HtmlInputButton
            Dim __parser As IParserAccessor = __ctrl
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(8317, 1344, True))
            __ctrl1 = Me.__BuildControlcmbUsers()
            __parser.AddParsedSubObject(__ctrl1)
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(9661, 514, True))
            __ctrl2 = Me.__BuildControldivDash()
            __parser.AddParsedSubObject(__ctrl2)
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(10175, 400, True))
            __ctrl3 = Me.__BuildControlbtnReset()
            __parser.AddParsedSubObject(__ctrl3)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                    " & vbCrLf & "                     " & vbCrLf & "                  "))
            __ctrl4 = Me.__BuildControlbtnSave()
            __parser.AddParsedSubObject(__ctrl4)
            __parser.AddParsedSubObject(New LiteralControl(" " & vbCrLf & "                    " & vbCrLf & "                                                     "))
            __ctrl5 = Me.__BuildControlbtnClose()
            __parser.AddParsedSubObject(__ctrl5)
            ' Closes the table cell, row, table and two divs opened inside the resource slices
            ' above. Moving a control out of this template would leave those tags unbalanced.
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        </td>    " & vbCrLf & "                        </tr>     " & vbCrLf & "                        </table>" & vbCrLf & "                            </div>" & vbCrLf & "                </div>" & vbCrLf & "            "))
        End Sub

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Private Function __BuildControl__control26() As AsyncPostBackTrigger
            Dim __ctrl As AsyncPostBackTrigger
            __ctrl = New AsyncPostBackTrigger()
            __ctrl.ControlID = "btnSave"
            __ctrl.EventName = "ServerClick"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Private Function __BuildControl__control27() As AsyncPostBackTrigger
            Dim __ctrl As AsyncPostBackTrigger
            __ctrl = New AsyncPostBackTrigger()
            __ctrl.ControlID = "btnReset"
            __ctrl.EventName = "ServerClick"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Private Sub __BuildControl__control25(ByVal __ctrl As UpdatePanelTriggerCollection)
            Dim __ctrl1 As AsyncPostBackTrigger = Me.__BuildControl__control26()
            __ctrl.Add(__ctrl1)
            Dim __ctrl2 As AsyncPostBackTrigger = Me.__BuildControl__control27()
            __ctrl.Add(__ctrl2)
        End Sub

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Private Function __BuildControlUpdParameter() As UpdatePanel
            Dim __ctrl As UpdatePanel
            __ctrl = New UpdatePanel()
            Me.UpdParameter = __ctrl
            __ctrl.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control9))
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "width: 100% !important;padding:0px;margin-top:0px !important")
            __ctrl.ID = "UpdParameter"
            ' Triggers are attached while the panel is built, before it enters the page, so they
            ' are in place when the panel registers with the ScriptManager.
            Me.__BuildControl__control25(__ctrl.Triggers)
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Private Function __BuildControlform1() As HtmlForm
            Dim __ctrl As HtmlForm
            __ctrl = New HtmlForm()
            Me.form1 = __ctrl
            __ctrl.ID = "form1"
            Dim __ctrl1 As ScriptManager
            Dim __ctrl2 As UpdatePanel
            Dim __parser As IParserAccessor = __ctrl
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "     "))
            __ctrl1 = Me.__BuildControlscripmanager1()
            __parser.AddParsedSubObject(__ctrl1)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        " & vbCrLf & "    <div id=""SummaryDiv"" style=""width: 100% !important; padding: 1px !important;box-sizing:border-box;margin-top:36px"">" & vbCrLf & "        "))
            __ctrl2 = Me.__BuildControlUpdParameter()
            __parser.AddParsedSubObject(__ctrl2)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "         </div>    " & vbCrLf & "    "))
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Private Sub __BuildControlTree(ByVal __ctrl As laundry_usergroupwisedashboardsettings_aspx)
            ' Culture is set before any control exists. The Convert.ToString(...,
            ' CultureInfo.CurrentCulture) calls in the row bindings therefore format with the
            ' culture chosen here.
            Me.InitializeCulture()
            Dim __ctrl1 As HtmlHead
            Dim __ctrl2 As HtmlForm
            Dim __parser As IParserAccessor = __ctrl
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
            __ctrl1 = Me.__BuildControl__control2()
            __parser.AddParsedSubObject(__ctrl1)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<body>" & vbCrLf & "    "))
            __ctrl2 = Me.__BuildControlform1()
            __parser.AddParsedSubObject(__ctrl2)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf))
        End Sub

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(__stringResource, 0)
            Me.__BuildControlTree(Me)
            Me.AddWrappedFileDependencies(__fileDependencies)
            ' Turns on request validation for this request. The Form, QueryString and Cookies
            ' collections are checked when they are first read afterwards, rather than at this
            ' point.
            Me.Request.ValidateInput()
        End Sub

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Overrides Function GetTypeHashCode() As Integer
            Return -91378693
        End Function

        <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
