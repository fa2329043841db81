<%@ Application Inherits="databinding.Global" Language="C#" %>
