// RA bills (RABillGeneration, RABillApprove, RABillBrowse) and ReportsbyCategory: the pickers filled from the pages'
// WebMethods (projects and contractors from accountslinkages.aspx, states from RaiseWorkOrder.aspx), each choice copied
// into the hidden field the page's code reads, the bill summary totalled and the buttons joined to their WebMethods.

function RAField(idEnd) { return document.querySelector('[id$="' + idEnd + '"]'); }
function RAValue(idEnd) { var field = RAField(idEnd); return field ? field.value : ''; }
function RASet(idEnd, value) { var field = RAField(idEnd); if (field) field.value = value; }
function RANumber(text) { var n = parseFloat(String(text).replace(/,/g, '')); return isNaN(n) ? 0 : n; }
// RAIn(element, id): the control of that id inside a grid row (Mono suffixes the ids of rows' controls with "_n").
function RAIn(element, id) {
    var found = element.querySelectorAll('[id*="_' + id + '"]'), pattern = new RegExp('_' + id + '(_\\d+)?$');
    for (var i = 0; i < found.length; i++) if (pattern.test(found[i].id)) return found[i];
    return null;
}
function RAIsoDate(text) { var p = text.split(/[\/-]/); return p.length == 3 ? p[2] + '-' + p[1] + '-' + p[0] : text; }

// RAList(page, method, data, idEnd, text, value, hidden, changed): fills a drop-down from a WebMethod's Data; changed runs
// on each choice (and after filling, when the hidden field already holds one).
function RAList(method, data, idEnd, text, value, hidden, changed) {
    PageCall(method, data, function (r) {
        var list = FillList(idEnd, r.Data || [], text, value, hidden);
        if (!list) return;
        list.rows = r.Data || [];
        if (changed && !list.raChanged) { list.addEventListener('change', function () { changed(list); }); list.raChanged = true; }
    });
}
function RARow(list) {
    for (var i = 0; i < (list.rows || []).length; i++) if (String(list.rows[i][list.raValue || 'Id']) === list.value) return list.rows[i];
    return null;
}

// ---- RABillGeneration.aspx ----
function RAGenWorkOrders() {
    RAList('RABillGeneration.aspx/GETWONO', { ProjNo: parseInt(RAValue('hdProjNo'), 10) || 0, Cont: parseInt(RAValue('hdContractor'), 10) || 0 },
        'ddlWONo', 'Name', 'Id', 'hdWONo', RAGenWorkOrder);
}
// A work order chosen: its type, executing contractors, state and the percentages and accounts the bill uses.
function RAGenWorkOrder(list) {
    var wo = parseInt(list.value, 10) || 0, row = RARow(list);
    RASet('hdWOtype', row ? row.WOType_Id : 0);
    RASet('hdWOTypeId', row ? row.WOType_Id : 0);
    RAList('RABillGeneration.aspx/GETExecutedBy', { WONO: wo }, 'ddlExecutedBy', 'Name', 'Id', 'hdExeBy');
    PageCall('RABillGeneration.aspx/GETWOAcctAmountPer', { WONO: wo }, function (r) {
        var a = (r.Data || [])[0];
        if (!a) return;
        RASet('TDSAC', a.TDS_Account); RASet('TDSPER', a.TDS_Per); RASet('WCTACNO', a.WCT_AC_No); RASet('WCTPER', a.WCT_Per);
        RASet('WCTONPER', a.WCT_On_Per);
        RASet('hdfLABOURCESSONPERVal', a.Labour_Cess_OnPer); RASet('hdfLABOURCESSPERVal', a.Labour_Cess_Per); RASet('hdfINSURANCEPERVal', a.Insurance_Cess_Per);
        RASet('hdState', a.State_Id);
        var state = RAField('ddlstateContractorwise');
        if (state) state.value = String(a.State_Id);
    });
}
// The bill summary (grdConf): gross, retention, service tax, VAT and GST of the ticked lines; WCT and TDS at the work
// order's percentages on the bases the Basis column names; the net adds up rows A to O by their +/- column.
function RAGenTotals() {
    var grid = RAField('grdConf');
    if (!grid) return;
    var sum = { A: 0, F: 0, G: 0, H: 0, I: 0 };
    var lines = document.querySelectorAll('input[name*="gvWorkOrder"][name$="$chkSelect"]');
    for (var i = 0; i < lines.length; i++) {
        if (!lines[i].checked) continue;
        var tr = lines[i].closest('tr');
        var amount = function (id) { var l = RAIn(tr, id); return l ? RANumber(l.textContent) : 0; };
        sum.A += amount('lblCurrAmt'); sum.F += amount('lblCurrRet'); sum.G += amount('lblTotalTaxP'); sum.H += amount('lblSTax'); sum.I += amount('lblVAT');
    }
    var rows = {}, boxes = grid.querySelectorAll('input[name$="$txtAmount"]');
    for (var j = 0; j < boxes.length; j++) {
        var row = boxes[j].closest('tr'), sr = RAIn(row, 'lblSrNo');
        if (!sr || row.parentNode.closest('table') !== grid) continue;
        rows[sr.textContent] = { box: boxes[j], sign: row.cells[3].textContent.trim(), percent: row.cells[2] };
        // disabled boxes are not posted: read-only ones are, and the page's code reads them
        if (boxes[j].disabled) { boxes[j].disabled = false; boxes[j].readOnly = true; }
    }
    if (!rows.A || !rows.P) return;
    var put = function (sr, value) { rows[sr].box.value = value.toFixed(2); };
    for (var k in sum) put(k, sum[k]);
    var adv = RANumber(rows.D.box.value);
    put('J', (sum.A - adv) * RANumber(RAValue('WCTPER')) * RANumber(RAValue('WCTONPER')) * 0.0001);
    rows.J.percent.textContent = RAValue('WCTPER');
    put('K', (sum.A - adv + sum.I) * RANumber(RAValue('TDSPER')) * 0.01);
    rows.K.percent.textContent = RAValue('TDSPER');
    var net = 0;
    'ABCDEFGHIJKLMNO'.split('').forEach(function (sr) { if (rows[sr]) net += (rows[sr].sign == '-' ? -1 : 1) * RANumber(rows[sr].box.value); });
    put('P', net);
}
function RAGenLoad() {
    if (!RAField('ddlBillTypeDrCr')) return;
    RAList('accountslinkages.aspx/GetProjectList', {}, 'ddlProject', 'Name', 'Id', 'hdProjNo', RAGenWorkOrders);
    RAList('accountslinkages.aspx/GetContractorListGUIDWISE', {}, 'ddlContract', 'Name', 'Id', 'hdContractor', function (list) {
        RAGenWorkOrders();
        RAList('RaiseWorkOrder.aspx/GetState', { contractorid: parseInt(list.value, 10) || 0 }, 'ddlstateContractorwise', 'State_Name', 'State_Id', 'hdState');
    });
    RAGenWorkOrders();
    if (RAValue('hdWONo') != '0') {
        RAList('RABillGeneration.aspx/GETExecutedBy', { WONO: parseInt(RAValue('hdWONo'), 10) }, 'ddlExecutedBy', 'Name', 'Id', 'hdExeBy');
        PageCall('RaiseWorkOrder.aspx/GetState', { contractorid: parseInt(RAValue('hdContractor'), 10) || 0 }, function (r) {
            FillList('ddlstateContractorwise', r.Data || [], 'State_Name', 'State_Id', 'hdState');
        });
    }
    RAList('RABillGeneration.aspx/GetRABillType', { cat_id: 0 }, 'ddlBillType', 'RABillType_Name', 'RABillType_Id', 'hdbilltype');
    RAGenTotals();
    var grid = RAField('grdConf'), lines = RAField('gvWorkOrder');
    if (grid && !grid.raTotals) { grid.addEventListener('input', RAGenTotals); grid.raTotals = true; }
    if (lines && !lines.raTotals) { lines.addEventListener('change', RAGenTotals); lines.raTotals = true; }
}

// ---- RABillApprove.aspx ----
function RAApproveBills() {
    RAList('RABillApprove.aspx/GetWONOANDRABillNo', { projNo: parseInt(RAValue('hdProjNo'), 10) || 0, WONo: parseInt(RAValue('hdWONO'), 10) || 0,
        Checked: RAField('chkPending') && RAField('chkPending').checked ? 1 : 0 }, 'ddlRABillNo', 'RABill_SrNo', 'RA_BillNo', 'hdWONORABillNo');
}
function RAApproveWorkOrders() {
    RAList('RABillApprove.aspx/GetWONO', { projNo: parseInt(RAValue('hdProjNo'), 10) || 0 }, 'ddlWONo', 'Name', 'Id', 'hdWONO', RAApproveBills);
    RAApproveBills();
}
function RAApproveLoad() {
    if (!RAField('hdWONORABillNo')) return;
    RAList('accountslinkages.aspx/GetProjectList', {}, 'ddlProject', 'Name', 'Id', 'hdProjNo', RAApproveWorkOrders);
    RAApproveWorkOrders();
    var pending = RAField('chkPending');
    if (pending && !pending.raChanged) { pending.addEventListener('change', RAApproveBills); pending.raChanged = true; }
}

// ---- RABillBrowse.aspx ----
function RABrowseWorkOrders() {
    var proj = parseInt(RAValue('hdProjNo'), 10) || 0;
    RAList('workorderbrowse.aspx/GetWorkOrderListFromWODetailUC', { ProjNo: proj, Cont: parseInt(RAValue('hdContractor'), 10) || 0, labour: parseInt(RAValue('hdLabourList'), 10) || 0 },
        'ddlWONo', 'Name', 'Id', 'hdWONo', RABrowseBills);
    RABrowseBills();
}
function RABrowseBills() {
    var wo = parseInt(RAValue('hdWONo'), 10) || 0;
    RAList('RABillBrowse.aspx/GETRAbillNo', { WONO: wo }, 'ddlRABillNo', 'RABill_SrNo', 'RA_BillNo', 'hdRabillNo');
    RAList('workorderbrowse.aspx/GetWORevisionNumber', { ProjNo: parseInt(RAValue('hdProjNo'), 10) || 0, WONO: wo }, 'ddlWORevNo', 'Revision', 'Revision', 'hdWORevision');
}
function RABrowseProject(list) {
    var row = RARow(list);
    RASet('hdLibNo', row ? row.Lib_No : 0);
    RASet('hdProjName', row ? row.Name : '');
    RABrowseLabour();
    RABrowseWorkOrders();
}
function RABrowseLabour() {
    RAList('WorkCompletionBrowse.aspx/GETLabour', { ProjNo: parseInt(RAValue('hdProjNo'), 10) || 0, Libno: parseInt(RAValue('hdLibNo'), 10) || 0 },
        'ddlLabour', 'Name', 'Id', 'hdLabourList', RABrowseWorkOrders);
}
// The bill the report is of: the one clicked in the list, else the one of the filter.
function RABrowseQuery(fileName) {
    return 'FileName=' + fileName + '&ProjId=' + RAValue('hdProjNo') + '&WONo=' + (RAValue('hdViewWONO') || RAValue('hdWONo')) +
        '&RaBillsNo=' + (RAValue('hdViewRANO') || RAValue('hdRabillNo')) + '&LabourNo=' + RAValue('hdLabourList') + '&ContractorID=' + RAValue('hdContractor') +
        '&Status=' + RAValue('hdStatus') + '&TreeID=' + RAValue('hdWBSTreeid') + '&dtFromDate=' + RAIsoDate(RAValue('txtFromDate')) + '&dtToDate=' + RAIsoDate(RAValue('txtToDate'));
}
function RABrowsePrint(fileName) {
    PrintReport('ViewWOBudgetReport.aspx?' + encodeURI(RABrowseQuery(fileName)));
    return false;
}
function RABrowseExcel() {
    PageMethods.ExcelSummary('1', RAValue('hdProjNo'), RAValue('hdWBSTreeid'), RAValue('hdContractor'), RAValue('hdLabourList'), RAValue('hdWONo'),
        RAValue('hdWORevision'), RAValue('hdRabillNo'), RAIsoDate(RAValue('txtFromDate')), RAIsoDate(RAValue('txtToDate')), RAValue('hdStatus'),
        function (r) { ExportExcelCodeBehind(JSON.parse(r)); });
    return false;
}
function RABrowseLoad() {
    if (!RAField('rdbtnApprovedlst')) return;
    RAList('accountslinkages.aspx/GetProjectList', {}, 'ddlProject', 'Name', 'Id', 'hdProjNo', RABrowseProject);
    RAList('accountslinkages.aspx/GetContractorListGUIDWISE', {}, 'ddlContract', 'Name', 'Id', 'hdContractor', RABrowseWorkOrders);
    RABrowseLabour();
    RABrowseWorkOrders();
    var status = RAField('rdbtnApprovedlst');
    status.value = RAValue('hdStatus') || '0';
    status.onchange = function () { RASet('hdStatus', status.value); };
    var buttons = { btnPrint: function () { return RABrowsePrint('RABill'); }, btnPrintMat: function () { return RABrowsePrint('RABillMaterial'); }, btnExcel: RABrowseExcel };
    for (var id in buttons) { var button = RAField(id); if (button) button.onclick = buttons[id]; }
}

// On load and after each partial postback (the pickers sit in UpdatePanels, which render them anew).
function RAPageLoad() {
    RAGenLoad();
    RAApproveLoad();
    RABrowseLoad();
}
window.addEventListener('load', function () {
    RAPageLoad();
    if (window.Sys && Sys.WebForms) Sys.WebForms.PageRequestManager.getInstance().add_endRequest(RAPageLoad);
});
