// The client functions the pages' code emits (MsgBox, swal, SetChosen) in their plainest form, the browser details
// the login page posts (hdAuthKey, hdOS) and the module menu of MainMaster (Default.aspx's LoadModuleWiseMenu).

// MsgBox('error'|'success'|..., text): the message in a plain alert.
function MsgBox(type, text) {
    alert(text);
}

// swal({title, text, type|icon}): the same, with the title.
function swal(options) {
    alert((options.title ? options.title + ': ' : '') + options.text);
}

// SetChosen(): drop-down lists stay the browser's own.
function SetChosen() {
}

// A browser fingerprint: a hash of what the browser tells about itself.
function BrowserFingerPrint() {
    var text = [navigator.userAgent, navigator.language, screen.width + 'x' + screen.height, new Date().getTimezoneOffset()].join('|');
    var hash = 0;
    for (var i = 0; i < text.length; i++) hash = (hash * 31 + text.charCodeAt(i)) | 0;
    return (hash >>> 0).toString(16);
}

function SetValue(id, value) {
    var field = document.querySelector('[id$="' + id + '"]');
    if (field && !field.value) field.value = value;
}

// The module's menu entries the user has rights on, as links in the element "menu".
function LoadMenu() {
    var menu = document.getElementById('menu');
    if (!menu) return;
    var request = new XMLHttpRequest();
    request.open('POST', '/Default.aspx/LoadModuleWiseMenu');
    request.setRequestHeader('Content-Type', 'application/json; charset=utf-8');
    request.onload = function () {
        if (request.status !== 200) return;
        var rows = JSON.parse(JSON.parse(request.responseText).d || '[]');
        for (var i = 0; i < rows.length; i++) {
            var link = document.createElement('a');
            link.href = rows[i].Menu_Url || '#';
            link.textContent = rows[i].Menu_Name;
            var item = document.createElement('li');
            item.appendChild(link);
            menu.appendChild(item);
        }
        var count = document.querySelector('[id$="hdfMenuCount"]');
        if (count) count.value = rows.length;
    };
    request.send('{}');
}

window.addEventListener('load', function () {
    SetValue('hdAuthKey', BrowserFingerPrint());
    SetValue('hdOS', navigator.platform);
    LoadMenu();
});

// PageCall(url, data, done): POSTs data as JSON to a WebMethod ('Page.aspx/Name') and hands done the answer's "d",
// itself parsed when the method answers JSON text.
function PageCall(url, data, done) {
    var request = new XMLHttpRequest();
    request.open('POST', url);
    request.setRequestHeader('Content-Type', 'application/json; charset=utf-8');
    request.onload = function () {
        if (request.status !== 200) { MsgBox('error', url + ': ' + request.status); return; }
        var d = JSON.parse(request.responseText).d;
        if (typeof d === 'string') { try { d = JSON.parse(d); } catch (e) { } }
        done(d);
    };
    request.send(JSON.stringify(data || {}));
}

// Field(idEnd): the page's element whose id ends in idEnd (ASP.NET prefixes the ids); FieldValue(idEnd): its value,
// '' where there is none; SetField(idEnd, value): sets it where it exists.
function Field(idEnd) { return document.querySelector('[id$="' + idEnd + '"]'); }
function FieldValue(idEnd) { var field = Field(idEnd); return field ? field.value : ''; }
function SetField(idEnd, value) { var field = Field(idEnd); if (field) field.value = value; }

// FillList(idEnd, rows, text, value, hiddenIdEnd): the drop-down whose id ends in idEnd gets "--Select--" and one option a
// row; with hiddenIdEnd, the hidden field the page's code reads takes each choice, and the value it already holds (after
// a postback) is chosen again.
function FillList(idEnd, rows, text, value, hiddenIdEnd) {
    var list = document.querySelector('select[id$="' + idEnd + '"]');
    if (!list) return null;
    var hidden = hiddenIdEnd ? document.querySelector('[id$="' + hiddenIdEnd + '"]') : null;
    list.options.length = 0;
    list.options.add(new Option('--Select--', '0'));
    for (var i = 0; i < (rows || []).length; i++) list.options.add(new Option(rows[i][text], rows[i][value]));
    if (hidden) {
        if (hidden.value) list.value = hidden.value;
        if (!list.onchangeCopies) { list.addEventListener('change', function () { hidden.value = list.value; }); list.onchangeCopies = true; }
    }
    return list;
}

// labour_master.aspx: SetMode() after opening or saving a record, SetCancel() after cancelling an edit. The page
// keeps its mode on the server (which panel is visible), so nothing is left to do in the browser.
function SetMode() {
}
function SetCancel() {
}

// popUpdivcss(): EnquiryBrowse's float popup is shown by its ModalPopupExtender; nothing more to style.
function popUpdivcss() {
}

// contractormerge.aspx: lists the contractors (Contractor.aspx BindContractor) and merges the chosen pair (MergeContractorDetails).
function MergeContractor() {
    var from = document.querySelector('select[id$="ddlContractorTobeMerge"]').value, into = document.querySelector('select[id$="ddlContractorMergeInto"]').value;
    var request = new XMLHttpRequest();
    request.open('POST', 'contractormerge.aspx/MergeContractorDetails');
    request.setRequestHeader('Content-Type', 'application/json; charset=utf-8');
    request.onload = function () { var r = JSON.parse(JSON.parse(request.responseText).d); swal({ title: '', text: r.Message, icon: r.IsSuccess ? 'success' : 'error' }); };
    request.send(JSON.stringify({ objectMerge: { intContractorTobeMerge: parseInt(from, 10), intContractorMergeInto: parseInt(into, 10), strHostName: '' } }));
    return false;
}
window.addEventListener('load', function () {
    var lists = document.querySelectorAll('select[id$="ddlContractorTobeMerge"], select[id$="ddlContractorMergeInto"]');
    if (lists.length === 0) return;
    var request = new XMLHttpRequest();
    request.open('POST', 'Contractor.aspx/BindContractor');
    request.setRequestHeader('Content-Type', 'application/json; charset=utf-8');
    request.onload = function () {
        JSON.parse(request.responseText).d.forEach(function (c) { lists.forEach(function (l) { l.add(new Option(c.Contnm, c.Contno)); }); });
    };
    request.send('{}');
});

// DocumentUpload.ascx: the download link's click goes on to its postback.
function ReturnDocuments() { return true; }

// LabourRateMaster.aspx: a drop-down's choice copied into the hidden field (id ending in idEnd) the page's code reads.
function CopyTo(idEnd, value) {
    var field = document.querySelector('[id$="' + idEnd + '"]');
    if (field) field.value = value;
}

// ListFrom(url, data, idEnd, text, value, hiddenIdEnd, changed): FillList from a WebMethod's Data rows, kept as the list's
// rows; changed gets the list and the row chosen (null for "--Select--") after the hidden field took the choice.
function ListFrom(url, data, idEnd, text, value, hiddenIdEnd, changed) {
    PageCall(url, data, function (d) {
        var list = FillList(idEnd, d && d.Data ? d.Data : [], text, value, hiddenIdEnd);
        if (!list) return;
        list.rows = d && d.Data ? d.Data : [];
        if (changed) list.onchange = function () { changed(list, list.selectedIndex > 0 ? list.rows[list.selectedIndex - 1] : null); };
    });
}

// PrintReport(url): the report in a new window.
function PrintReport(url) {
    window.open(url, '_blank', 'toolbar=yes, scrollbars=yes, resizable=yes, top=0, left=0, width=1000, height=650');
}

// ExportExcelCodeBehind(response): opens each workbook the export wrote, or shows why there is none.
function ExportExcelCodeBehind(response) {
    if (!response.IsSuccess) { swal({ title: 'Excel', text: response.ClientMessage || 'No Record', type: 'error' }); return; }
    for (var i = 0; i < response.ExportExcelFileList.length; i++) window.open(response.ExportExcelFileList[i].FileNmae);
}

// Confirm(text): asks, and posts the answer as the form field confirm_value ("Yes"/"No") the page's delete handlers read.
function Confirm(text) {
    var form = document.forms[0];
    var field = form.elements['confirm_value'];
    if (!field) {
        field = document.createElement('input');
        field.type = 'hidden';
        field.name = 'confirm_value';
        form.appendChild(field);
    }
    field.value = confirm(text) ? 'Yes' : 'No';
}

// WorkCompletionBrowse.aspx: the filter as the page's hidden fields and boxes hold it.
function WCBrowseStatus() {
    var checked = document.querySelector('[id*="rdbtnStatuslst"]:checked');
    return checked ? checked.value : '2';
}
function WCBrowseIsoDate(text) {
    var p = text.split('/');
    return p.length == 3 ? p[2] + '-' + p[1] + '-' + p[0] : text;
}
// WCBrowsePrint(): the "WC Browse" report of the filter (printAll gives the report server's address, or 0 for the viewer).
function WCBrowsePrint() {
    var query = 'FileName=WC Browse&Projectno=' + FieldValue('hdProjNo') + '&LabourNo=' + FieldValue('hdLabourNo') +
        '&WONO=' + FieldValue('hdWONo') + '&ExecutedBy=' + FieldValue('hdExeBy') + '&ContractorNo=' + FieldValue('hdContractorId') +
        '&WORevNo=' + FieldValue('hdWORevision') + '&FromDate=' + WCBrowseIsoDate(FieldValue('txtFromDate')) +
        '&ToDate=' + WCBrowseIsoDate(FieldValue('txtToDate')) + '&Billed=' + (WCBrowseStatus() == '1') + '&UnBilled=' + (WCBrowseStatus() == '0');
    PageMethods.printAll(query, function (r) {
        var res = JSON.parse(r);
        if (res.Code == '1') PrintReport(res.Data); else PrintReport('viewotherreports.aspx?' + encodeURI(query));
    });
    return false;
}
// WCBrowseExcel(): the workbook of the filter.
function WCBrowseExcel() {
    PageMethods.Excel(FieldValue('hdProjNo'), FieldValue('hdContractorId'), FieldValue('hdLabourNo'), FieldValue('hdWONo'),
        FieldValue('hdWORevision'), WCBrowseIsoDate(FieldValue('txtFromDate')), WCBrowseIsoDate(FieldValue('txtToDate')), '',
        FieldValue('hdExeBy'), WCBrowseStatus(), '0', '', function (r) { ExportExcelCodeBehind(JSON.parse(r)); });
    return false;
}

// Payment-schedule templates (getTemplateDetails.aspx): the add/edit form with one row per stage, filled from the
// getTemplateDetails page method and saved stage by stage through SubmitTemplate.
function PSTemplateCall(method, data, done) {
    var request = new XMLHttpRequest();
    request.open('POST', 'getTemplateDetails.aspx/' + method);
    request.setRequestHeader('Content-Type', 'application/json; charset=utf-8');
    request.onload = function () {
        var reply = JSON.parse(JSON.parse(request.responseText).d);
        if (reply.Result !== 'Success') { MsgBox('error', reply.ErrorDesc); return; }
        done(reply.Data);
    };
    request.send(JSON.stringify(data));
}
function PSTemplateAddRow(detId, desc, percent) {
    var row = document.getElementById('tblTemplateDetail').insertRow(-1);
    row.setAttribute('data-detid', detId);
    row.insertCell(0).innerHTML = '<input type="text" />';
    row.insertCell(1).innerHTML = '<input type="text" />';
    row.cells[0].firstChild.value = desc;
    row.cells[1].firstChild.value = percent;
}
function PSTemplateEdit(id, name) {
    Field('hdTemplateID').value = id;
    Field('hdMode').value = id ? 'Edit' : 'Add';
    Field('txtTemplatenm').value = name.trim();
    Field('divTemplateAdd').style.display = '';
    if (!id) { PSTemplateAddRow(0, '', ''); return; }
    PSTemplateCall('getTemplateDetails', { templateId: id }, function (rows) {
        for (var i = 0; i < rows.length; i++) PSTemplateAddRow(rows[i].T_DETID, rows[i].PS_Desc, rows[i].PS_Percent);
    });
}
function PSTemplateSave() {
    var rows = document.getElementById('tblTemplateDetail').rows, i = 1;
    var next = function () {
        if (i >= rows.length) { MsgBox('success', 'Record Saved Successfully!!!'); location.reload(); return; }
        var row = rows[i++];
        PSTemplateCall('SubmitTemplate', { templateId: Field('hdTemplateID').value || 0, TemplateName: Field('txtTemplatenm').value,
            Detid: row.getAttribute('data-detid'), Desription: row.cells[0].firstChild.value, percentage: row.cells[1].firstChild.value || 0 }, function (data) {
            var ids = data.split('#');
            Field('hdTemplateID').value = ids[0];
            row.setAttribute('data-detid', ids[1]);
            next();
        });
    };
    next();
}

// PrintAll(url): the report viewer (LabourRequisition, labourrequisitionbrowse) in a new window.
function PrintAll(url) {
    window.open(url, '_blank', 'toolbar=yes, scrollbars=yes, resizable=yes, top=0, left=0, width=1000, height=650');
}

// AdvanceAndDebit.aspx: the debit/credit kinds of the chosen voucher type, and the workbook of the filter.
function AdvanceAndDebitDrCr(optionId) {
    var list = document.querySelector('[id$="ddlDebitCreditType"]');
    document.querySelector('[id$="hdCriteria"]').value = optionId;
    PageMethods.GETDRCR(optionId, function (r) {
        var res = JSON.parse(r);
        list.options.length = 0;
        list.options.add(new Option('--Select--', '0'));
        if (res.Result == 'Success') for (var i = 0; i < res.Data.length; i++) list.options.add(new Option(res.Data[i].DrCr_Type, res.Data[i].DrCrType_Id));
    });
}
function AdvanceAndDebitExcel() {
    PageMethods.Excel(FieldValue('hdProjNo'), FieldValue('hdContractor'), FieldValue('hdWONo'), WCBrowseIsoDate(FieldValue('txtFromDate')),
        WCBrowseIsoDate(FieldValue('txtToDate')), document.querySelector('[id$="chkUnbilledOnly"]').checked ? '1' : '0',
        document.querySelector('[id$="chkNormalOnly"]').checked ? '1' : '0', FieldValue('hdStatus'), FieldValue('hdCriteria'),
        function (r) { ExportExcelCodeBehind(JSON.parse(r)); });
    return false;
}

// advanceanddebitentry.aspx: shows the executing contractor the page holds in hdExecby in the executed-by list.
function setExecBy() {
    var list = document.querySelector('[id$="ddlExecutedBy"]'), field = document.querySelector('[id$="hdExecby"]');
    if (list && field) list.value = field.value;
}

// CheckAllContList(box): ContractorListReport's "Select All" ticks or clears every category.
function CheckAllContList(box) {
    var items = document.querySelectorAll('[id*="chkContList"] input[type=checkbox]');
    for (var i = 0; i < items.length; i++) items[i].checked = box.checked;
}

// resetAll(): RABillGeneration.aspx after a bill is saved; the form's entries go back to their defaults.
function resetAll() { if (document.forms[0]) document.forms[0].reset(); }

// CheckAllProjects(box): ContractorPaymentReport's "Select All" ticks or clears every project.
function CheckAllProjects(box) {
    var items = document.querySelectorAll('[id*="chklistProjectList"] input[type=checkbox]');
    for (var i = 0; i < items.length; i++) items[i].checked = box.checked;
}

// accountslinkages.aspx: projects and contractors listed on load; a project lists its company's accounts; a contractor
// shows the accounts linked to it on the project; Save sends the four accounts (GetSubmitionAccountDetails).
function AccLinkList(idEnd) { return document.querySelector('select[id$="' + idEnd + '"]'); }
function AccLinkFill(list, rows, text, value) {
    list.options.length = 0;
    list.options.add(new Option('--Select--', '0'));
    for (var i = 0; i < rows.length; i++) list.options.add(new Option(rows[i][text], rows[i][value]));
}
function AccLinkCall(method, data, done) {
    var request = new XMLHttpRequest();
    request.open('POST', 'accountslinkages.aspx/' + method);
    request.setRequestHeader('Content-Type', 'application/json; charset=utf-8');
    request.onload = function () { done(JSON.parse(JSON.parse(request.responseText).d)); };
    request.send(JSON.stringify(data));
}
var AccLinkAccounts = { DDLDebitAcc: 'Db_Account_No', DDLCreditAcc: 'Cr_Account_No', DDLRetention: 'Retention', DDLVATWCTAcc: 'WCT_Account_No' };
function AccLinkProject() {
    AccLinkCall('GetAccountNames', { ProjNo: parseInt(AccLinkList('ddlProject').value, 10) }, function (r) {
        for (var id in AccLinkAccounts) AccLinkFill(AccLinkList(id), r.Data || [], 'Account_Name', 'Account_No');
        AccLinkContractor();
    });
}
function AccLinkContractor() {
    Object.keys(AccLinkAccounts).forEach(function (id) {
        AccLinkCall('SelectDropDownOnCont', { Action: AccLinkAccounts[id], ProjNo: parseInt(AccLinkList('ddlProject').value, 10), Cont: parseInt(AccLinkList('ddlContract').value, 10) }, function (r) {
            AccLinkList(id).value = r.Data && r.Data.length > 0 ? String(r.Data[0].Account_No) : '0';
        });
    });
}
function AccLinkSave() {
    var proj = parseInt(AccLinkList('ddlProject').value, 10), cont = parseInt(AccLinkList('ddlContract').value, 10);
    AccLinkCall('GetSubmitionAccountDetails', { objectAcc: { Ref: cont, Contno: cont, Proj: proj, Project_Id: proj,
        Acnt_no: parseInt(AccLinkList('DDLDebitAcc').value, 10), CrAcnt_no: parseInt(AccLinkList('DDLCreditAcc').value, 10),
        Retaintion_Acnt: parseInt(AccLinkList('DDLRetention').value, 10), WCT_Account_No: parseInt(AccLinkList('DDLVATWCTAcc').value, 10) } }, function (r) {
        swal({ title: '', text: r.Result == 'Success' ? 'Record Saved Successfully' : r.ErrorDesc, type: r.Result == 'Success' ? 'success' : 'error' });
    });
    return false;
}
window.addEventListener('load', function () {
    if (!AccLinkList('DDLVATWCTAcc')) return;
    AccLinkCall('GetProjectList', {}, function (r) { AccLinkFill(AccLinkList('ddlProject'), r.Data || [], 'Name', 'Id'); });
    AccLinkCall('GetContractorListGUIDWISE', {}, function (r) { AccLinkFill(AccLinkList('ddlContract'), r.Data || [], 'Name', 'Id'); });
});
