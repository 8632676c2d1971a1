-- Sample data for the dashboard: staff role 2 at inventory 1 (Head Office)
INSERT INTO shop_data VALUES (1, 'Head Office'), (2, 'Branch North'), (3, 'Branch South');
INSERT INTO staffroleinventory VALUES (2, 1), (2, 2), (2, 3), (3, 2);
INSERT INTO vendor VALUES (1, 'Fresh Foods Co.'), (2, 'Paper Supply Ltd.');
INSERT INTO property VALUES (0, 1, 0);

INSERT INTO permissiongroup VALUES (23, 1, 'Inventory Documents'), (23, 2, 'เอกสารคลังสินค้า'), (24, 1, 'Stock Tools'), (24, 2, 'เครื่องมือสต็อก');
INSERT INTO permissionitem VALUES
(15047, 1, 23, 'Transfer', 'Inventory/TransferDocument.aspx?Action=1'), (15047, 2, 23, 'โอนสินค้า', 'Inventory/TransferDocument.aspx?Action=1'),
(15048, 1, 23, 'Request', 'Inventory/RequestDocument.aspx?Action=1'), (15048, 2, 23, 'ขอเบิกสินค้า', 'Inventory/RequestDocument.aspx?Action=1'),
(15068, 1, 23, 'Packing', 'Inventory/PackingManagement.aspx?Action=1'), (15068, 2, 23, 'จัดของ', 'Inventory/PackingManagement.aspx?Action=1'),
(15079, 1, 23, 'Receive', 'Inventory/ReceiveFromTransfer.aspx?Action=1'), (15079, 2, 23, 'รับสินค้า', 'Inventory/ReceiveFromTransfer.aspx?Action=1'),
(15119, 1, 23, 'Transfer With Cost', 'Inventory/TransferWithCostDocument.aspx?Action=1'), (15119, 2, 23, 'โอนสินค้าพร้อมต้นทุน', 'Inventory/TransferWithCostDocument.aspx?Action=1'),
(15120, 1, 23, 'Receive With Cost', 'Inventory/ReceiveFromTransferWithCostDocument.aspx?Action=1'), (15120, 2, 23, 'รับสินค้าพร้อมต้นทุน', 'Inventory/ReceiveFromTransferWithCostDocument.aspx?Action=1'),
(15130, 1, 23, 'Transfer Out', 'Inventory/TransferOutDocument.aspx?Action=1'), (15130, 2, 23, 'โอนออก', 'Inventory/TransferOutDocument.aspx?Action=1'),
(15001, 1, 24, 'Stock Report', 'Inventory/StockReport.aspx?Action=1'), (15001, 2, 24, 'รายงานสต็อก', 'Inventory/StockReport.aspx?Action=1'),
(15057, 1, 24, 'Document Template', 'Inventory/DocumentTemplate.aspx?Action=1'), (15057, 2, 24, 'แม่แบบเอกสาร', 'Inventory/DocumentTemplate.aspx?Action=1'),
(15096, 1, 24, 'Prefinish', 'Inventory/PrefinishDocument.aspx?Action=1'), (15096, 2, 24, 'วัตถุดิบกึ่งสำเร็จ', 'Inventory/PrefinishDocument.aspx?Action=1'),
(15097, 1, 24, 'Stock Card', 'Inventory/StockCard.aspx?Action=1'), (15097, 2, 24, 'สต็อกการ์ด', 'Inventory/StockCard.aspx?Action=1'),
(15110, 1, 24, 'Template Order', 'Inventory/TemplateOrder.aspx?Action=1'), (15110, 2, 24, 'สั่งตามแม่แบบ', 'Inventory/TemplateOrder.aspx?Action=1'),
(15002, 1, 24, 'Vendor Setup', 'Inventory/VendorSetup.aspx?Action=1'), (15002, 2, 24, 'ตั้งค่าผู้จำหน่าย', 'Inventory/VendorSetup.aspx?Action=1');
INSERT INTO staffpermission VALUES (2, 15047), (2, 15048), (2, 15068), (2, 15079), (2, 15119), (2, 15120), (2, 15130),
(2, 15001), (2, 15057), (2, 15096), (2, 15097), (2, 15110), (3, 15002);

INSERT INTO documenttype VALUES (1, 1, 'Purchase Order'), (1, 2, 'ใบสั่งซื้อ'), (2, 1, 'Receive From PO'), (2, 2, 'รับสินค้าจากใบสั่งซื้อ'),
(3, 1, 'Transfer'), (3, 2, 'ใบโอนสินค้า'), (17, 1, 'Request'), (17, 2, 'ใบขอเบิก'), (25, 1, 'Receive From Transfer'), (25, 2, 'รับสินค้าจากการโอน'),
(1000, 1, 'Booking Transfer'), (1000, 2, 'ใบโอนจอง'), (1001, 1, 'Receive Booking'), (1001, 2, 'รับสินค้าจอง'), (1002, 1, 'Booking Request'), (1002, 2, 'ใบขอจอง');
INSERT INTO transfergroup VALUES (1, 17, 3, 25, 1), (2, 1002, 1000, 1001, 2);

INSERT INTO documentbatch VALUES (1, 1, 0);
-- (documentid, shopid, type, number, date, note, status, toinventoryid, vendorid, documentheader, refdocumentid, refshopid, batchid, batchshopid, currentaccessstaffid)
INSERT INTO document VALUES
(1, 1, 1, 'PO-1001', '2026-12-01', 'Weekly stock & milk', 1, 0, 1, 0, 0, 0, 0, 0, 0),
(2, 1, 1, 'PO-1002', '2026-12-02', 'New format', 1, 0, 2, 1, 0, 0, 0, 0, 0),
(3, 1, 3, 'TR-2001', '2026-12-03', 'To north', 1, 2, 0, 0, 0, 0, 0, 0, 0),
(4, 1, 3, 'TR-2002', '2026-12-03', 'Packed', 1, 3, 0, 0, 0, 0, 1, 1, 0),
(5, 1, 25, 'RT-3001', '2026-12-04', '', 1, 0, 0, 0, 0, 0, 0, 0, 0),
(6, 1, 17, 'RQ-4001', '2026-12-04', 'Approved request', 2, 2, 0, 0, 0, 0, 0, 0, 0),
(7, 2, 3, 'TR-5001', '2026-12-05', 'Other branch draft', 1, 1, 0, 0, 0, 0, 0, 0, 0),
(8, 2, 3, 'TR-5002', '2026-12-05', 'From north', 2, 1, 0, 0, 0, 0, 0, 0, 0),
(9, 3, 17, 'RQ-6001', '2026-12-06', 'South asks', 2, 1, 0, 0, 0, 0, 0, 0, 0),
(10, 2, 3, 'TR-5003', '2026-12-06', 'Already received', 2, 1, 0, 0, 0, 0, 0, 0, 0),
(11, 1, 25, 'RT-3002', '2026-12-07', 'Receives TR-5003', 2, 0, 0, 0, 10, 2, 0, 0, 0),
(12, 1, 1, 'PO-1003', '2026-12-07', 'Open order', 2, 0, 1, 0, 0, 0, 0, 0, 0),
(13, 2, 1, 'PO-7001', '2026-12-08', 'North order', 2, 0, 2, 1, 0, 0, 0, 0, 0),
(14, 1, 1, 'PO-1004', '2026-12-08', 'Received order', 2, 0, 1, 0, 0, 0, 0, 0, 0),
(15, 1, 2, 'RP-8001', '2026-12-09', 'Receives PO-1004', 2, 0, 0, 0, 14, 1, 0, 0, 0);
