<%@ Control Inherits="UserControl_Footer" %>
<div id="footer" class="footer">Inventory dashboard</div>
