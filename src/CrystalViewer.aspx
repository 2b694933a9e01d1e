<%@ Page AutoEventWireup="false" Inherits="CrystalViewer" %>
