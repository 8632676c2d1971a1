Namespace POSInventoryPOROModule
    Public Class DocumentTypeFromTransferGroup_Data
        Public Property DocumentTypeID As Integer
        Public Property DocumentTypeName As String
    End Class

    Public Class AlertDocumentFromOtherInventory_Data
        Public Property DocumentID As Integer
        Public Property ShopID As Integer
        Public Property DocumentNumber As String
        Public Property DocumentDate As Date
        Public Property DocumentNote As String
        Public Property DocumentStatus As Integer
        Public Property FromInventoryID As Integer
        Public Property FromInventoryName As String
        Public Property ToInventoryID As Integer
        Public Property ToInventoryName As String
        Public Property VendorName As String
        Public Property DocumentBatchID As Integer
        Public Property DocumentBatchShopID As Integer
    End Class

    Public Class GroupOfAlertDocumentFromOtherInventory_Data
        Public Property DocumentTypeID As Integer
        Public Property DocumentTypeName As String
        Public Property AlertDocumentList As New List(Of AlertDocumentFromOtherInventory_Data)
    End Class

    Public Class POSInventoryPOROModule
        'documentstatus: 1 waits for approval, 2 approved; a document is received (or answered)
        'once an approved document refers to it through refdocumentid and refshopid
        Private Const NotReceived As String = " AND d.documentstatus = 2 AND NOT EXISTS (SELECT 1 FROM document r WHERE r.refdocumentid = d.documentid AND r.refshopid = d.shopid AND r.documentstatus = 2)"
        ''' <summary>
        ''' Shared by every query of this object; the connection is opened by the caller and used
        ''' here as given.
        ''' </summary>
        Private objDB As CDBUtil
        Private objCnn As MySqlConnection
        Private langID As Integer

        ''' <summary>
        ''' Keeps the database helper, the open connection and the language that every joined type
        ''' name is read in.
        ''' </summary>
        Public Sub New(ByVal objDB As CDBUtil, ByVal objCnn As MySqlConnection, ByVal staffID As Integer, ByVal inventoryID As Integer, ByVal langID As Integer)
            Me.objDB = objDB
            Me.objCnn = objCnn
            Me.langID = langID
        End Sub

        'One entry per transfer group in each list, in the same order: the request type, the permission object,
        'the transfer that answers the request and the type that receives that transfer
        Public Sub TransferGroup_ListAllTransferGroupDocument(ByVal requestTypes As List(Of DocumentTypeFromTransferGroup_Data), ByVal permissionObjectTypes As List(Of DocumentTypeFromTransferGroup_Data),
                ByVal purchaseTypes As List(Of DocumentTypeFromTransferGroup_Data), ByVal transferTypes As List(Of DocumentTypeFromTransferGroup_Data), ByRef permissionObjectID As String)
            ' Each of the three documenttype joins is filtered to the same language, so a group
            ' missing any of its three names in that language drops out of all four lists; sorting
            ' by transfergroupid keeps the lists aligned by index.
            Dim dt As DataTable = objDB.List("SELECT g.permissionobjectid, g.requestdocumenttypeid, q.documenttypename AS requestname, g.transferdocumenttypeid, t.documenttypename AS transfername, " &
                "g.receivedocumenttypeid, r.documenttypename AS receivename FROM transfergroup g " &
                "INNER JOIN documenttype q ON q.documenttypeid = g.requestdocumenttypeid AND q.langid = @p0 " &
                "INNER JOIN documenttype t ON t.documenttypeid = g.transferdocumenttypeid AND t.langid = @p0 " &
                "INNER JOIN documenttype r ON r.documenttypeid = g.receivedocumenttypeid AND r.langid = @p0 ORDER BY g.transfergroupid", objCnn, langID)
            Dim ids As New List(Of String)
            For Each row As DataRow In dt.Rows
                ' Entry i of every list comes from row i; the permission-object entry reuses the
                ' request type's name.
                requestTypes.Add(New DocumentTypeFromTransferGroup_Data With {.DocumentTypeID = row("requestdocumenttypeid"), .DocumentTypeName = row("requestname")})
                permissionObjectTypes.Add(New DocumentTypeFromTransferGroup_Data With {.DocumentTypeID = row("permissionobjectid"), .DocumentTypeName = row("requestname")})
                purchaseTypes.Add(New DocumentTypeFromTransferGroup_Data With {.DocumentTypeID = row("transferdocumenttypeid"), .DocumentTypeName = row("transfername")})
                transferTypes.Add(New DocumentTypeFromTransferGroup_Data With {.DocumentTypeID = row("receivedocumenttypeid"), .DocumentTypeName = row("receivename")})
                ids.Add(row("permissionobjectid").ToString)
            Next
            ' Permission object ids 5, 7 and 9 give "5,7,9"; with no groups the result holds no
            ' ids.
            permissionObjectID = String.Join(",", ids)
        End Sub

        'This inventory's documents that wait for approval
        Public Function ListAlertNotApproveDocument(ByVal inventoryID As Integer) As List(Of GroupOfAlertDocumentFromOtherInventory_Data)
            ' Only status 1 documents owned by this inventory are listed, grouped by type like the
            ' other lists.
            Return ListAlertDocument("d.shopid = @p0 AND d.documentstatus = 1", inventoryID)
        End Function

        'Documents that other inventories sent to this one and that it has not received
        Public Function ListAlertDocumentFromOtherInventory(ByVal inventoryID As Integer) As List(Of GroupOfAlertDocumentFromOtherInventory_Data)
            ' The match is on the receiving inventory, so documents that this inventory sent to
            ' others are not listed here.
            Return ListAlertDocument("d.toinventoryid = @p0" & NotReceived, inventoryID)
        End Function

        'Approved purchase orders not received; -1 lists those of every inventory
        Public Function ListAlertNotReceivePODocument(ByVal inventoryID As Integer) As List(Of GroupOfAlertDocumentFromOtherInventory_Data)
            ' @p0 appears twice, so one argument drives both tests: -1 makes the shop test true
            ' for every row, and any other value keeps only that shop's documents; only document
            ' type 1 is listed.
            Return ListAlertDocument("(@p0 = -1 OR d.shopid = @p0) AND d.documenttypeid = 1" & NotReceived, inventoryID)
        End Function

        Private Function ListAlertDocument(ByVal condition As String, ByVal inventoryID As Integer) As List(Of GroupOfAlertDocumentFromOtherInventory_Data)
            Dim groups As New List(Of GroupOfAlertDocumentFromOtherInventory_Data)
            ' The inner join drops documents whose type has no name in langID, while the left
            ' joins with IFNULL give empty names when a shop, target or vendor is missing; sorting
            ' by type, date and id lets the loop group by type and keeps each group in date order.
            Dim dt As DataTable = objDB.List("SELECT d.*, t.documenttypename, IFNULL(f.shopname, '') AS fromname, IFNULL(o.shopname, '') AS toname, IFNULL(v.vendorname, '') AS vendorname " &
                "FROM document d INNER JOIN documenttype t ON t.documenttypeid = d.documenttypeid AND t.langid = @p1 " &
                "LEFT JOIN shop_data f ON f.shopid = d.shopid LEFT JOIN shop_data o ON o.shopid = d.toinventoryid LEFT JOIN vendor v ON v.vendorid = d.vendorid " &
                "WHERE " & condition & " ORDER BY d.documenttypeid, d.documentdate, d.documentid", objCnn, inventoryID, langID)
            For Each row As DataRow In dt.Rows
                ' A new group starts whenever the type differs from the previous row's; types 1,
                ' 1, 3 give a group of two documents and then a group of one.
                If groups.Count = 0 OrElse groups(groups.Count - 1).DocumentTypeID <> row("documenttypeid") Then
                    groups.Add(New GroupOfAlertDocumentFromOtherInventory_Data With {.DocumentTypeID = row("documenttypeid"), .DocumentTypeName = row("documenttypename")})
                End If
                ' FromInventoryID repeats the owning shop id; documentnote, toinventoryid and the
                ' two batch columns are converted directly, so they cannot be NULL for a listed
                ' document.
                groups(groups.Count - 1).AlertDocumentList.Add(New AlertDocumentFromOtherInventory_Data With {
                    .DocumentID = row("documentid"), .ShopID = row("shopid"), .DocumentNumber = row("documentnumber"), .DocumentDate = row("documentdate"),
                    .DocumentNote = row("documentnote"), .DocumentStatus = row("documentstatus"), .FromInventoryID = row("shopid"), .FromInventoryName = row("fromname"),
                    .ToInventoryID = row("toinventoryid"), .ToInventoryName = row("toname"), .VendorName = row("vendorname"),
                    .DocumentBatchID = row("documentbatchid"), .DocumentBatchShopID = row("documentbatchshopid")})
            Next
            Return groups
        End Function
    End Class
End Namespace
