Imports System.Web.UI

Imports System.Web.UI.WebControls
Imports MySql.Data.MySqlClient
Imports System.Globalization
Imports ClsWebInventory
Imports POSMySQL.POSControl
Imports System.Text
Imports POSInventoryPOROModule
Imports pRoMiSeLanguage
Partial Class _Default
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Database helper for the whole request. Page_Load takes objCnn from its EstablishConnection,
    ''' and SetURLNotApprove and SetURLOtherInventory run their document lookups through its List
    ''' method on that same connection.
    ''' </summary>
    Dim objDB As New CDBUtil
    ''' <summary>
    ''' Page_Load replaces this with the connection from objDB.EstablishConnection. For a request
    ''' that is not authenticated it stays this new, unused instance, and Page_Unload closes
    ''' whatever instance is held here.
    ''' </summary>
    Dim objCnn As New MySqlConnection
    ''' <summary>
    ''' Dates in the three alert tables are formatted with the invariant culture. The "/" in the
    ''' dd/MM/yyyy pattern then stays a slash on any server culture instead of becoming a local date
    ''' separator.
    ''' </summary>
    Dim InvC As CultureInfo = CultureInfo.InvariantCulture
    ''' <summary>
    ''' These four defaults only survive on requests that are not authenticated, where nothing reads
    ''' them. On an authenticated request each one is overwritten from the query string, or the
    ''' redirect to logout.aspx ends the response first.
    ''' </summary>
    Dim InvId As Integer = 1
    Dim langID As Integer = 1
    Dim staffID As Integer = 2
    Dim staffRoleID As Integer = 2
    ''' <summary>
    ''' Reused by SetLanguage for two separate lookups. The second call replaces the list, so only
    ''' the header-label lookup remains in it afterwards.
    ''' </summary>
    Dim ListLangData As New List(Of Language_Data)
    ''' <summary>
    ''' Query-string tail appended to every generated link so that each target page receives the
    ''' same language, staff, role and inventory context. It starts with "&amp;" because each base
    ''' URL it follows already carries a "?" part.
    ''' </summary>
    Dim pms_url As String = ""
    ''' <summary>
    ''' Created in Page_Load for the current staff, inventory and language. All three Search methods
    ''' read their alert lists through it, so it must be built before they run.
    ''' </summary>
    Dim objInv As POSInventoryPOROModule.POSInventoryPOROModule
    ''' <summary>
    ''' Site settings read once per load. HasTemplateFeature and HasPrefinishFeature decide whether
    ''' some dashboard icons appear, and ReceiveFromPage picks which receive page SetURLNotApprove
    ''' links to.
    ''' </summary>
    Dim ReceiveSetting As New PropertyValue_Data

    ''' <summary>
    ''' Runs the whole dashboard only for authenticated users. It validates the three numeric
    ''' context values, loads permissions, settings and document-type lists, sets the label texts,
    ''' builds the permission icon panel on the first request, and then fills the three alert panels
    ''' on every load.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If User.Identity.IsAuthenticated = True Then
            ' The connection is opened before any other step because every helper call below
            ' receives objCnn.
            objCnn = objDB.EstablishConnection

            ' Both operands of And are evaluated. IsNumeric returns False for a missing value, so
            ' a missing LangID, StaffID or StaffRoleID and a non-numeric one both take the
            ' redirect branch.
            If Request.QueryString("LangID") IsNot Nothing And IsNumeric(Request.QueryString("LangID")) Then
                langID = Request.QueryString("LangID")
            Else
                ' Response.Redirect with only a URL ends the current response. None of the loading
                ' below runs for a request missing any of the three values.
                Response.Redirect("logout.aspx")
            End If
            If Request.QueryString("StaffID") IsNot Nothing And IsNumeric(Request.QueryString("StaffID")) Then
                staffID = Request.QueryString("StaffID")
            Else
                Response.Redirect("logout.aspx")
            End If
            If Request.QueryString("StaffRoleID") IsNot Nothing And IsNumeric(Request.QueryString("StaffRoleID")) Then
                staffRoleID = Request.QueryString("StaffRoleID")
            Else
                Response.Redirect("logout.aspx")
            End If

            ' InvenID is copied as raw text, unlike the three validated values. With LangID=1,
            ' StaffID=5, StaffRoleID=2 and InvenID=3 the tail becomes
            ' "&LangID=1&StaffID=5&StaffRoleID=2&InvenID=3".
            pms_url = "&LangID=" & langID & "&StaffID=" & staffID & "&StaffRoleID=" & staffRoleID & "&InvenID=" & Request.QueryString("InvenID")
            ' InvenID is not checked like the other values. CInt turns a missing value into 0 and
            ' throws on non-numeric text, which would stop the page here.
            InvId = CInt(Request.QueryString("InvenID"))

            'For get All Inventory List
            Dim strTagSearchInventoryHasTagID As String = ""
            Dim InventoryList As New List(Of Shop_Data)
            Shops.InventoryDefault(objDB, objCnn, staffRoleID, InventoryList, strTagSearchInventoryHasTagID)

            Dim PermissionListFile As List(Of PermissionGroup_Data)
            ' Each load builds a new module instance bound to this connection and to the staff,
            ' inventory and language just read.
            objInv = New POSInventoryPOROModule.POSInventoryPOROModule(objDB, objCnn, staffID, InvId, langID)
            ReceiveSetting = Shops.GetPropertyValue(objDB, objCnn)
            ' Both clear calls run for the current staff on every authenticated load, including
            ' postbacks. They run before any icon or alert link is produced.
            Shops.ClearCurrentStaffAccessDocument(objDB, objCnn, staffID)
            Shops.ClearCurrentStaffAccessDocumentBatch(objDB, objCnn, staffID)

            Dim OnlyRequestDocumentData As New List(Of DocumentTypeFromTransferGroup_Data)
            Dim OnlyTransferDocumentData As New List(Of DocumentTypeFromTransferGroup_Data)
            Dim PurchaseTypeDocumentData As New List(Of DocumentTypeFromTransferGroup_Data)
            Dim PermissonObjectData As New List(Of DocumentTypeFromTransferGroup_Data)
            Dim PermissonObjectID As String = ""
            ' Fills four lists in one call. The icon cases below read OnlyRequestDocumentData,
            ' PurchaseTypeDocumentData and OnlyTransferDocumentData by a shared position, so entry
            ' n of one list is paired with entry n of another in the same link.
            objInv.TransferGroup_ListAllTransferGroupDocument(OnlyRequestDocumentData, PermissonObjectData, PurchaseTypeDocumentData, OnlyTransferDocumentData, PermissonObjectID)

            ' Permission groups for this role and language. Each group's PermissionItem list
            ' decides which icons the panel shows.
            PermissionListFile = Permission.PermissionItemData(objDB, objCnn, staffRoleID, langID)
            ' Must run before the three Search calls at the end of this method. Their table
            ' headers are copied from the lh label texts that SetLanguage sets.
            SetLanguage()

            ' The icon panel is built only on the initial request. The alert panels below are
            ' rebuilt on every load.
            If Not Me.Page.IsPostBack Then
                Dim strPermissionItemText As String = ""

                Dim j As Integer = 0
                Dim i As Integer = 0
                Dim k As Integer = 0
                '======Prepare Document========
                Dim i2 As Integer = 0
                '==============================

                Dim i3 As Integer = 0
                Dim text As String = ""
                Dim sb = New StringBuilder

                ' With no groups, or only groups without items, sb stays empty and cpanel is set
                ' to an empty string.
                If PermissionListFile.Count > 0 Then
                    For j = 0 To PermissionListFile.Count - 1
                        ' A group with no items emits nothing, not even its title table.
                        If PermissionListFile(j).PermissionItem.Count > 0 Then
                            sb.Append("<table style=""width:100%;"">")
                            sb.Append("<tr>")
                            sb.Append("<td>")
                            sb.Append("<span><b>" & PermissionListFile(j).PermissionGroupName & "</span></b></a>")
                            sb.Append("</td>")
                            sb.Append("</tr>")
                            sb.Append("</table>")
                            sb.Append("<table class=""adminform"">")
                            sb.Append("<tr>")
                            sb.Append("<td>")
                            ' Each item is rendered as one icon, as several icons (one per
                            ' document type), or as nothing, depending on the Select Case below.
                            For k = 0 To PermissionListFile(j).PermissionItem.Count - 1
                                strPermissionItemText = ""
                                ' Every item outside group 24 opens in a new window, and in group
                                ' 24 only item 15097 does. For example, group 5 item 15001 gets
                                ' target="_blank", while group 24 item 15001 opens in the same
                                ' window.
                                If PermissionListFile(j).PermissionGroupID <> 24 Or PermissionListFile(j).PermissionItem(k).PermissionItemID = 15097 Then
                                    strPermissionItemText = "target=""_blank"""
                                End If

                                ' Item ids listed here get special link parameters or a feature
                                ' check. Any other id falls to Case Else and gets one plain icon
                                ' linking to its URL plus pms_url.
                                Select Case PermissionListFile(j).PermissionItem(k).PermissionItemID
                                    ' A single icon whose link always carries DocumentTypeID=6 and
                                    ' RequestDocumentTypeID=6, whatever the document-type lists
                                    ' contain.
                                    Case 15130
                                        sb.Append("<div style=""float: left;"">")
                                        sb.Append("<div class=""icon"">")
                                        sb.Append("<a href=""" & PermissionListFile(j).PermissionItem(k).PermissionItemURL & pms_url & "&DocumentTypeID=6&RequestDocumentTypeID=6"" " & strPermissionItemText & ">")
                                        sb.Append("<img src=""images/icon/" & PermissionListFile(j).PermissionItem(k).PermissionItemID & ".png"" alt=""" & PermissionListFile(j).PermissionItem(k).PermissionItemName & """>")
                                        sb.Append("<span>" & PermissionListFile(j).PermissionItem(k).PermissionItemName & "</span></a>")
                                        sb.Append("</div>")
                                        sb.Append("</div>")
                                    Case 15047
                                        ' One icon per purchase document type. Each link pairs
                                        ' that type with the request type at the same index, so
                                        ' OnlyRequestDocumentData needs at least as many entries
                                        ' as PurchaseTypeDocumentData.
                                        For i = 0 To PurchaseTypeDocumentData.Count - 1
                                            sb.Append("<div style=""float: left;"">")
                                            sb.Append("<div class=""icon"">")
                                            '&DocumentTypeID=63 ระบบจะส่งค่าตัวนี้เพื่อความสะดวกในการแยกหน้าจอว่าจะให้โหลดหน้าไหนเข้ามา
                                            sb.Append("<a href=""" & PermissionListFile(j).PermissionItem(k).PermissionItemURL & pms_url & "&DocumentTypeID=" & PurchaseTypeDocumentData(i).DocumentTypeID & "&RequestDocumentTypeID=" & OnlyRequestDocumentData(i).DocumentTypeID & """ " & strPermissionItemText & ">")
                                            sb.Append("<img src=""images/icon/" & PermissionListFile(j).PermissionItem(k).PermissionItemID & ".png"" alt=""" & PurchaseTypeDocumentData(i).DocumentTypeName & """>")
                                            sb.Append("<span>" & PurchaseTypeDocumentData(i).DocumentTypeName & "</span></a>")
                                            sb.Append("</div>")
                                            sb.Append("</div>")
                                        Next
                                    Case 15048
                                        ' One icon per request document type. The link carries
                                        ' only DocumentTypeID, and the label is that type's name.
                                        For i2 = 0 To OnlyRequestDocumentData.Count - 1
                                            sb.Append("<div style=""float: left;"">")
                                            sb.Append("<div class=""icon"">")
                                            sb.Append("<a href=""" & PermissionListFile(j).PermissionItem(k).PermissionItemURL & pms_url & "&DocumentTypeID=" & OnlyRequestDocumentData(i2).DocumentTypeID & """ " & strPermissionItemText & ">")
                                            sb.Append("<img src=""images/icon/" & PermissionListFile(j).PermissionItem(k).PermissionItemID & ".png"" alt=""" & OnlyRequestDocumentData(i2).DocumentTypeName & """>")
                                            sb.Append("<span>" & OnlyRequestDocumentData(i2).DocumentTypeName & "</span></a>")
                                            sb.Append("</div>")
                                            sb.Append("</div>")
                                        Next
                                    Case 15068
                                        ' These icons appear only when the current inventory id is
                                        ' 1. For any other InvenID this item renders nothing.
                                        If InvId = 1 Then
                                            For i = 0 To PermissonObjectData.Count - 1
                                                ' Label prefix: langID 1 uses the English word with
                                                ' trailing spaces, and every other language id uses
                                                ' the Thai word. Both the alt text and the caption
                                                ' start with it.
                                                If langID = 1 Then
                                                    text = "Batch  "
                                                Else
                                                    text = "รอบ"
                                                End If
                                                sb.Append("<div style=""float: left;"">")
                                                sb.Append("<div class=""icon"">")
                                                '&DocumentTypeID=63 ระบบจะส่งค่าตัวนี้เพื่อความสะดวกในการแยกหน้าจอว่าจะให้โหลดหน้าไหนเข้ามา
                                                sb.Append("<a href=""" & PermissionListFile(j).PermissionItem(k).PermissionItemURL & pms_url & "&DocumentTypeID=" & OnlyRequestDocumentData(i).DocumentTypeID & "&RequestDocumentTypeID=" & OnlyRequestDocumentData(i).DocumentTypeID & """ " & strPermissionItemText & ">")
                                                sb.Append("<img src=""images/icon/" & PermissionListFile(j).PermissionItem(k).PermissionItemID & ".png"" alt=""" & text & OnlyRequestDocumentData(i).DocumentTypeName & """>")
                                                sb.Append("<span>" & text & OnlyRequestDocumentData(i).DocumentTypeName & "</span></a>")
                                                sb.Append("</div>")
                                                sb.Append("</div>")
                                            Next
                                        End If
                                    Case 15079
                                        ' One icon per entry in PurchaseTypeDocumentData. Each
                                        ' link takes the transfer, request and purchase type ids
                                        ' from the same index of three lists, so the other two
                                        ' lists need at least that many entries.
                                        For i2 = 0 To PurchaseTypeDocumentData.Count - 1
                                            sb.Append("<div style=""float: left;"">")
                                            sb.Append("<div class=""icon"">")
                                            '&DocumentTypeID=63 ระบบจะส่งค่าตัวนี้เพื่อความสะดวกในการแยกหน้าจอว่าจะให้โหลดหน้าไหนเข้ามา
                                            sb.Append("<a href=""" & PermissionListFile(j).PermissionItem(k).PermissionItemURL & pms_url & "&DocumentTypeID=" & OnlyTransferDocumentData(i2).DocumentTypeID & "&RequestDocumentTypeID=" & OnlyRequestDocumentData(i2).DocumentTypeID & "&TranferDocumentTypeID=" & PurchaseTypeDocumentData(i2).DocumentTypeID & """ " & strPermissionItemText & ">")
                                            sb.Append("<img src=""images/icon/" & PermissionListFile(j).PermissionItem(k).PermissionItemID & ".png"" alt=""" & OnlyTransferDocumentData(i2).DocumentTypeName & """>")
                                            sb.Append("<span>" & OnlyTransferDocumentData(i2).DocumentTypeName & "</span></a>")
                                            sb.Append("</div>")
                                            sb.Append("</div>")
                                        Next
                                    Case 15057
                                        ' The icon appears only when HasTemplateFeature equals
                                        ' exactly 1. Any other value drops it silently.
                                        If ReceiveSetting.HasTemplateFeature = 1 Then
                                            sb.Append("<div style=""float: left;"">")
                                            sb.Append("<div class=""icon"">")
                                            sb.Append("<a href=""" & PermissionListFile(j).PermissionItem(k).PermissionItemURL & pms_url & """ " & strPermissionItemText & ">")
                                            sb.Append("<img src=""images/icon/" & PermissionListFile(j).PermissionItem(k).PermissionItemID & ".png"" alt=""" & PermissionListFile(j).PermissionItem(k).PermissionItemName & """>")
                                            sb.Append("<span>" & PermissionListFile(j).PermissionItem(k).PermissionItemName & "</span></a>")
                                            sb.Append("</div>")
                                            sb.Append("</div>")
                                        End If
                                    Case 15119
                                        ' One icon per purchase document type, all with the same
                                        ' item name. Only RequestDocumentTypeID changes between
                                        ' them, and DocumentTypeID is fixed at 46.
                                        For i3 = 0 To PurchaseTypeDocumentData.Count - 1
                                            sb.Append("<div style=""float: left;"">")
                                            sb.Append("<div class=""icon"">")
                                            '&DocumentTypeID=63 ระบบจะส่งค่าตัวนี้เพื่อความสะดวกในการแยกหน้าจอว่าจะให้โหลดหน้าไหนเข้ามา
                                            sb.Append("<a href=""" & PermissionListFile(j).PermissionItem(k).PermissionItemURL & pms_url & "&DocumentTypeID=46&RequestDocumentTypeID=" & OnlyRequestDocumentData(i3).DocumentTypeID & """ " & strPermissionItemText & ">")
                                            sb.Append("<img src=""images/icon/" & PermissionListFile(j).PermissionItem(k).PermissionItemID & ".png"" alt=""" & PermissionListFile(j).PermissionItem(k).PermissionItemName & """>")
                                            sb.Append("<span>" & PermissionListFile(j).PermissionItem(k).PermissionItemName & "</span></a>")
                                            sb.Append("</div>")
                                            sb.Append("</div>")
                                        Next
                                    Case 15120
                                        ' Same repetition as the previous case, but with
                                        ' DocumentTypeID fixed at 47 and TranferDocumentTypeID
                                        ' fixed at 46 on every link.
                                        For i3 = 0 To PurchaseTypeDocumentData.Count - 1
                                            sb.Append("<div style=""float: left;"">")
                                            sb.Append("<div class=""icon"">")
                                            '&DocumentTypeID=63 ระบบจะส่งค่าตัวนี้เพื่อความสะดวกในการแยกหน้าจอว่าจะให้โหลดหน้าไหนเข้ามา
                                            sb.Append("<a href=""" & PermissionListFile(j).PermissionItem(k).PermissionItemURL & pms_url & "&DocumentTypeID=47&RequestDocumentTypeID=" & OnlyRequestDocumentData(i3).DocumentTypeID & "&TranferDocumentTypeID=46"" " & strPermissionItemText & ">")
                                            sb.Append("<img src=""images/icon/" & PermissionListFile(j).PermissionItem(k).PermissionItemID & ".png"" alt=""" & PermissionListFile(j).PermissionItem(k).PermissionItemName & """>")
                                            sb.Append("<span>" & PermissionListFile(j).PermissionItem(k).PermissionItemName & "</span></a>")
                                            sb.Append("</div>")
                                            sb.Append("</div>")
                                        Next
                                    Case 15096
                                        ' Shown only when HasPrefinishFeature equals 1.
                                        If ReceiveSetting.HasPrefinishFeature = 1 Then
                                            sb.Append("<div style=""float: left;"">")
                                            sb.Append("<div class=""icon"">")
                                            sb.Append("<a href=""" & PermissionListFile(j).PermissionItem(k).PermissionItemURL & pms_url & """ " & strPermissionItemText & ">")
                                            sb.Append("<img src=""images/icon/" & PermissionListFile(j).PermissionItem(k).PermissionItemID & ".png"" alt=""" & PermissionListFile(j).PermissionItem(k).PermissionItemName & """>")
                                            sb.Append("<span>" & PermissionListFile(j).PermissionItem(k).PermissionItemName & "</span></a>")
                                            sb.Append("</div>")
                                            sb.Append("</div>")
                                        End If
                                    ' Both item ids share the template check used for 15057.
                                    Case 15110, 15111
                                        If ReceiveSetting.HasTemplateFeature = 1 Then
                                            sb.Append("<div style=""float: left;"">")
                                            sb.Append("<div class=""icon"">")
                                            sb.Append("<a href=""" & PermissionListFile(j).PermissionItem(k).PermissionItemURL & pms_url & """ " & strPermissionItemText & ">")
                                            sb.Append("<img src=""images/icon/" & PermissionListFile(j).PermissionItem(k).PermissionItemID & ".png"" alt=""" & PermissionListFile(j).PermissionItem(k).PermissionItemName & """>")
                                            sb.Append("<span>" & PermissionListFile(j).PermissionItem(k).PermissionItemName & "</span></a>")
                                            sb.Append("</div>")
                                            sb.Append("</div>")
                                        End If
                                    Case Else
                                        ' Default icon. The image path is built from the item id,
                                        ' so images/icon/<id>.png must exist for each permission
                                        ' item.
                                        sb.Append("<div style=""float: left;"">")
                                        sb.Append("<div class=""icon"">")
                                        sb.Append("<a href=""" & PermissionListFile(j).PermissionItem(k).PermissionItemURL & pms_url & """ " & strPermissionItemText & ">")
                                        sb.Append("<img src=""images/icon/" & PermissionListFile(j).PermissionItem(k).PermissionItemID & ".png"" alt=""" & PermissionListFile(j).PermissionItem(k).PermissionItemName & """>")
                                        sb.Append("<span>" & PermissionListFile(j).PermissionItem(k).PermissionItemName & "</span></a>")
                                        sb.Append("</div>")
                                        sb.Append("</div>")
                                End Select
                            Next

                            sb.Append("</td>")
                            sb.Append("</tr>")
                            sb.Append("</table>")
                        End If
                    Next
                End If

                ' The whole panel is assigned in one step, replacing any markup the control
                ' already had.
                cpanel.InnerHtml = sb.ToString
            End If
            ' These three run on every authenticated load, postbacks included. The first two use
            ' the current inventory, while the purchase-order alerts are requested with -1 instead
            ' of InvId.
            SearchNotApproveDocument(InvId)
            SearchDocumentFromOtherInventory(InvId)
            SearchNotRecievePODocument(-1)
        End If

    End Sub

    ''' <summary>
    ''' Lists documents awaiting approval for the given inventory. Each document-type group becomes
    ''' a collapsible panel whose header shows the group name and row count, and whose table links
    ''' each document number through SetURLNotApprove. An empty result leaves NotApprove empty.
    ''' </summary>
    Sub SearchNotApproveDocument(ByVal inventoryId As Integer)
        Dim AlertDocument As List(Of GroupOfAlertDocumentFromOtherInventory_Data)
        AlertDocument = objInv.ListAlertNotApproveDocument(inventoryId)
        Dim i As Integer = 1
        Dim sb = New StringBuilder
        If AlertDocument.Count > 0 Then
            For i = 0 To AlertDocument.Count - 1

                sb.Append("<div class=""panel"">")
                ' The heading id is the group's document type id, and the heading is followed by
                ' the jpane-slider div that holds the table.
                sb.Append("<h3 id=""" & AlertDocument(i).DocumentTypeID & """ class=""title jpane-toggler"">")
                ' The count is the number of rows in this group. A group of three documents shows
                ' its name followed by " (3)".
                sb.Append("<span>" & AlertDocument(i).DocumentTypeName & " (" & AlertDocument(i).AlertDocumentList.Count & ")</span></h3>")
                sb.Append("<div class=""jpane-slider"">")
                sb.Append("<table class=""adminlist"">")
                sb.Append("<thead>")
                sb.Append("<tr>")
                sb.Append("<td class=""title"">")
                sb.Append("<strong>#</strong>")
                sb.Append("</td>")
                sb.Append("<td class=""title"">")
                sb.Append(lh1.Text)
                sb.Append("</td>")
                sb.Append("<td class=""title"">")
                'lh10.Text = "To Branch" And lh9.Text="From Branch"
                Select Case AlertDocument(i).DocumentTypeID
                    ' Types 3 and 46 get lh10 as the branch header, all others get lh9. This
                    ' matches the row cells below, which show ToInventoryName for those two types
                    ' and FromInventoryName otherwise.
                    Case 3, 46
                        sb.Append(lh10.Text)
                    Case Else
                        sb.Append(lh9.Text)
                End Select

                sb.Append("</td>")
                sb.Append("<td class=""title"">")
                sb.Append(lh2.Text)
                sb.Append("</td>")
                sb.Append("<td class=""title"">")
                sb.Append(lh8.Text)
                sb.Append("</td>")
                sb.Append("<td class=""title"">")
                sb.Append(lh11.Text)
                sb.Append("</td>")
                sb.Append("</tr>")
                sb.Append("</thead>")
                sb.Append("<tbody>")
                Dim strPopup As String = ""
                For k = 0 To AlertDocument(i).AlertDocumentList.Count - 1
                    Select Case AlertDocument(i).DocumentTypeID
                        ' Documents of types 7, 24 and 30 open in a new window. Every other type
                        ' opens in the current one.
                        Case 7, 24, 30
                            strPopup = "target=""_blank"""
                        Case Else
                            strPopup = ""
                    End Select


                    sb.Append("<tr>")
                    sb.Append("<td style=""text-align:center;"">" & (k + 1) & ".</td>")
                    ' The link target is the approval page for the document's type.
                    ' SetURLNotApprove uses the batch id and shop pair instead of the document's
                    ' own when the document belongs to a batch.
                    sb.Append("<td><a " & strPopup & " href=""" & SetURLNotApprove(AlertDocument(i).DocumentTypeID, AlertDocument(i).AlertDocumentList(k).DocumentID, AlertDocument(i).AlertDocumentList(k).ShopID, AlertDocument(i).AlertDocumentList(k).DocumentBatchID, AlertDocument(i).AlertDocumentList(k).DocumentBatchShopID) & """>" & AlertDocument(i).AlertDocumentList(k).DocumentNumber & "</a></td>")
                    Select Case AlertDocument(i).DocumentTypeID
                        Case 3, 46 'If Checking transfer,tranfercost The ToInventoryName will be shown
                            sb.Append("<td>" & AlertDocument(i).AlertDocumentList(k).ToInventoryName & "</td>")
                        Case Else 'Request and other document The FromInventoryName will be shown
                            sb.Append("<td>" & AlertDocument(i).AlertDocumentList(k).FromInventoryName & "</td>")
                    End Select

                    sb.Append("<td>" & AlertDocument(i).AlertDocumentList(k).DocumentDate.ToString("dd/MM/yyyy", InvC) & "</td>")
                    ' The note is passed through Server.HtmlEncode before insertion, so markup
                    ' characters in it show as text.
                    sb.Append("<td>" & Server.HtmlEncode(AlertDocument(i).AlertDocumentList(k).DocumentNote) & "</td>")
                    sb.Append("<td>" & AlertDocument(i).AlertDocumentList(k).VendorName & "</td>")
                    sb.Append("</tr>")

                Next
                sb.Append("</tbody>")
                sb.Append("</table>")
                sb.Append("</div>")
                sb.Append("</div>")
            Next
        End If
        ' Assigned even when no groups were returned, which clears the panel to an empty string.
        NotApprove.InnerHtml = sb.ToString
    End Sub
    ''' <summary>
    ''' Builds the purchase-order alert panel in the same panel-per-type layout. Its extra last
    ''' column holds an action link, labelled with lh7, built by SetURLOtherInventory with the
    ''' current InvId, while the document number links through SetURLNotApprove.
    ''' </summary>
    Sub SearchNotRecievePODocument(ByVal inventoryId As Integer)
        Dim AlertDocument As List(Of GroupOfAlertDocumentFromOtherInventory_Data)
        AlertDocument = objInv.ListAlertNotReceivePODocument(inventoryId)
        Dim i As Integer = 1
        Dim sb = New StringBuilder
        If AlertDocument.Count > 0 Then
            For i = 0 To AlertDocument.Count - 1
                sb.Append("<div class=""panel"">")
                sb.Append("<h3 id=""" & AlertDocument(i).DocumentTypeID & """ class=""title jpane-toggler"">")
                sb.Append("<span>" & AlertDocument(i).DocumentTypeName & " (" & AlertDocument(i).AlertDocumentList.Count & ")</span></h3>")
                sb.Append("<div class=""jpane-slider"">")
                sb.Append("<table class=""adminlist"">")
                sb.Append("<thead>")
                sb.Append("<tr>")
                sb.Append("<td class=""title"">")
                sb.Append("<strong>#</strong>")
                sb.Append("</td>")
                sb.Append("<td class=""title"">")
                sb.Append(lh1.Text)
                sb.Append("</td>")
                sb.Append("<td class=""title"">")
                sb.Append(lh9.Text)
                sb.Append("</td>")
                sb.Append("<td class=""title"">")
                sb.Append(lh2.Text)
                sb.Append("</td>")
                sb.Append("<td class=""title"">")
                sb.Append(lh11.Text)
                sb.Append("</td>")
                sb.Append("<td class=""title"">")
                sb.Append(lh6.Text)
                sb.Append("</td>")
                sb.Append("</tr>")
                sb.Append("</thead>")
                sb.Append("<tbody>")
                For k = 0 To AlertDocument(i).AlertDocumentList.Count - 1
                    sb.Append("<tr>")
                    sb.Append("<td style=""text-align:center;"">" & (k + 1) & ".</td>")
                    ' No popup target is applied here, unlike the approval list, so every number
                    ' opens in the current window.
                    sb.Append("<td><a href=""" & SetURLNotApprove(AlertDocument(i).DocumentTypeID, AlertDocument(i).AlertDocumentList(k).DocumentID, AlertDocument(i).AlertDocumentList(k).ShopID, AlertDocument(i).AlertDocumentList(k).DocumentBatchID, AlertDocument(i).AlertDocumentList(k).DocumentBatchShopID) & """>" & AlertDocument(i).AlertDocumentList(k).DocumentNumber & "</a></td>")
                    sb.Append("<td>" & AlertDocument(i).AlertDocumentList(k).FromInventoryName & "</td>")
                    sb.Append("<td>" & AlertDocument(i).AlertDocumentList(k).DocumentDate.ToString("dd/MM/yyyy", InvC) & "</td>")
                    sb.Append("<td>" & AlertDocument(i).AlertDocumentList(k).VendorName & "</td>")
                    ' SetURLOtherInventory returns attribute text that begins with " href=", so it
                    ' is placed directly after "<a". The document's FromInventoryID is passed as
                    ' the refDocumentShopID argument.
                    sb.Append("<td style=""text-align:center;""><a " & SetURLOtherInventory(AlertDocument(i).DocumentTypeID, AlertDocument(i).AlertDocumentList(k).DocumentID, AlertDocument(i).AlertDocumentList(k).ShopID, AlertDocument(i).AlertDocumentList(k).DocumentStatus, InvId, AlertDocument(i).AlertDocumentList(k).FromInventoryID) & ">" & lh7.Text & "</a></td>")
                    sb.Append("</tr>")

                Next
                sb.Append("</tbody>")
                sb.Append("</table>")
                sb.Append("</div>")
                sb.Append("</div>")
            Next
        End If
        PODocument.InnerHtml = sb.ToString
    End Sub
    ''' <summary>
    ''' Lists documents sent from other inventories to the given one. Each document number becomes
    ''' the anchor built by SetURLOtherInventory, with that document's own ToInventoryID and
    ''' FromInventoryID passed as the inventory arguments.
    ''' </summary>
    Sub SearchDocumentFromOtherInventory(ByVal inventoryId As Integer)
        Dim AlertDocument As List(Of GroupOfAlertDocumentFromOtherInventory_Data)
        AlertDocument = objInv.ListAlertDocumentFromOtherInventory(inventoryId)
        Dim i As Integer = 0
        Dim sb = New StringBuilder
        If AlertDocument.Count > 0 Then
            For i = 0 To AlertDocument.Count - 1
                sb.Append("<div class=""panel"">")
                sb.Append("<h3 id=""" & AlertDocument(i).DocumentTypeID & """ class=""title jpane-toggler"">")
                sb.Append("<span>" & AlertDocument(i).DocumentTypeName & " (" & AlertDocument(i).AlertDocumentList.Count & ")</span></h3>")
                sb.Append("<div class=""jpane-slider"">")
                sb.Append("<table class=""adminlist"">")
                sb.Append("<thead>")
                sb.Append("<tr>")
                sb.Append("<td class=""title"">")
                sb.Append("<strong>#</strong>")
                sb.Append("</td>")
                sb.Append("<td class=""title"">")
                sb.Append(lh3.Text)
                sb.Append("</td>")
                sb.Append("<td class=""title"">")
                sb.Append(lh4.Text)
                sb.Append("</td>")
                sb.Append("<td class=""title"">")
                sb.Append(lh5.Text)
                sb.Append("</td>")
                sb.Append("<td class=""title"">")
                sb.Append(lh8.Text)
                sb.Append("</td>")
                sb.Append("</tr>")
                sb.Append("</thead>")
                sb.Append("<tbody>")
                For k = 0 To AlertDocument(i).AlertDocumentList.Count - 1
                    sb.Append("<tr>")
                    sb.Append("<td style=""text-align:center;"">" & (k + 1) & ".</td>")
                    ' Unlike the PO panel, the inventory id placed in the link comes from the
                    ' row's ToInventoryID, not from the page's InvId.
                    sb.Append("<td><a " & SetURLOtherInventory(AlertDocument(i).DocumentTypeID, AlertDocument(i).AlertDocumentList(k).DocumentID, AlertDocument(i).AlertDocumentList(k).ShopID, AlertDocument(i).AlertDocumentList(k).DocumentStatus, AlertDocument(i).AlertDocumentList(k).ToInventoryID, AlertDocument(i).AlertDocumentList(k).FromInventoryID) & ">" & AlertDocument(i).AlertDocumentList(k).DocumentNumber & "</a></td>")
                    sb.Append("<td>" & AlertDocument(i).AlertDocumentList(k).FromInventoryName & "</td>")
                    sb.Append("<td>" & AlertDocument(i).AlertDocumentList(k).DocumentDate.ToString("dd/MM/yyyy", InvC) & "</td>")
                    sb.Append("<td>" & Server.HtmlEncode(AlertDocument(i).AlertDocumentList(k).DocumentNote) & "</td>")
                    sb.Append("</tr>")

                Next
                sb.Append("</tbody>")
                sb.Append("</table>")
                sb.Append("</div>")
                sb.Append("</div>")
            Next
        End If
        OtherBranch.InnerHtml = sb.ToString
    End Sub

    ''' <summary>
    ''' Loads the label texts for this page from Resources\Language02.xml under the application's
    ''' physical path, for the current langID. The lb labels come from one lookup and the lh
    ''' table-header labels from a second.
    ''' </summary>
    Sub SetLanguage()
        ' Any failure, such as a missing file or a list shorter than the indexes read, is
        ' swallowed. Labels assigned before the failure keep their new text and the rest keep
        ' their markup text.
        Try
            Dim myLang As Integer = 0
            Dim myfilename As String = "Language02.xml"
            Dim mydirectory As String = Me.Request.PhysicalApplicationPath
            mydirectory += "\Resources\"
            mydirectory += myfilename
            ' The lb labels need at least three entries from this lookup.
            ListLangData = pRoMiSeLanguage.pRoMiSeLanguage.ListLangInfo(10011, 2, -1, langID, mydirectory)

            lb1.Text = ListLangData(0).Lang
            lb2.Text = ListLangData(1).Lang
            lb3.Text = ListLangData(2).Lang

            ' The second lookup needs at least nine entries. With only five, lh1 through lh7 are
            ' set, reading index 5 for lh8 throws, and lh8 through lh11 keep their markup text.
            ListLangData = pRoMiSeLanguage.pRoMiSeLanguage.ListLangInfo(10011, 3, -1, langID, mydirectory)
            ' lh1 and lh3 read the same entry (index 0), and lh2 and lh5 read the same entry
            ' (index 2), so those header pairs always show identical text.
            lh1.Text = ListLangData(0).Lang
            lh2.Text = ListLangData(2).Lang
            lh3.Text = ListLangData(0).Lang   'เลขเอกสาร
            lh4.Text = ListLangData(1).Lang   'สาขาผู้ส่งของ
            lh5.Text = ListLangData(2).Lang   'วันที่ทำเอกสาร
            lh6.Text = ListLangData(3).Lang
            lh7.Text = ListLangData(4).Lang
            lh8.Text = ListLangData(5).Lang
            lh9.Text = ListLangData(6).Lang   'สาขาผู้รับของ "From Branch"
            lh10.Text = ListLangData(7).Lang  'สาขาผู้รับของ "To Branch"
            lh11.Text = ListLangData(8).Lang
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Returns the relative URL used by the approval and PO lists to open a document by type, or
    ''' "#" for a type not listed. For some types it reads the document's header flag from the
    ''' database or uses ReceiveSetting to choose between two pages.
    ''' </summary>
    Function SetURLNotApprove(ByVal documentTypeID As Integer, ByVal documentID As Integer, ByVal documentShopID As Integer, ByVal documentBatchID As Integer, ByVal documentBatchShopID As Integer) As String
        Dim strDefaultOtherInventory As String = ""
        Dim strURL As String = ""
        ' A document outside any batch (both batch values 0) is addressed by its own id and shop.
        ' Otherwise the batch pair is used. Document 120 in shop 3 with batch 0/0 gives
        ' "&DocumentID=120&DocumentShopID=3", and with batch 45 in shop 3 it gives
        ' "&DocumentID=45&DocumentShopID=3".
        If documentBatchID = 0 And documentBatchShopID = 0 Then
            strURL = "&DocumentID=" & documentID & "&DocumentShopID=" & documentShopID
        Else
            strURL = "&DocumentID=" & documentBatchID & "&DocumentShopID=" & documentBatchShopID
        End If
        Dim dt As DataTable
        Dim documentheader As Integer = 0
        Select Case documentTypeID
            ' Types 1 and 2 look up the document by its own id and shop, even when strURL holds
            ' batch values. The lookup reads documentheader from the first row: 0 selects the
            ' older page and 1 the _New page. Any other value leaves the result as an empty
            ' string, and a query returning no rows throws at Rows(0).
            Case 1 'Purchase Document Ex.1=PP, 0 = Old PO
                dt = objDB.List("SELECT * FROM document WHERE documentid=" & documentID & " AND shopid=" & documentShopID, objCnn)
                documentheader = CInt(dt.Rows(0)("documentheader"))
                If documentheader = 0 Then
                    strDefaultOtherInventory = "Inventory/PurchaseDocument.aspx?Action=2" & pms_url & strURL
                ElseIf documentheader = 1 Then
                    strDefaultOtherInventory = "Inventory/PurchaseDocument_New.aspx?Action=2" & pms_url & strURL
                End If

            Case 2 'PO Document
                dt = objDB.List("SELECT * FROM document WHERE documentid=" & documentID & " AND shopid=" & documentShopID, objCnn)
                documentheader = CInt(dt.Rows(0)("documentheader"))
                If documentheader = 0 Then
                    strDefaultOtherInventory = "Inventory/ReceiveFromPO.aspx?Action=2" & pms_url & strURL
                ElseIf documentheader = 1 Then
                    strDefaultOtherInventory = "Inventory/ReceiveFromPO_New.aspx?Action=2" & pms_url & strURL
                End If
            ' Transfer-style types 3, 55, 503, 507 and 1000 all split the same way. Batched
            ' documents open PackingManagement with Action=6, and unbatched ones open
            ' TransferDocument with Action=2. The RequestDocumentTypeID differs per type.
            Case 3 'Transfer
                'Check Transfer with Packing
                If documentBatchID = 0 And documentBatchShopID = 0 Then
                    strDefaultOtherInventory = "Inventory/TransferDocument.aspx?Action=2&DocumentTypeID=3&RequestDocumentTypeID=17" & pms_url & strURL
                Else
                    strDefaultOtherInventory = "Inventory/PackingManagement.aspx?Action=6&DocumentTypeID=3&RequestDocumentTypeID=17" & pms_url & strURL
                End If
            Case 6 'TransferOut
                strDefaultOtherInventory = "Inventory/TransferOutDocument.aspx?Action=2&DocumentTypeID=6&RequestDocumentTypeID=17" & pms_url & strURL
            ' The three stock-count types 7, 24 and 30 are the ones SearchNotApproveDocument opens
            ' in a new window. These links carry no Action parameter.
            Case 7 'MonthlyStock
                strDefaultOtherInventory = "Inventory/MonthlyStock.aspx?DocumentTypeID=7&" & pms_url & strURL
            Case 24 'DailyStock
                strDefaultOtherInventory = "Inventory/DailyStock.aspx?DocumentTypeID=24&" & pms_url & strURL
            Case 30 'WeeklyStock
                strDefaultOtherInventory = "Inventory/WeeklyStock.aspx?DocumentTypeID=30&" & pms_url & strURL
            Case 12 'Prefinish
                strDefaultOtherInventory = "Inventory/PrefinishDocument.aspx?Action=2&DocumentTypeID=12" & pms_url & strURL
            Case 17 'Request
                strDefaultOtherInventory = "Inventory/RequestDocument.aspx?Action=2&DocumentTypeID=17" & pms_url & strURL
            Case 25 'ReceiveFromTransfer
                ' The receive page depends on ReceiveFromPage: 0 selects ReceiveFromTransfer and 1
                ' selects ReceiveCompareFromTranfer. Any other value returns an empty string. Type
                ' 1001 below follows the same rule.
                If ReceiveSetting.ReceiveFromPage = 0 Then
                    strDefaultOtherInventory = "Inventory/ReceiveFromTransfer.aspx?Action=2&DocumentTypeID=25&RequestDocumentTypeID=17&TranferDocumentTypeID=3" & pms_url & strURL
                ElseIf ReceiveSetting.ReceiveFromPage = 1 Then
                    strDefaultOtherInventory = "Inventory/ReceiveCompareFromTranfer.aspx?Action=2&DocumentTypeID=25&RequestDocumentTypeID=17&TranferDocumentTypeID=3" & pms_url & strURL
                End If
            Case 39 'ReceiveFromOrder
                strDefaultOtherInventory = "Inventory/ReceiveFromOrder.aspx?Action=2" & pms_url & strURL
            Case 46 'Transfer With Cost
                strDefaultOtherInventory = "Inventory/TransferWithCostDocument.aspx?Action=2&DocumentTypeID=46&RequestDocumentTypeID=17" & pms_url & strURL
            Case 47 'ReceiveFromTransfer With Cost
                strDefaultOtherInventory = "Inventory/ReceiveFromTransferWithCostDocument.aspx?Action=2&DocumentTypeID=47&RequestDocumentTypeID=17&TranferDocumentTypeID=46" & pms_url & strURL
            Case 63 'Purchase Request :: IsPurchase=0
                strDefaultOtherInventory = "Inventory/PurcahseRequest.aspx?Action=2" & pms_url & strURL
            Case 502 'Request Return :: IsReturn=1
                strDefaultOtherInventory = "Inventory/RequestDocument.aspx?Action=2&DocumentTypeID=502" & pms_url & strURL
            Case 506 'Request Refill New::IsRequestStockRefill=1, CreditTransfer=1
                strDefaultOtherInventory = "Inventory/RequestDocument.aspx?Action=2&DocumentTypeID=506" & pms_url & strURL
            Case 55 'Transfer Credit
                'Check Transfer Credit with Packing
                If documentBatchID = 0 And documentBatchShopID = 0 Then
                    strDefaultOtherInventory = "Inventory/TransferDocument.aspx?Action=2&DocumentTypeID=55&RequestDocumentTypeID=17" & pms_url & strURL
                Else
                    strDefaultOtherInventory = "Inventory/PackingManagement.aspx?Action=6&DocumentTypeID=55&RequestDocumentTypeID=17" & pms_url & strURL
                End If
            Case 503 'Transfer Return
                'Check Transfer Return with Packing
                If documentBatchID = 0 And documentBatchShopID = 0 Then
                    strDefaultOtherInventory = "Inventory/TransferDocument.aspx?Action=2&DocumentTypeID=503&RequestDocumentTypeID=502" & pms_url & strURL
                Else
                    strDefaultOtherInventory = "Inventory/PackingManagement.aspx?Action=6&DocumentTypeID=503&RequestDocumentTypeID=502" & pms_url & strURL
                End If
            Case 507 'Transfer Refill New
                'Check Transfer Refill New with Packing
                If documentBatchID = 0 And documentBatchShopID = 0 Then
                    strDefaultOtherInventory = "Inventory/TransferDocument.aspx?Action=2&DocumentTypeID=507&RequestDocumentTypeID=506" & pms_url & strURL
                Else
                    strDefaultOtherInventory = "Inventory/PackingManagement.aspx?Action=6&DocumentTypeID=507&RequestDocumentTypeID=506" & pms_url & strURL
                End If
            Case 1000 'Tranfer Booking 
                'Check booking with Packing
                If documentBatchID = 0 And documentBatchShopID = 0 Then
                    strDefaultOtherInventory = "Inventory/TransferDocument.aspx?Action=2&DocumentTypeID=1000&RequestDocumentTypeID=1002" & pms_url & strURL
                Else
                    strDefaultOtherInventory = "Inventory/PackingManagement.aspx?Action=6&DocumentTypeID=1000&RequestDocumentTypeID=1002" & pms_url & strURL
                End If
            Case 1001 'ReceiveFromTransfer Booking
                If ReceiveSetting.ReceiveFromPage = 0 Then
                    strDefaultOtherInventory = "Inventory/ReceiveFromTransfer.aspx?Action=2&DocumentTypeID=1001&RequestDocumentTypeID=1002&TranferDocumentTypeID=1000" & pms_url & strURL
                ElseIf ReceiveSetting.ReceiveFromPage = 1 Then
                    strDefaultOtherInventory = "Inventory/ReceiveCompareFromTranfer.aspx?Action=2&DocumentTypeID=1001&RequestDocumentTypeID=1002&TranferDocumentTypeID=1000" & pms_url & strURL
                End If
            ' Any type not listed yields "#", so its document number still renders as a link that
            ' stays on this page.
            Case Else
                strDefaultOtherInventory = "#"
        End Select
        Return strDefaultOtherInventory
    End Function

    ''' <summary>
    ''' Builds the anchor attributes, not a bare URL, for documents arriving from or linked to
    ''' another inventory. The query carries the status, an inventory id and a reference shop id in
    ''' addition to the document id and shop.
    ''' </summary>
    Function SetURLOtherInventory(ByVal documentTypeID As Integer, ByVal documentID As Integer, ByVal documentShopID As Integer, ByVal status As Integer, ByVal invID As Integer, ByVal refDocumentShopID As Integer) As String
        Dim strDefaultOtherInventory As String
        ' Unlike SetURLNotApprove, batch ids are not used, so the document's own id and shop are
        ' always sent.
        Dim strURL As String = "&DocumentID=" & documentID & "&DocumentShopID=" & documentShopID & "&DocumentStatus=" & status & "&InvID=" & invID & "&RefDocumentShopID=" & refDocumentShopID
        Dim dt As DataTable
        Dim documentheader As Integer = 0
        Select Case documentTypeID
            ' Same documentheader lookup as in SetURLNotApprove, but both targets are the
            ' receive-from-PO pages with Action=4 and DocumentTypeID=2. A header value other than
            ' 0 or 1 leaves the variable Nothing, which concatenates as empty text and produces an
            ' anchor without an href.
            Case 1 'Purchase Document Ex.1=PP, 0 = Old PO
                dt = objDB.List("SELECT * FROM document WHERE documentid=" & documentID & " AND shopid=" & documentShopID, objCnn)
                documentheader = CInt(dt.Rows(0)("documentheader"))
                If documentheader = 0 Then
                    strDefaultOtherInventory = " href=""Inventory/ReceiveFromPO.aspx?Action=4&DocumentTypeID=2" & pms_url & strURL & """"
                ElseIf documentheader = 1 Then
                    strDefaultOtherInventory = " href=""Inventory/ReceiveFromPO_New.aspx?Action=4&DocumentTypeID=2" & pms_url & strURL & """"
                End If


            ' Types 3, 46 and 1000 map to the receiving counterpart pages with Action=4: 3 to 25,
            ' 46 to 47, and 1000 to 1001. Each passes its own type as TranferDocumentTypeID.
            Case 3 'Transfer
                strDefaultOtherInventory = " href=""Inventory/ReceiveFromTransfer.aspx?Action=4&DocumentTypeID=25&RequestDocumentTypeID=17&TranferDocumentTypeID=3" & pms_url & strURL & """"
            Case 46 'Transfer With Cost
                strDefaultOtherInventory = " href=""Inventory/ReceiveFromTransferWithCostDocument.aspx?Action=4&DocumentTypeID=47&RequestDocumentTypeID=17&TranferDocumentTypeID=46" & pms_url & strURL & """"
            Case 63 'Purchase Request :: IsPurchase=0
                strDefaultOtherInventory = " href=""Inventory/PurchaseDocument.aspx?Action=4&DocumentTypeID=63" & pms_url & strURL & """"
            ' Request-type documents open TranferAndPrepareOrderDocument in an 800 by 600 window
            ' through an onclick handler. The href stays "#", and the document type goes into the
            ' query so the one popup page serves all four types.
            Case 17, 502, 506, 1002
                strDefaultOtherInventory = " href=""#"" onclick=""JavaScript: newWindow = window.open( 'Inventory/TranferAndPrepareOrderDocument.aspx?DocumentTypeID=" & documentTypeID & pms_url & strURL & "', '', 'width=800,height=600,toolbar=0,location=0,directories=0,status=0,menuBar=0,scrollBars=1,resizable=1' ); newWindow.focus()"""
            Case 1000
                strDefaultOtherInventory = " href=""Inventory/ReceiveFromTransfer.aspx?Action=4&DocumentTypeID=1001&RequestDocumentTypeID=1002&TranferDocumentTypeID=1000" & pms_url & strURL & """"
            ' Unlisted types produce href="#", so the anchor still renders but does not navigate.
            Case Else
                strDefaultOtherInventory = " href=""#"""
        End Select
        Return strDefaultOtherInventory
    End Function

    ''' <summary>
    ''' Closes the page's connection after rendering, once every query in Page_Load, the Search
    ''' methods and the URL builders has finished for this request.
    ''' </summary>
    Protected Sub Page_Unload(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Unload
        objCnn.Close()
    End Sub
End Class
