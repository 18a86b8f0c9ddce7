<%@ Application Inherits="Madlib.Global" %>
