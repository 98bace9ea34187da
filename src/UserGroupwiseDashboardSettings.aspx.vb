' Lets a user pick an active user group and choose which "LD" dashboards it gets, with the graph
' type, dimension and display order of each. On first load, LoadUsers fills the group list and
' LoadDashboardMaster binds one repeater row per master dashboard. Picking a group calls
' FillDashBoard, which ticks and fills the rows already saved for it. btnSave sends only the
' ticked rows. ViewState "AddType" is shared by these methods: "A" sends the save as "Add" and "E"
' sends it as "Edit".
Imports Cylaza.Sysatro.CAS.Domain
Imports System.Data
Imports Cylaza.Sysatro.CAS.Core
Imports System.Web
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Partial Class Laundry_UserGroupwiseDashboardSettings
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Shared helper used for the session check, client-side scripts and error logging.
    ''' </summary>
    Dim _genFun As GenFunction = New GenFunction
#Region " DECLARATIONS "

#Region "Variables"

#End Region

#Region "Constants"

#End Region

#End Region
#Region " PAGE METHODS "

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The session is checked on every request, postbacks included, before anything is bound.
        _genFun.CheckSession()
        If Not IsPostBack Then
            LoadUsers()
            LoadDashboardMaster()
        End If
    End Sub

    Private Sub LoadUsers()
        '#FIX#193 RETRIVE ONLY ACTIVE GROUPS
        Dim _criteriaGroups As Criteria = New Criteria()
        ' Only groups with Active = "Y" are listed.
        _criteriaGroups.Add("Active", "=", ("Y"), "")
        Dim _objUBLL As UserGroupBLL = New UserGroupBLL()
        Dim dtGrp As DataTable = _objUBLL.RetrieveAsDt(_criteriaGroups)
        cmbUsers.DataSource = New DataView(dtGrp, "", "GroupName", DataViewRowState.CurrentRows)
        cmbUsers.DataTextField = "GroupName"
        cmbUsers.DataValueField = "GroupCode"
        cmbUsers.DataBind()
        ' The placeholder's value 0 becomes the string "0", which btnSave_ServerClick treats as
        ' "no group chosen".
        cmbUsers.Items.Insert(0, New ListItem("--Select--", 0))

    End Sub

    Private Sub LoadDashboardMaster()
        Dim clsLabBLL As LabResultBLL = New LabResultBLL
        ' Reads the master list for module "LD" that defines the repeater rows.
        Dim dtDasbSource As DataTable = clsLabBLL.GetDashboardMaster("LD")
        If IsNothing(dtDasbSource) = False Then
            If dtDasbSource.Rows.Count > 0 Then
                RptDasboard.DataSource = dtDasbSource
                RptDasboard.DataBind()
                ' Repeater item i was bound from row i, so the same index gives each row's default
                ' GRAPHTYPE and GRAPHDIMENSION for its two selects.
                For i As Integer = 0 To dtDasbSource.Rows.Count - 1
                    With RptDasboard
                        With CType(.Items(i).FindControl("cmbType"), HtmlSelect)
                            .Value = dtDasbSource.Rows(i).Item("GRAPHTYPE")
                        End With
                        With CType(.Items(i).FindControl("cmbDimension"), HtmlSelect)
                            .Value = dtDasbSource.Rows(i).Item("GRAPHDIMENSION")
                        End With
                    End With
                Next
            End If
        End If
        ' Set on every call, so any rebind from the master returns the page to Add mode until
        ' FillDashBoard finds saved settings.
        ViewState.Item("AddType") = "A"
    End Sub

    Protected Sub btnSave_ServerClick(sender As Object, e As System.EventArgs) Handles btnSave.ServerClick
        Try
            ' Text returns the selected value, so this is true while the "--Select--" item with
            ' value "0" is selected.
            If cmbUsers.Text = 0 Then
                _genFun.RunScript(Me, "ShowError('Warning','Select a User Group')", True)
                cmbUsers.Focus()
                ' Each exit path runs this script to remove the disabled attribute from btnSave on
                ' the client.
                _genFun.RunScript("$('#btnSave').removeAttr('disabled');", True, False)
                Exit Sub
            End If

            Dim usrGrpCode As String = cmbUsers.SelectedValue
            Dim objDashList As New List(Of DasboardRightsDto)
            Dim oDashBRights As DasboardRightsDto
            Dim chkSelect As HtmlInputCheckBox

            For iItem As Integer = 0 To RptDasboard.Items.Count - 1
                chkSelect = CType(RptDasboard.Items(iItem).FindControl("chkActive"), HtmlInputCheckBox)
                oDashBRights = New DasboardRightsDto
                oDashBRights.GrpKey = cmbUsers.SelectedValue
                ' Unticked rows are left out, so the saved list holds only ticked dashboards. If
                ' nothing is ticked, an empty list is passed on.
                If chkSelect.Checked = True Then
                    oDashBRights.DSlno = CInt(CType(RptDasboard.Items(iItem).FindControl("hiddbslno"), HtmlInputHidden).Value)
                    ' An empty or non-numeric order makes CInt throw. The catch below logs it and
                    ' tells the user that nothing was saved.
                    oDashBRights.DispOrder = CInt(CType(RptDasboard.Items(iItem).FindControl("txtOrder"), HtmlInputText).Value)
                    oDashBRights.GrpType = CType(RptDasboard.Items(iItem).FindControl("cmbType"), HtmlSelect).Value
                    oDashBRights.GrpDimension = CType(RptDasboard.Items(iItem).FindControl("cmbDimension"), HtmlSelect).Value
                    objDashList.Add(oDashBRights)
                End If
            Next
            Dim oResult As Object
            ' Picks "Add" or "Edit", based on whether FillDashBoard found saved settings for the
            ' group.
            If ViewState.Item("AddType") = "A" Then
                oResult = New LabResultBLL().SaveDashboardRights(objDashList, "Add", "LD", usrGrpCode)
                If TypeOf (oResult) Is Boolean Then
                    If CBool(oResult) = True Then
                        _genFun.RunScript(Me, "ShowError('Info','Data Saved Successfully')", False)
                        ' Reloading after an Add ticks the rows just saved and sets AddType to
                        ' "E", so the next save goes through Edit.
                        FillDashBoard(cmbUsers.SelectedValue, "LD")
                        _genFun.RunScript("$('#btnSave').removeAttr('disabled');", True, False)
                    Else
                        _genFun.RunScript(Me, "ShowError('Error','Unable To Save')", False)
                        _genFun.RunScript("$('#btnSave').removeAttr('disabled');", True, False)
                    End If
                End If
            Else
                oResult = New LabResultBLL().SaveDashboardRights(objDashList, "Edit", "LD", usrGrpCode)
                If TypeOf (oResult) Is Boolean Then
                    If CBool(oResult) = True Then
                        _genFun.RunScript(Me, "ShowError('Info','Data Saved Successfully')", False)
                        _genFun.RunScript("$('#btnSave').removeAttr('disabled');", True, False)
                    Else
                        _genFun.RunScript(Me, "ShowError('Error','Unable To Save')", False)
                        _genFun.RunScript("$('#btnSave').removeAttr('disabled');", True, False)
                    End If
                End If
            End If
        Catch ex As Exception
            ' Logs the method name, the message and the request URL before telling the user the
            ' save failed.
            _genFun.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod.Name + " , Exception: " + ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
            _genFun.RunScript(Me, "ShowError('Error','Unable To Save')", False)
            _genFun.RunScript("$('#btnSave').removeAttr('disabled');", True, False)
        End Try
    End Sub

    Protected Sub cmbUsers_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cmbUsers.SelectedIndexChanged
        ' Index 0 is the placeholder, so only a real group loads its settings and shows the
        ' dashboard panel and the reset button.
        If (cmbUsers.SelectedIndex > 0) Then
            FillDashBoard(cmbUsers.SelectedValue, "LD")
            btnReset.Style.Remove("display")
            divDash.Style.Remove("display")
        Else
            _genFun.RunScript(Me, "ShowError('Warning','Please Select a Valid User Group')", False)
            divDash.Style.Add("display", "none")
            btnReset.Style.Add("display", "none")
            cmbUsers.Focus()
        End If

    End Sub

    Private Sub FillDashBoard(ByVal UserGrp As String, ByVal CModule As String)
        divDash.Style.Remove("display")

        Dim clsLabBLL As LabResultBLL = New LabResultBLL
        ' Returns the saved rows for this group and module, matched to the repeater by DB_CODE.
        Dim dtDasbSource As DataTable = clsLabBLL.GetDashboardSettings(UserGrp, CModule)
        If IsNothing(dtDasbSource) = False Then
            If dtDasbSource.Rows.Count > 0 Then
                ' Rebinds from the master first, so the saved values are laid over fresh defaults
                ' rather than over the previous group's choices.
                LoadDashboardMaster()
                Dim slNo As String
                For iItem As Integer = 0 To RptDasboard.Items.Count - 1
                    With RptDasboard
                        ' Each repeater row is compared with every saved row. For example, a row
                        ' whose hidden id is "3" and a saved row with DB_CODE 3 and DISPLAYORDER 2
                        ' give a ticked row with order 2.
                        For iRow As Integer = 0 To dtDasbSource.Rows.Count - 1
                            slNo = CType(.Items(iItem).FindControl("hiddbslno"), HtmlInputHidden).Value
                            If CInt(slNo) = CInt(dtDasbSource.Rows(iRow).Item("DB_CODE")) Then
                                CType(.Items(iItem).FindControl("cmbType"), HtmlSelect).Value = dtDasbSource.Rows(iRow).Item("GRAPHTYPE")

                                CType(.Items(iItem).FindControl("cmbDimension"), HtmlSelect).Value = dtDasbSource.Rows(iRow).Item("GRAPHDIMENSION")

                                CType(.Items(iItem).FindControl("chkActive"), HtmlInputCheckBox).Checked = True

                                CType(.Items(iItem).FindControl("txtOrder"), HtmlInputText).Value = dtDasbSource.Rows(iRow).Item("DISPLAYORDER")
                            End If
                        Next iRow
                    End With
                Next iItem
                ' Set only after the rows are filled, because LoadDashboardMaster above reset it
                ' to "A".
                ViewState.Item("AddType") = "E"
            Else
                ' With no saved rows the master defaults are shown and AddType stays "A". A
                ' Nothing result leaves the repeater and mode unchanged.
                LoadDashboardMaster()
            End If
        End If
    End Sub

    Protected Sub btnReset_ServerClick(sender As Object, e As System.EventArgs) Handles btnReset.ServerClick
        LoadDashboardMaster()
        ' This must follow LoadDashboardMaster, which sets "A". In this order, a save after a
        ' reset is sent as "Edit".
        ViewState.Item("AddType") = "E"
    End Sub

#End Region


End Class
