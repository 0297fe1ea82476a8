<%@ Application Inherits="CalneVex.Global_asax" %>
