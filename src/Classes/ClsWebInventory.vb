Namespace ClsWebInventory
    Public Class Shop_Data
        Public Property ShopID As Integer
        Public Property ShopName As String
    End Class

    Public Class PropertyValue_Data
        Public Property ReceiveFromPage As Integer
        Public Property HasTemplateFeature As Integer
        Public Property HasPrefinishFeature As Integer
    End Class

    Public Class PermissionGroup_Data
        Public Property PermissionGroupID As Integer
        Public Property PermissionGroupName As String
        Public Property PermissionItem As New List(Of PermissionItem_Data)
    End Class

    Public Class PermissionItem_Data
        Public Property PermissionItemID As Integer
        Public Property PermissionItemName As String
        Public Property PermissionItemURL As String
    End Class

    Public Class Shops
        'Inventories that the staff role may use
        Public Shared Sub InventoryDefault(ByVal objDB As CDBUtil, ByVal objCnn As MySqlConnection, ByVal staffRoleID As Integer, ByVal inventoryList As List(Of Shop_Data), ByVal tagIDs As String)
            ' The inner join keeps only shops that have a staffroleinventory row for this role, so
            ' a role with none adds nothing; rows are appended, so anything already in
            ' inventoryList stays at its front.
            Dim dt As DataTable = objDB.List("SELECT s.shopid, s.shopname FROM shop_data s INNER JOIN staffroleinventory r ON r.shopid = s.shopid WHERE r.staffroleid = @p0 ORDER BY s.shopid", objCnn, staffRoleID)
            For Each row As DataRow In dt.Rows
                ' The row values are Object and are converted late-bound into Integer and String;
                ' a NULL in either column cannot be converted.
                inventoryList.Add(New Shop_Data With {.ShopID = row("shopid"), .ShopName = row("shopname")})
            Next
        End Sub

        Public Shared Function GetPropertyValue(ByVal objDB As CDBUtil, ByVal objCnn As MySqlConnection) As PropertyValue_Data
            Dim data As New PropertyValue_Data
            ' Every row of property is read in turn and each overwrites the one before, so the
            ' last row's values remain; an empty table returns all three as 0.
            For Each row As DataRow In objDB.List("SELECT receivefrompage, hastemplatefeature, hasprefinishfeature FROM property", objCnn).Rows
                data.ReceiveFromPage = row("receivefrompage")
                data.HasTemplateFeature = row("hastemplatefeature")
                data.HasPrefinishFeature = row("hasprefinishfeature")
            Next
            Return data
        End Function

        'Releases the documents that the staff member holds open
        Public Shared Sub ClearCurrentStaffAccessDocument(ByVal objDB As CDBUtil, ByVal objCnn As MySqlConnection, ByVal staffID As Integer)
            ' Sets the holder back to 0 only on documents that this staff member holds; documents
            ' held by others keep their holder.
            objDB.Execute("UPDATE document SET currentaccessstaffid = 0 WHERE currentaccessstaffid = @p0", objCnn, staffID)
        End Sub

        Public Shared Sub ClearCurrentStaffAccessDocumentBatch(ByVal objDB As CDBUtil, ByVal objCnn As MySqlConnection, ByVal staffID As Integer)
            ' The same release for document batches; the two updates are separate statements, so
            ' one can succeed while the other fails.
            objDB.Execute("UPDATE documentbatch SET currentaccessstaffid = 0 WHERE currentaccessstaffid = @p0", objCnn, staffID)
        End Sub
    End Class

    Public Class Permission
        'The groups in which the staff role has items, each with those items, names in the language asked for
        Public Shared Function PermissionItemData(ByVal objDB As CDBUtil, ByVal objCnn As MySqlConnection, ByVal staffRoleID As Integer, ByVal langID As Integer) As List(Of PermissionGroup_Data)
            Dim groups As New List(Of PermissionGroup_Data)
            ' @p1 (langID) filters both joins, so every name comes in one language and an item or
            ' group with no row in that language drops out; sorting by group and then item is what
            ' lets the loop below group rows in one pass.
            Dim dt As DataTable = objDB.List("SELECT g.permissiongroupid, g.permissiongroupname, i.permissionitemid, i.permissionitemname, i.permissionitemurl " &
                "FROM staffpermission p INNER JOIN permissionitem i ON i.permissionitemid = p.permissionitemid AND i.langid = @p1 " &
                "INNER JOIN permissiongroup g ON g.permissiongroupid = i.permissiongroupid AND g.langid = @p1 " &
                "WHERE p.staffroleid = @p0 ORDER BY g.permissiongroupid, i.permissionitemid", objCnn, staffRoleID, langID)
            For Each row As DataRow In dt.Rows
                ' A new group starts whenever the group id differs from the last group's, and the
                ' sort keeps each group's rows together; rows with group ids 1, 1, 2 give two
                ' groups, the first with two items.
                If groups.Count = 0 OrElse groups(groups.Count - 1).PermissionGroupID <> row("permissiongroupid") Then
                    groups.Add(New PermissionGroup_Data With {.PermissionGroupID = row("permissiongroupid"), .PermissionGroupName = row("permissiongroupname")})
                End If
                ' Each row becomes an item of the most recent group, so items keep the id order of
                ' the query.
                groups(groups.Count - 1).PermissionItem.Add(New PermissionItem_Data With {.PermissionItemID = row("permissionitemid"), .PermissionItemName = row("permissionitemname"), .PermissionItemURL = row("permissionitemurl")})
            Next
            Return groups
        End Function
    End Class
End Namespace
