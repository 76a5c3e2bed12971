' Lists letters of credit for a help-desk user control. On the first request, LoadOngoingTasks
' runs a stored procedure filtered by the session account, LCStatus and IsImport, then binds the
' result to uxLCTaskGrid. It also keeps the result table in ViewState so paging can rebind without
' querying again. Selecting a row stores the number in that row's second cell as SystemId. Callers
' must set LCStatus and IsImport before Load, because LoadOngoingTasks reads them.
Imports System.Data
Imports System
Imports System.Web
Imports AdDataAccessComponent
Imports System.Web.UI.WebControls

Partial Class UserControls_TradeFinanceGrid
    Inherits System.Web.UI.UserControl

    ''' <summary>
    ''' These backing fields are plain members, not ViewState entries, so their values last only for
    ''' the current request.
    ''' </summary>
    Private _lcStatus As String
    Private _systemId As Integer
    Private _isImport As Boolean

#Region "Properties"

    ''' <summary>
    ''' Letter of credit status used to filter the trade finance grid
    ''' </summary>
    Public Property LCStatus() As String
        Get
            Return _lcStatus
        End Get
        Set(ByVal value As String)
            _lcStatus = value
        End Set
    End Property


    ''' <summary>
    ''' Indicates whether import letters of credit are listed in the trade finance grid
    ''' </summary>
    Public Property IsImport() As Boolean
        Get
            Return _isImport
        End Get
        Set(ByVal value As Boolean)
            _isImport = value
        End Set
    End Property

    ''' <summary>
    ''' This property is used for storing selected letter of credit unique ID
    ''' </summary>
    Public Property SystemId() As Integer
        Get
            Return _systemId
        End Get
        Set(ByVal value As Integer)
            _systemId = value
        End Set
    End Property


#End Region

#Region "Page Load"
    ''' <summary>
    ''' Page load event handler
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' Postbacks skip the query; the grid and its cached table are restored from ViewState
            ' instead.
            If Not Page.IsPostBack Then
                LoadOngoingTasks()
            End If
        Catch ex As Exception
            ' Any load or query error is shown to the user through the message box rather than
            ' rethrown.
            Pelravia.UserControls.MessageBox.Show(ex.Message)
        End Try
    End Sub

#End Region

#Region "Data Binding"

    ''' <summary>
    ''' This procedure binds grid with data.
    ''' </summary>
    Public Sub LoadOngoingTasks()
        Dim ds As DataSet
        Dim opt As New AdDataAccessOptions()
        Dim paramList As New Dictionary(Of String, Object)

        opt.StoredProcedureName = "pr_hd_lc_GetLcList"
        opt.StoredProcedureParamList = paramList

        ' The account comes from session state, so the query depends on the session being
        ' populated before this control loads.
        paramList.Add("@AccountId", Session("HelpDesk_AccountId"))
        paramList.Add("@LCStatus", LCStatus)
        paramList.Add("@isImport", IsImport)
        opt.ConnectionInfo = New AdConnectionInfo(Pelravia.Bank.SessionHelper.BranchConnectionStringName)
        ds = AdDataAccessComponent.Execute(opt)


        uxLCTaskGrid.DataSource = ds
        uxLCTaskGrid.DataBind()

        ' The cached DataTable lets PageIndexChanging rebind on postback without another
        ' stored-procedure call.
        ViewState.Add("SearchDataTable", ds.Tables(0))

    End Sub

    ''' <summary>
    ''' Support paging in gridview 
    ''' </summary>
    Protected Sub uxLCTaskGrid_PageIndexChanging(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewPageEventArgs) Handles uxLCTaskGrid.PageIndexChanging
        uxLCTaskGrid.PageIndex = e.NewPageIndex
        ' Rebinding uses the first-load table, so LCStatus and IsImport need not be set again on
        ' postback.
        uxLCTaskGrid.DataSource = ViewState("SearchDataTable")
        uxLCTaskGrid.DataBind()
    End Sub

    Protected Sub uxLCTaskGrid_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles uxLCTaskGrid.SelectedIndexChanged
        Dim row As GridViewRow = uxLCTaskGrid.Rows(uxLCTaskGrid.SelectedIndex)
        ' Cell index 1 must hold the numeric ID; CInt throws if the text isn't a number.
        SystemId = CInt(row.Cells(1).Text)

        row = Nothing
    End Sub

    Protected Sub uxLCTaskGrid_SelectedIndexChanging(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewSelectEventArgs) Handles uxLCTaskGrid.SelectedIndexChanging
        ' This handler runs before SelectedIndexChanged and reads the same cell, so SystemId is
        ' already set before the selection is committed.
        SystemId = CInt(uxLCTaskGrid.Rows(e.NewSelectedIndex).Cells(1).Text)

    End Sub


#End Region



End Class
