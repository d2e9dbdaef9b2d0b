<%@ WebService Language="C#" Class="Telerik.SpellExamplesVB.Programming.ServerApi.SpellCheckerServiceVB" %>
