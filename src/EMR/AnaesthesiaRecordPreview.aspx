<%@ Page Language="VB" AutoEventWireup="false" CodeBehind="AnaesthesiaRecordPreview.aspx.vb"
    Inherits="EMR_AnaesthesiaRecordPreview" %>

<!DOCTYPE html>
<html>
<head runat="server">
    <meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
    <title>Anaesthesia Record Preview</title>
    <style type="text/css">
        th { text-align: left; vertical-align: top; width: 25%; }
        td { white-space: pre-wrap; vertical-align: top; }
    </style>
</head>
<body>
    <form id="form1" runat="server">
    <div class="TitleDisplay">
        <label>Anaesthesia Record</label>
    </div>
    <div id="divNoRecord" runat="server" visible="false">
        No record found
    </div>
    <table id="tblRecord" runat="server" style="width: 100%;">
        <tr><th>Date</th><td id="lblDate" runat="server"></td></tr>
        <tr><th>O.R. No.</th><td id="lblORNo" runat="server"></td></tr>
        <tr><th>NPO Status</th><td id="lblNPOStatus" runat="server"></td></tr>
        <tr><th>Physical Status</th><td id="lblPhysical" runat="server"></td></tr>
        <tr><th>From</th><td id="lblTimeFrom" runat="server"></td></tr>
        <tr><th>To</th><td id="lblTimeTo" runat="server"></td></tr>
        <tr><th>Surgeons</th><td><ul id="ulSurgeons" runat="server"></ul></td></tr>
        <tr><th>Anaesthesiologists &amp; Assistants</th><td><ul id="ulAssistants" runat="server"></ul></td></tr>
        <tr><th>Type of Anaesthesia</th><td><ul id="ulAnaesthesia" runat="server"></ul></td></tr>
        <tr><th>Procedures</th><td><ul id="ulProcedures" runat="server"></ul></td></tr>
        <tr><th>Airway (Size)</th><td><ul id="ulAirway" runat="server"></ul></td></tr>
        <tr><th>Regional Anaesthesia (Technique, Medication)</th><td><ul id="ulRegional" runat="server"></ul></td></tr>
        <tr><th>IV Access</th><td><ul id="ulIVAccess" runat="server"></ul></td></tr>
        <tr><th>Laryngoscopy</th><td id="lblLaryngoscopy" runat="server"></td></tr>
        <tr><th>Pack</th><td id="lblPack" runat="server"></td></tr>
        <tr><th>Regional Details</th><td id="lblRegionalDetails" runat="server"></td></tr>
        <tr><th>Estimated Blood Loss</th><td id="lblBloodLoss" runat="server"></td></tr>
        <tr><th>Duration of Surgery</th><td id="lblDurationSurgery" runat="server"></td></tr>
        <tr><th>Duration of Anaesthesia</th><td id="lblDurationAnaesthesia" runat="server"></td></tr>
        <tr><th>Intraoperative Course</th><td id="lblIntraoperative" runat="server"></td></tr>
        <tr><th>Intraoperative Investigations</th><td id="lblInvestigations" runat="server"></td></tr>
        <tr><th>Special Instructions</th><td id="lblSpecialInstructions" runat="server"></td></tr>
        <tr><th>Medication</th><td id="lblMedication" runat="server"></td></tr>
    </table>
    </form>
</body>
</html>
