<%@ Control Inherits="UserControl_Menu" %>
<div id="menu" class="menu"><b>Inventory</b> | <a href="logout.aspx">Log out</a></div>
