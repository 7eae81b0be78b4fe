<%@ Application Inherits="AdHoc.Global" %>
