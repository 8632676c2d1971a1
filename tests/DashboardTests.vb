<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

'The dashboard over HTTP as start.sh serves it, signed in through the sign-in stand-in, on the sample data
Public Class DashboardTests
    ''' <summary>
    ''' SITE_URL overrides the site address; without it the tests expect the site on local port
    ''' 8080.
    ''' </summary>
    Shared ReadOnly Site As String = If(Environment.GetEnvironmentVariable("SITE_URL"), "http://127.0.0.1:8080/")
    ''' <summary>
    ''' The parameters that every default request carries: language 1, staff 2, role 2 and inventory
    ''' 1; tests change one of them to reach other data.
    ''' </summary>
    Const Query As String = "LangID=1&StaffID=2&StaffRoleID=2&InvenID=1"
    ''' <summary>
    ''' Connects straight to the database as the same user that the site uses, which the
    ''' process-list count in the first test depends on.
    ''' </summary>
    Const Database As String = "Server=127.0.0.1;Database=inventory;Uid=inventory;Pwd=inventory;SslMode=None"
    ''' <summary>
    ''' One signed-in client is shared by all tests, and its cookie container holds the forms
    ''' ticket; the assembly attribute runs the tests one at a time, so their data changes do not
    ''' overlap.
    ''' </summary>
    Shared ReadOnly Client As HttpClient = NewClient(True)

    Shared Function NewClient(ByVal signIn As Boolean) As HttpClient
        ' Redirects are not followed, so a test can see the 302 itself, as the sign-in check and
        ' the logout checks do.
        Dim c As New HttpClient(New HttpClientHandler With {.CookieContainer = New CookieContainer, .AllowAutoRedirect = False}) With {.BaseAddress = New Uri(Site)}
        ' Sign-in answers 302 Found; asserting it here stops a test early when the sign-in handler
        ' cannot be reached.
        If signIn Then Assert.Equal(HttpStatusCode.Found, c.GetAsync("login.aspx?user=tester").Result.StatusCode)
        Return c
    End Function

    Shared Function Page(Optional ByVal q As String = Query) As String
        ' GetStringAsync throws on any status other than success, so a redirect to logout makes
        ' the calling test fail here.
        Return Client.GetStringAsync("default.aspx?" & q).Result
    End Function

    'What the page rendered into one of its divs
    Shared Function Panel(ByVal html As String, ByVal id As String) As String
        ' The match is non-greedy: it ends at the first panel heading span whose id starts with lb
        ' or at the footer div, whichever comes first; if the div is not found the result is
        ' empty.
        Return Regex.Match(html, "<div id=""" & id & """>(.*?)(<h3><span id=""lb|<div id=""footer"")", RegexOptions.Singleline).Groups(1).Value
    End Function

    Shared Function Sql(ByVal statement As String) As Object
        Using cnn As New MySqlConnection(Database)
            cnn.Open()
            Return New MySqlCommand(statement, cnn).ExecuteScalar()
        End Using
    End Function

    <Fact>
    Sub PageShowsMenuFooterAndTextsInTheLanguageAsked()
        Dim english = Page()
        Assert.Contains("<div id=""menu""", english)
        Assert.Contains("<div id=""footer""", english)
        For Each expected In {"<span id=""lb1"">Documents Not Approved", "<span id=""lb2"">Documents From Other Branches", "<span id=""lb3"">Purchase Orders Not Received",
                          ">Document No.<", ">Sending Branch<", ">Document Date<", ">Receive Goods<", ">Receive</a>", ">Note<", ">From Branch<", ">To Branch<", ">Vendor<"}
            Assert.Contains(expected, english)
        Next
        ' The same page with LangID=2 must show the second language's texts for the same labels
        ' and headers, and a type name from that language.
        Dim thai = Page("LangID=2&StaffID=2&StaffRoleID=2&InvenID=1")
        For Each expected In {"<span id=""lb1"">เอกสารที่ยังไม่อนุมัติ", "<span id=""lb2"">เอกสารจากสาขาอื่น", "<span id=""lb3"">ใบสั่งซื้อที่ยังไม่ได้รับสินค้า",
                          ">เลขที่เอกสาร<", ">สาขาผู้ส่งของ<", ">วันที่ทำเอกสาร<", ">รับสินค้า<", ">รับของ</a>", ">หมายเหตุ<", ">จากสาขา<", ">ถึงสาขา<", ">ผู้จำหน่าย<", "ใบโอนสินค้า"}
            Assert.Contains(expected, thai)
        Next
        'each request gives its connection back: the site keeps one pooled connection, the tests another
        For n = 1 To 10
            Page()
        Next
        ' Ten requests that each left their connection open would push the count past 3.
        Assert.InRange(CInt(Sql("SELECT COUNT(*) FROM information_schema.processlist WHERE user = 'inventory'")), 1, 3)
    End Sub

    <Fact>
    Sub ControlPanelShowsTheRolesGroupsWithTheirItemLinks()
        ' Cutting at the next heading keeps the items of the other panels out of the checks.
        Dim cpanel = Panel(Page(), "cpanel")
        Assert.Contains("<b>Inventory Documents</span>", cpanel)
        Assert.Contains("<b>Stock Tools</span>", cpanel)
        'one link per transfer group; outside group 24 and for item 15097 in a new window
        Assert.Contains("href=""Inventory/TransferDocument.aspx?Action=1&LangID=1&StaffID=2&StaffRoleID=2&InvenID=1&DocumentTypeID=3&RequestDocumentTypeID=17"" target=""_blank""><img src=""images/icon/15047.png""", cpanel)
        Assert.Contains("&InvenID=1&DocumentTypeID=1000&RequestDocumentTypeID=1002"" target=""_blank""><img src=""images/icon/15047.png"" alt=""Booking Transfer"">", cpanel)
        Assert.Contains("&InvenID=1&DocumentTypeID=25&RequestDocumentTypeID=17&TranferDocumentTypeID=3"" target=""_blank""><img src=""images/icon/15079.png"" alt=""Receive From Transfer"">", cpanel)
        Assert.Contains("&InvenID=1&DocumentTypeID=17&RequestDocumentTypeID=17"" target=""_blank""><img src=""images/icon/15068.png"" alt=""Batch  Request"">", cpanel)
        Assert.Contains("TransferOutDocument.aspx?Action=1&LangID=1&StaffID=2&StaffRoleID=2&InvenID=1&DocumentTypeID=6&RequestDocumentTypeID=6"" target=""_blank"">", cpanel)
        ' This is the one link without a target, so the stock report opens in the same window.
        Assert.Contains("href=""Inventory/StockReport.aspx?Action=1&LangID=1&StaffID=2&StaffRoleID=2&InvenID=1"" ><img src=""images/icon/15001.png""", cpanel)
        Assert.Contains("StockCard.aspx?Action=1&LangID=1&StaffID=2&StaffRoleID=2&InvenID=1"" target=""_blank"">", cpanel)
    End Sub

    <Fact>
    Sub ControlPanelShowsOnlyTheItemsThatTheRulesAllow()
        Dim cpanel = Panel(Page(), "cpanel")
        ' Role 2 at inventory 1 sees icons 15057 and 15110 but not 15096 or 15002; other roles and
        ' inventories change the set, as the next two lines check.
        Assert.Contains("icon/15057.png", cpanel)
        Assert.Contains("icon/15110.png", cpanel)
        Assert.DoesNotContain("icon/15096.png", cpanel)
        Assert.DoesNotContain("icon/15002.png", cpanel)
        Assert.Contains("icon/15002.png", Panel(Page("LangID=1&StaffID=2&StaffRoleID=3&InvenID=2"), "cpanel"))
        Assert.DoesNotContain("icon/15068.png", Panel(Page("LangID=1&StaffID=2&StaffRoleID=2&InvenID=2"), "cpanel"))
        Try
            ' Swapping both feature flags swaps which items appear; Finally restores the sample
            ' values so the other tests see the data they expect.
            Sql("UPDATE property SET hastemplatefeature = 0, hasprefinishfeature = 1")
            cpanel = Panel(Page(), "cpanel")
            Assert.DoesNotContain("icon/15057.png", cpanel)
            Assert.DoesNotContain("icon/15110.png", cpanel)
            Assert.Contains("icon/15096.png", cpanel)
        Finally
            Sql("UPDATE property SET hastemplatefeature = 1, hasprefinishfeature = 0")
        End Try
    End Sub

    <Fact>
    Sub NotApprovedPanelGroupsThisInventorysWaitingDocuments()
        ' The not-approved panel groups inventory 1's status 1 documents by type, with the count
        ' of each group in parentheses.
        Dim panel = DashboardTests.Panel(Page(), "NotApprove")
        Assert.Contains("<span>Purchase Order (2)</span>", panel)
        Assert.Contains("<span>Transfer (2)</span>", panel)
        Assert.Contains("<span>Receive From Transfer (1)</span>", panel)
        ' A row lists the number, sending branch, date, note and vendor in that order, and the
        ' ampersand in the note arrives HTML-encoded.
        Assert.Contains("href=""Inventory/PurchaseDocument.aspx?Action=2&LangID=1&StaffID=2&StaffRoleID=2&InvenID=1&DocumentID=1&DocumentShopID=1"">PO-1001</a></td><td>Head Office</td><td>01/12/2026</td><td>Weekly stock &amp; milk</td><td>Fresh Foods Co.</td>", panel)
        Assert.Contains("href=""Inventory/PurchaseDocument_New.aspx?Action=2&LangID=1&StaffID=2&StaffRoleID=2&InvenID=1&DocumentID=2&DocumentShopID=1"">PO-1002", panel)
        Assert.Contains("href=""Inventory/TransferDocument.aspx?Action=2&DocumentTypeID=3&RequestDocumentTypeID=17&LangID=1&StaffID=2&StaffRoleID=2&InvenID=1&DocumentID=3&DocumentShopID=1"">TR-2001</a></td><td>Branch North</td>", panel)
        'a transfer in a packing batch opens its batch
        Assert.Contains("href=""Inventory/PackingManagement.aspx?Action=6&DocumentTypeID=3&RequestDocumentTypeID=17&LangID=1&StaffID=2&StaffRoleID=2&InvenID=1&DocumentID=1&DocumentShopID=1"">TR-2002", panel)
        Assert.Contains("href=""Inventory/ReceiveFromTransfer.aspx?Action=2&DocumentTypeID=25", panel)
        'another inventory's draft and an approved request are not waiting here
        Assert.DoesNotContain("TR-5001", panel)
        Assert.DoesNotContain("RQ-4001", panel)
    End Sub

    <Fact>
    Sub ReceiveFromPageSettingPicksTheReceivePage()
        Try
            ' receivefrompage = 1 switches the receive link to the compare page; Finally sets it
            ' back to 0.
            Sql("UPDATE property SET receivefrompage = 1")
            Assert.Contains("href=""Inventory/ReceiveCompareFromTranfer.aspx?Action=2&DocumentTypeID=25&RequestDocumentTypeID=17&TranferDocumentTypeID=3&LangID=1&StaffID=2&StaffRoleID=2&InvenID=1&DocumentID=5&DocumentShopID=1"">RT-3001", Panel(Page(), "NotApprove"))
        Finally
            Sql("UPDATE property SET receivefrompage = 0")
        End Try
    End Sub

    <Fact>
    Sub OtherBranchPanelShowsWhatOtherInventoriesSentAndItHasNotReceived()
        Dim panel = DashboardTests.Panel(Page(), "OtherBranch")
        Assert.Contains("<span>Transfer (1)</span>", panel)
        Assert.Contains("<span>Request (1)</span>", panel)
        ' The receive link carries Action=4 and names the sending shop as RefDocumentShopID.
        Assert.Contains("href=""Inventory/ReceiveFromTransfer.aspx?Action=4&DocumentTypeID=25&RequestDocumentTypeID=17&TranferDocumentTypeID=3&LangID=1&StaffID=2&StaffRoleID=2&InvenID=1&DocumentID=8&DocumentShopID=2&DocumentStatus=2&InvID=1&RefDocumentShopID=2"">TR-5002</a></td><td>Branch North</td><td>05/12/2026</td><td>From north</td>", panel)
        ' A request opens through a window.open call in script rather than through a plain link.
        Assert.Contains("window.open( 'Inventory/TranferAndPrepareOrderDocument.aspx?DocumentTypeID=17&LangID=1&StaffID=2&StaffRoleID=2&InvenID=1&DocumentID=9&DocumentShopID=3", panel)
        Assert.DoesNotContain("TR-5001", panel)
        Assert.DoesNotContain("TR-5003", panel)
        Try
            ' An approved document (status 2) that refers to document 8 of shop 2 counts as its
            ' receipt, so TR-5002 must leave the panel; Finally deletes it again.
            Sql("INSERT INTO document (documentid, shopid, documenttypeid, documentnumber, documentdate, documentstatus, refdocumentid, refshopid) VALUES (99, 1, 25, 'RT-9999', '2026-12-10', 2, 8, 2)")
            Assert.DoesNotContain("TR-5002", DashboardTests.Panel(Page(), "OtherBranch"))
        Finally
            Sql("DELETE FROM document WHERE documentid = 99")
        End Try
    End Sub

    <Fact>
    Sub PurchaseOrderPanelListsApprovedOrdersOfEveryInventoryNotReceived()
        Dim panel = DashboardTests.Panel(Page(), "PODocument")
        ' Branch North's order PO-7001 appears beside Head Office's, although the request names
        ' inventory 1.
        Assert.Contains("<span>Purchase Order (2)</span>", panel)
        Assert.Contains(">PO-1003</a></td><td>Head Office</td><td>07/12/2026</td><td>Fresh Foods Co.</td><td style=""text-align:center;""><a  href=""Inventory/ReceiveFromPO.aspx?Action=4&DocumentTypeID=2&LangID=1&StaffID=2&StaffRoleID=2&InvenID=1&DocumentID=12&DocumentShopID=1&DocumentStatus=2&InvID=1&RefDocumentShopID=1"">Receive</a>", panel)
        Assert.Contains("href=""Inventory/PurchaseDocument_New.aspx?Action=2&LangID=1&StaffID=2&StaffRoleID=2&InvenID=1&DocumentID=13&DocumentShopID=2"">PO-7001</a></td><td>Branch North</td>", panel)
        Assert.Contains("href=""Inventory/ReceiveFromPO_New.aspx?Action=4&DocumentTypeID=2", panel)
        Assert.DoesNotContain("PO-1004", panel)
        Assert.DoesNotContain("PO-1001", panel)
    End Sub

    <Fact>
    Sub OpeningThePageReleasesOnlyThisStaffsOpenDocuments()
        Try
            ' documentid + 1 gives document 1 holder 2 (the staff in the query) and document 2
            ' holder 3, so only the first should be released.
            Sql("UPDATE document SET currentaccessstaffid = documentid + 1 WHERE documentid IN (1, 2)")
            ' Existing batches are held by staff 2 and the added batch 2 by staff 3, so only the
            ' existing ones should return to 0.
            Sql("UPDATE documentbatch SET currentaccessstaffid = 2")
            Sql("INSERT INTO documentbatch VALUES (2, 1, 3)")
            Page()
            ' Expected: 0 for document 1, which was released, and 3 for document 2, which is kept.
            Assert.Equal("0,3", Sql("SELECT GROUP_CONCAT(currentaccessstaffid ORDER BY documentid) FROM document WHERE documentid IN (1, 2)"))
            Assert.Equal("0,3", Sql("SELECT GROUP_CONCAT(currentaccessstaffid ORDER BY documentbatchid) FROM documentbatch"))
        Finally
            ' Clears every holder and removes the extra batch so that the other tests start from
            ' the sample state.
            Sql("UPDATE document SET currentaccessstaffid = 0")
            Sql("DELETE FROM documentbatch WHERE documentbatchid = 2")
        End Try
    End Sub

    <Fact>
    Sub GuardsHideTheContentFromVisitorsAndSendBadQueriesToLogout()
        ' A client with no forms ticket still gets the page, but with its panels rendered empty.
        Dim anonymous = NewClient(False).GetStringAsync("default.aspx?" & Query).Result
        Assert.Contains("<div id=""cpanel""></div>", anonymous)
        Assert.Contains("<div id=""NotApprove""></div>", anonymous)
        ' A missing LangID, a non-numeric StaffID and a missing StaffRoleID must each redirect to
        ' logout.aspx instead of rendering the page.
        For Each q In {"StaffID=2&StaffRoleID=2&InvenID=1", "LangID=1&StaffID=x&StaffRoleID=2&InvenID=1", "LangID=1&StaffID=2&InvenID=1"}
            Dim response = Client.GetAsync("default.aspx?" & q).Result
            Assert.Equal(HttpStatusCode.Found, response.StatusCode)
            Assert.EndsWith("logout.aspx", response.Headers.Location.ToString)
        Next
    End Sub
End Class
