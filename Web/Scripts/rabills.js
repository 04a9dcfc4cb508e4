// RA bills (RABillGeneration, RABillApprove, RABillBrowse) and ReportsbyCategory: the pickers filled from the pages'
// WebMethods (projects and contractors from accountslinkages.aspx, states from RaiseWorkOrder.aspx), each choice copied
// into the hidden field the page's code reads, the bill summary totalled and the buttons joined to their WebMethods.

function RANumber(text) { var n = parseFloat(String(text).replace(/,/g, '')); return isNaN(n) ? 0 : n; }
// RAIn(element, id): the control of that id inside a grid row (Mono suffixes the ids of rows' controls with "_n").
function RAIn(element, id) {
    var found = element.querySelectorAll('[id*="_' + id + '"]'), pattern = new RegExp('_' + id + '(_\\d+)?$');
    for (var i = 0; i < found.length; i++) if (pattern.test(found[i].id)) return found[i];
    return null;
}
function RAIsoDate(text) { var p = text.split(/[\/-]/); return p.length == 3 ? p[2] + '-' + p[1] + '-' + p[0] : text; }

function RARow(list) {
    for (var i = 0; i < (list.rows || []).length; i++) if (String(list.rows[i].Id) === list.value) return list.rows[i];
    return null;
}

// ---- RABillGeneration.aspx ----
function RAGenWorkOrders() {
    ListFrom('RABillGeneration.aspx/GETWONO', { ProjNo: parseInt(FieldValue('hdProjNo'), 10) || 0, Cont: parseInt(FieldValue('hdContractor'), 10) || 0 },
        'ddlWONo', 'Name', 'Id', 'hdWONo', RAGenWorkOrder);
}
// A work order chosen: its type, executing contractors, state and the percentages and accounts the bill uses.
function RAGenWorkOrder(list) {
    var wo = parseInt(list.value, 10) || 0, row = RARow(list);
    SetField('hdWOtype', row ? row.WOType_Id : 0);
    SetField('hdWOTypeId', row ? row.WOType_Id : 0);
    ListFrom('RABillGeneration.aspx/GETExecutedBy', { WONO: wo }, 'ddlExecutedBy', 'Name', 'Id', 'hdExeBy');
    PageCall('RABillGeneration.aspx/GETWOAcctAmountPer', { WONO: wo }, function (r) {
        var a = (r.Data || [])[0];
        if (!a) return;
        SetField('TDSAC', a.TDS_Account); SetField('TDSPER', a.TDS_Per); SetField('WCTACNO', a.WCT_AC_No); SetField('WCTPER', a.WCT_Per);
        SetField('WCTONPER', a.WCT_On_Per);
        SetField('hdfLABOURCESSONPERVal', a.Labour_Cess_OnPer); SetField('hdfLABOURCESSPERVal', a.Labour_Cess_Per); SetField('hdfINSURANCEPERVal', a.Insurance_Cess_Per);
        SetField('hdState', a.State_Id);
        var state = Field('ddlstateContractorwise');
        if (state) state.value = String(a.State_Id);
    });
}
// The bill summary (grdConf): gross, retention, service tax, VAT and GST of the ticked lines; WCT and TDS at the work
// order's percentages on the bases the Basis column names; the net adds up rows A to O by their +/- column.
function RAGenTotals() {
    var grid = Field('grdConf');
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
    put('J', (sum.A - adv) * RANumber(FieldValue('WCTPER')) * RANumber(FieldValue('WCTONPER')) * 0.0001);
    rows.J.percent.textContent = FieldValue('WCTPER');
    put('K', (sum.A - adv + sum.I) * RANumber(FieldValue('TDSPER')) * 0.01);
    rows.K.percent.textContent = FieldValue('TDSPER');
    var net = 0;
    'ABCDEFGHIJKLMNO'.split('').forEach(function (sr) { if (rows[sr]) net += (rows[sr].sign == '-' ? -1 : 1) * RANumber(rows[sr].box.value); });
    put('P', net);
}
// The TDS account deducted (hdlDeductTDS, TDSAC) and its percentage (TDSPER).
function RAGenTDS(list) {
    SetField('TDSAC', list.value);
    PageCall('RABillGeneration.aspx/GetTDSAccountDetails', { TDSAC: parseInt(list.value, 10) || 0 }, function (r) {
        SetField('TDSPER', (r.Data || [])[0] ? r.Data[0].TDS_Per : 0);
        RAGenTotals();
    });
}
function RAGenTDSAccounts() {
    ListFrom('RaiseWorkOrder.aspx/GetTDSAccountList', { projNo: parseInt(FieldValue('hdProjNo'), 10) || 0 }, 'ddlDeductTDS', 'account_name', 'account_no', 'hdlDeductTDS', RAGenTDS);
}
// A line's tax scheme changed: its taxes on the line's amount (GetTaxCalculationsDetails1) into its tax table.
function RAGenTaxScheme(list) {
    var tr = list.closest('tr'), amount = RAIn(tr, 'lblCurrAmt');
    PageCall('RABillGeneration.aspx/GetTaxCalculationsDetails1', { taxSchemeid: parseInt(list.value, 10) || 0, BasAmt: amount ? RANumber(amount.textContent) : 0 }, function (r) {
        var tax = (r.Data || [])[0], total = 0;
        if (!tax) return;
        var rows = RAIn(tr, 'tbldetailsTax') ? RAIn(tr, 'tbldetailsTax').querySelectorAll('tr') : [];
        for (var i = 1; i < rows.length && i <= 8; i++) {
            RAIn(rows[i], 'hdTax_Amount').value = tax['Tax_' + i];
            rows[i].cells[1].lastChild.textContent = tax['Tax_' + i];
            rows[i].cells[2].textContent = tax['Tax' + i + '_Pro'];
            rows[i].cells[3].textContent = tax['Tax' + i + '_Rec'];
        }
        for (var k = 1; k <= 8; k++) total += RANumber(tax['Tax' + k + '_Pro']);
        RAIn(tr, 'lblTotalTaxP').textContent = total.toFixed(2);
        RAGenTotals();
    });
}
function RAGenLoad() {
    if (!Field('ddlBillTypeDrCr')) return;
    ListFrom('accountslinkages.aspx/GetProjectList', {}, 'ddlProject', 'Name', 'Id', 'hdProjNo', function () { RAGenWorkOrders(); RAGenTDSAccounts(); });
    ListFrom('accountslinkages.aspx/GetContractorListGUIDWISE', {}, 'ddlContract', 'Name', 'Id', 'hdContractor', function (list) {
        RAGenWorkOrders();
        ListFrom('RaiseWorkOrder.aspx/GetState', { contractorid: parseInt(list.value, 10) || 0 }, 'ddlstateContractorwise', 'State_Name', 'State_Id', 'hdState');
    });
    RAGenWorkOrders();
    RAGenTDSAccounts();
    // the contractor's registration in the chosen state, as the state list's title
    var state = Field('ddlstateContractorwise');
    if (state) state.onchange = function () {
        PageCall('RABillGeneration.aspx/GetContractorRegStatus', { Ref_Id: parseInt(FieldValue('hdContractor'), 10) || 0, State_Id: parseInt(state.value, 10) || 0 }, function (r) {
            state.title = r.Status || '';
        });
    };
    [].forEach.call(document.querySelectorAll('select[name*="gvWorkOrder"][name$="$ddlTaxScheme"]'), function (list) { list.onchange = function () { RAGenTaxScheme(list); }; });
    // (after a postback the executed-by list is not asked again: GETExecutedBy also clears the bill's material rows)
    if (FieldValue('hdWONo') != '0') {
        PageCall('RaiseWorkOrder.aspx/GetState', { contractorid: parseInt(FieldValue('hdContractor'), 10) || 0 }, function (r) {
            FillList('ddlstateContractorwise', r.Data || [], 'State_Name', 'State_Id', 'hdState');
        });
    }
    ListFrom('RABillGeneration.aspx/GetRABillType', { cat_id: 0 }, 'ddlBillType', 'RABillType_Name', 'RABillType_Id', 'hdbilltype');
    RAGenTotals();
    var grid = Field('grdConf'), lines = Field('gvWorkOrder');
    if (grid && !grid.raTotals) { grid.addEventListener('input', RAGenTotals); grid.raTotals = true; }
    if (lines && !lines.raTotals) { lines.addEventListener('change', RAGenTotals); lines.raTotals = true; }
}

// ---- RABillApprove.aspx ----
function RAApproveBills() {
    ListFrom('RABillApprove.aspx/GetWONOANDRABillNo', { projNo: parseInt(FieldValue('hdProjNo'), 10) || 0, WONo: parseInt(FieldValue('hdWONO'), 10) || 0,
        Checked: Field('chkPending') && Field('chkPending').checked ? 1 : 0 }, 'ddlRABillNo', 'RABill_SrNo', 'RA_BillNo', 'hdWONORABillNo');
}
function RAApproveWorkOrders() {
    ListFrom('RABillApprove.aspx/GetWONO', { projNo: parseInt(FieldValue('hdProjNo'), 10) || 0 }, 'ddlWONo', 'Name', 'Id', 'hdWONO', RAApproveBills);
    RAApproveBills();
}
function RAApproveLoad() {
    if (!Field('hdWONORABillNo')) return;
    ListFrom('accountslinkages.aspx/GetProjectList', {}, 'ddlProject', 'Name', 'Id', 'hdProjNo', RAApproveWorkOrders);
    RAApproveWorkOrders();
    var pending = Field('chkPending');
    if (pending && !pending.raChanged) { pending.addEventListener('change', RAApproveBills); pending.raChanged = true; }
}

// ---- RABillBrowse.aspx ----
function RABrowseWorkOrders() {
    var proj = parseInt(FieldValue('hdProjNo'), 10) || 0;
    ListFrom('workorderbrowse.aspx/GetWorkOrderListFromWODetailUC', { ProjNo: proj, Cont: parseInt(FieldValue('hdContractor'), 10) || 0, labour: parseInt(FieldValue('hdLabourList'), 10) || 0 },
        'ddlWONo', 'Name', 'Id', 'hdWONo', RABrowseBills);
    RABrowseBills();
}
function RABrowseBills() {
    var wo = parseInt(FieldValue('hdWONo'), 10) || 0;
    ListFrom('RABillBrowse.aspx/GETRAbillNo', { WONO: wo }, 'ddlRABillNo', 'RABill_SrNo', 'RA_BillNo', 'hdRabillNo');
    ListFrom('workorderbrowse.aspx/GetWORevisionNumber', { ProjNo: parseInt(FieldValue('hdProjNo'), 10) || 0, WONO: wo }, 'ddlWORevNo', 'Revision', 'Revision', 'hdWORevision');
}
function RABrowseProject(list) {
    var row = RARow(list);
    SetField('hdLibNo', row ? row.Lib_No : 0);
    SetField('hdProjName', row ? row.Name : '');
    RABrowseLabour();
    RABrowseWorkOrders();
}
function RABrowseLabour() {
    ListFrom('WorkCompletionBrowse.aspx/GETLabour', { ProjNo: parseInt(FieldValue('hdProjNo'), 10) || 0, Libno: parseInt(FieldValue('hdLibNo'), 10) || 0 },
        'ddlLabour', 'Name', 'Id', 'hdLabourList', RABrowseWorkOrders);
}
// The bill the report is of: the one clicked in the list, else the one of the filter.
function RABrowseQuery(fileName) {
    return 'FileName=' + fileName + '&ProjId=' + FieldValue('hdProjNo') + '&WONo=' + (FieldValue('hdViewWONO') || FieldValue('hdWONo')) +
        '&RaBillsNo=' + (FieldValue('hdViewRANO') || FieldValue('hdRabillNo')) + '&LabourNo=' + FieldValue('hdLabourList') + '&ContractorID=' + FieldValue('hdContractor') +
        '&Status=' + FieldValue('hdStatus') + '&TreeID=' + FieldValue('hdWBSTreeid') + '&dtFromDate=' + RAIsoDate(FieldValue('txtFromDate')) + '&dtToDate=' + RAIsoDate(FieldValue('txtToDate'));
}
function RABrowsePrint(fileName) {
    PrintReport('ViewWOBudgetReport.aspx?' + encodeURI(RABrowseQuery(fileName)));
    return false;
}
function RABrowseExcel() {
    PageMethods.ExcelSummary('1', FieldValue('hdProjNo'), FieldValue('hdWBSTreeid'), FieldValue('hdContractor'), FieldValue('hdLabourList'), FieldValue('hdWONo'),
        FieldValue('hdWORevision'), FieldValue('hdRabillNo'), RAIsoDate(FieldValue('txtFromDate')), RAIsoDate(FieldValue('txtToDate')), FieldValue('hdStatus'),
        function (r) { ExportExcelCodeBehind(JSON.parse(r)); });
    return false;
}
function RABrowseLoad() {
    if (!Field('rdbtnApprovedlst')) return;
    ListFrom('accountslinkages.aspx/GetProjectList', {}, 'ddlProject', 'Name', 'Id', 'hdProjNo', RABrowseProject);
    ListFrom('accountslinkages.aspx/GetContractorListGUIDWISE', {}, 'ddlContract', 'Name', 'Id', 'hdContractor', RABrowseWorkOrders);
    // Executed by: a contractor of the organisation, as on WorkCompletionBrowse.
    ListFrom('accountslinkages.aspx/GetContractorListGUIDWISE', {}, 'ddlExeBy', 'Name', 'Id', 'hdExeBy');
    RABrowseLabour();
    RABrowseWorkOrders();
    var status = Field('rdbtnApprovedlst');
    status.value = FieldValue('hdStatus') || '0';
    status.onchange = function () { SetField('hdStatus', status.value); };
    var buttons = { btnPrint: function () { return RABrowsePrint('RABill'); }, btnPrintMat: function () { return RABrowsePrint('RABillMaterial'); }, btnExcel: RABrowseExcel };
    for (var id in buttons) { var button = Field(id); if (button) button.onclick = buttons[id]; }
}

// ---- ReportsbyCategory.aspx ----
// The criteria each report reads (the ids of their boxes); a picked report (hrdPrint) shows only its own.
var RAReportCriteria = {
    Contractors_List_Category: ['divContractorlist'],
    DateTracking: ['divPaymentDetailsrpt', 'divContractor', 'divFromdate', 'divTodate'],
    PaymentSummery: ['divPaymentDetailsrpt', 'divContractor', 'divFromdate', 'divTodate'],
    PaymentDetail: ['divPaymentDetailsrpt', 'divContractor', 'divFromdate', 'divTodate'],
    AgingDetails: ['divPaymentDetailsrpt', 'divContractor', 'divFromdate', 'divTodate'],
    AgingSummery: ['divPaymentDetailsrpt', 'divContractor', 'divFromdate', 'divTodate'],
    Labour_Summary: ['divProject', 'divWONo'],
    Labour_Summary_WOwise: ['divProject', 'divWONo', 'divWORevision'],
    Labour_Summary_RABillwise: ['divProject', 'divWONo', 'divRABillNo'],
    MPCBill: ['divProject', 'divWONo', 'divMWCBillNo'],
    WPCRpt: ['divProject', 'divWONo', 'divRABillNo']
};
var RAReportBoxes = ['divContractorlist', 'divPaymentDetailsrpt', 'divrdbtnlst', 'divProject', 'divContractor', 'divFromdate', 'divTodate', 'RAbillAging',
    'divWONo', 'divWORevision', 'divExecutedBy', 'divRABillNo', 'divMWCBillNo', 'divSupplier'];
function RAReportShow() {
    var shown = RAReportCriteria[FieldValue('hrdPrint')] || [];
    RAReportBoxes.forEach(function (id) { var box = Field(id); if (box) box.style.display = shown.indexOf(id) >= 0 ? '' : 'none'; });
}
function RAReportPick(link) {
    SetField('hrdPrint', link.getAttribute('data-report'));
    Field('lblreportName').textContent = link.textContent;
    RAReportShow();
    RAReportWorkOrder();
    return false;
}
// The chosen options of a multiple list, joined by sep.
function RAChosen(idEnd, sep) {
    var list = Field(idEnd);
    return list ? [].filter.call(list.options, function (o) { return o.selected && o.value != '0'; }).map(function (o) { return o.value; }).join(sep) : '';
}
function RAReportWorkOrders() {
    ListFrom('workorderbrowse.aspx/GetWorkOrderListFromWODetailUC', { ProjNo: parseInt(FieldValue('hdProjNo'), 10) || 0, Cont: 0, labour: 0 }, 'ddlWO', 'Name', 'Id', 'hdWONo', RAReportWorkOrder);
}
// A work order chosen: its revisions, its bills (approved ones for the payment certificate) and its MWC bills.
function RAReportWorkOrder() {
    var proj = parseInt(FieldValue('hdProjNo'), 10) || 0, wo = parseInt(FieldValue('hdWONo'), 10) || 0;
    var enable = function (list) { list.disabled = false; };
    ListFrom('ReportsbyCategory.aspx/GETWoRevision', { ProjNO: proj, WONO: wo }, 'ddlWORevNo', 'Revision', 'Revision', 'hdWORevision');
    if (FieldValue('hrdPrint') == 'WPCRpt') ListFrom('ReportsbyCategory.aspx/GETApprovedRAbillNo', { ProjNo: proj, WONO: wo, ExecuteBy: parseInt(FieldValue('hdExeBy'), 10) || 0 }, 'ddlRABillNo', 'raBill_Srno', 'ra_Billno', 'hdRabillNo');
    else ListFrom('ReportsbyCategory.aspx/GetMWCBillNo', { WONO: wo }, 'ddlRABillNo', 'raBill_Srno', 'ra_Billno', 'hdRabillNo');
    ListFrom('ReportsbyCategory.aspx/GetMWCBillNo', { WONO: wo }, 'ddlMWCBill', 'raBill_Srno', 'ra_Billno', 'hdMVCBillNo');
    ['ddlWORevNo', 'ddlRABillNo', 'ddlMWCBill'].forEach(function (id) { var list = Field(id); if (list) enable(list); });
}
function RAReportProjects() { return FieldValue('hrdPrint') in { DateTracking: 1, PaymentSummery: 1, PaymentDetail: 1, AgingDetails: 1, AgingSummery: 1 } ? FieldValue('hdMultiProj') : FieldValue('hdProjNo'); }
// Excel and Print run the page's validators first (the dates), as a button's click would.
function RAReportExcel() {
    if (!Page_ClientValidate()) return false;
    if (!FieldValue('hrdPrint')) { MsgBox('error', 'Select a report'); return false; }
    PageMethods.excel(FieldValue('hrdPrint'), RAChosen('ddlCategoryid', ','), FieldValue('hdProjName'), FieldValue('hdWONo') || '0', RAReportProjects(), FieldValue('hdWORevision'),
        FieldValue('hdRabillNo'), FieldValue('txtFromDate'), FieldValue('txtToDate'), FieldValue('hdContractor'), function (r) { ExportExcelCodeBehind(JSON.parse(r)); });
    return false;
}
function RAReportExcelAll() {
    PageMethods.excelAll(function (r) { ExportExcelCodeBehind(JSON.parse(r)); });
    return false;
}
// RAReportOpen(query): the report server's address for the query (printAll), else the contractor report viewer.
function RAReportOpen(query) {
    PageMethods.printAll(query, function (r) {
        var res = JSON.parse(r);
        PrintReport(res.Code == '1' ? res.Data : 'ViewContractorReport.aspx?' + query);
    });
}
function RAReportPrint() {
    if (!Page_ClientValidate()) return false;
    var name = FieldValue('hrdPrint'), q = encodeURIComponent, proj = FieldValue('hdProjNo'), wo = FieldValue('hdWONo'), bill = FieldValue('hdRabillNo');
    var dates = '&FromDate=' + RAIsoDate(FieldValue('txtFromDate')) + '&ToDate=' + RAIsoDate(FieldValue('txtToDate'));
    var projects = FieldValue('hdMultiProj'), cont = parseInt(FieldValue('hdContractor'), 10) || 0;
    var payment = (projects ? '{RA_bills.Proj_No} in [' + projects + ']' : '{RA_bills.RA_BillNo} > 0') + (cont ? ' and {RA_bills.Cont_No} = ' + cont : '');
    if (name == 'Contractors_List_Category') RAReportOpen('FileName=ContractorList&GUID=' + FieldValue('hdGUID') + '&ContractorList=' + RAChosen('ddlCategoryid', ';'));
    else if (name in { PaymentSummery: 1, PaymentDetail: 1, DateTracking: 1 }) RAReportOpen('FileName=' + name + dates + '&sbSelectionFormula_payment=' + q(payment));
    else if (name in { AgingDetails: 1, AgingSummery: 1 }) RAReportOpen('FileName=' + name + dates + '&Contractor=' + cont + '&ProjList=' + q(projects) + '&SelectionFormulas=' + q(payment));
    else if (name == 'Labour_Summary') RAReportOpen('FileName=LabourSummery&ProjName=' + q(FieldValue('hdProjName')) + '&SelectionFormulas=' + q('{WO_Header.Project_Id} = ' + proj + (wo != '0' ? ' and {WO_Header.WO_No} = ' + wo : '')));
    else if (name == 'Labour_Summary_WOwise') RAReportOpen('FileName=WOWise&SelectionFormulas=' + q('{WO_Header.WO_No} = ' + wo));
    else if (name == 'Labour_Summary_RABillwise') PageMethods.GetWoriginal(parseInt(wo, 10) || 0, function (r) {
        var res = JSON.parse(r);
        RAReportOpen('FileName=RABillWise&WOoriginalvalue=' + (res.WoOriginal || 0) + '&WO_RevisionValue=' + (res.WORevisionValue || 0) + '&SelectionFormulas=' + q('{Work_Completion.RABill_Id} = ' + bill));
    });
    else if (name == 'MPCBill') PageMethods.GetVoucherAmt(function (r) {
        RAReportOpen('FileName=MPCBill&ADVANCE=' + (JSON.parse(r).Advance || 0) + '&SelectionFormulas=' + q('{RA_bills.RA_BillNo} = ' + FieldValue('hdMVCBillNo')));
    });
    else if (name == 'WPCRpt') PageMethods.InsertWPCReport(parseInt(proj, 10) || 0, parseInt(wo, 10) || 0, parseInt(bill, 10) || 0, function (r) {
        RAReportOpen('FileName=WPCRpt&SelectionFormulas=' + q("{WPC_Report.User_Name} = '" + JSON.parse(r).Uname + "'"));
    });
    else MsgBox('error', 'Select a report');
    return false;
}
function RAReportPrintAll() {
    RAReportOpen('FileName=AllContractorList&GUID=' + FieldValue('hdGUID'));
    return false;
}
function RAReportReset() {
    ['hdProjNo', 'hdProjName', 'hdContractor', 'hdWONo', 'hdWORevision', 'hdRabillNo', 'hdMVCBillNo', 'hdMultiProj', 'hdLibid'].forEach(function (id) { SetField(id, ''); });
    [].forEach.call(Field('divcontrol').querySelectorAll('select'), function (list) { list.selectedIndex = list.multiple ? -1 : 0; });
    return false;
}
function RAReportLoad() {
    if (!Field('hrdPrint')) return;
    [].forEach.call(document.querySelectorAll('a.report-link'), function (link) { link.onclick = function () { return RAReportPick(link); }; });
    RAReportShow();
    ListFrom('ReportsbyCategory.aspx/GetLibraryList', {}, 'ddlLibrary', 'Lib_Name', 'Lib_No', 'hdLibid', function (list) {
        ListFrom('ReportsbyCategory.aspx/GetContCat', { LibNo: parseInt(list.value, 10) || 0 }, 'ddlCategoryid', 'Category_Name', 'Category_Code');
    });
    ListFrom('accountslinkages.aspx/GetProjectList', {}, 'ddlProject', 'Name', 'Id', 'hdProjNo', function (list) { SetField('hdProjName', list.options[list.selectedIndex].text); RAReportWorkOrders(); });
    ListFrom('accountslinkages.aspx/GetProjectList', {}, 'ProjectCheckList', 'Name', 'Id', null, function () { SetField('hdMultiProj', RAChosen('ProjectCheckList', ',')); });
    ListFrom('accountslinkages.aspx/GetContractorListGUIDWISE', {}, 'ddlCont', 'Name', 'Id', 'hdContractor');
    ListFrom('ReportsbyCategory.aspx/GetSupplier', {}, 'ddlSupplier', 'suppnm', 'suppno');
    RAReportWorkOrders();
    RAReportWorkOrder();
    var buttons = { btnExcel: RAReportExcel, btnExcelAll: RAReportExcelAll, btnPrint: RAReportPrint, btnPrintAll: RAReportPrintAll, btnReset: RAReportReset };
    for (var id in buttons) { var button = Field(id); if (button) button.onclick = buttons[id]; }
}

// On load and after each partial postback (the pickers sit in UpdatePanels, which render them anew).
function RAPageLoad() {
    RAGenLoad();
    RAApproveLoad();
    RABrowseLoad();
    RAReportLoad();
}
window.addEventListener('load', function () {
    RAPageLoad();
    if (window.Sys && Sys.WebForms) Sys.WebForms.PageRequestManager.getInstance().add_endRequest(RAPageLoad);
});
